Imports Act.Framework
Imports Act.Shared.Collections
''' <summary>
''' Lists all groups as a tree. Select writes the chosen group's name and ID back to the main
''' interface.
''' </summary>
Public Class frmSelectGroup

    'if selected is pressed, then current selected item is returned to the txtgroupbox and form is closed.

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Builds the tree one hierarchy level per pass, starting at level 0. A parent's node must
    ''' exist before its children are added.
    ''' </summary>
    Private Sub frmSelectGroup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo Fatal_Error
        'open all groups and list in tree-view based upon id value
        'Need to loop with counter...open lowest Parent ID (if 0 then root)
        Dim actGroups As Groups.GroupList
        Dim actGroup As Groups.Group
        Dim actGroupNode As TreeNode
        Dim actGroupParentNode As TreeNode
        Dim ParentNode() As TreeNode
        Dim counter As Integer
        Dim done As Boolean

        'Select all groups sorted by hierarchy level
        Dim groupSortCriteria As SortCriteria()
        Dim groupSortOrder As System.Windows.Forms.SortOrder = System.Windows.Forms.SortOrder.Descending
        Dim hierLevelDescriptor As Groups.GroupFieldDescriptor = ACTFM.Groups.GetGroupFieldDescriptor("TBL_GROUP.HIERLEVEL")
        ' Each pass below filters by level, so the tree does not depend on this order.
        groupSortCriteria = New SortCriteria(0) {New SortCriteria(hierLevelDescriptor, CType(groupSortOrder, System.ComponentModel.ListSortDirection))}

        actGroups = ACTFM.Groups.GetGroups(groupSortCriteria)

        On Error GoTo Fatal_Error
        'Fill all values then use display
        Me.Show()

        'view theoretically in order from root down by hierlevel
        '   Get next value use id as parent with that hier level  
        counter = 0
        ' The flag is reset to True before each pass and cleared when that pass meets a group at
        ' the current level.
        done = True
        While done
            For Each actGroup In actGroups
                If actGroup.HierarchyLevel = counter Then
                    done = False
                End If
                If actGroup.HierarchyLevel = counter Then
                    If actGroup.HierarchyLevel = 0 Then
                        On Error Resume Next
                        ' The ID string is both the node key, which Nodes.Find searches, and the
                        ' Tag that is returned on Select.
                        actGroupNode = TreeViewGroup.Nodes.Add(actGroup.ID.ToString, actGroup.Name.ToString)
                        actGroupNode.Tag = actGroup.ID.ToString
                        If Err.Number <> 0 Then
                            Err.Clear()
                            On Error GoTo Fatal_Error
                        End If
                    Else
                        On Error Resume Next
                        'Get parent node to add sub node to 
                        actGroupParentNode = Find_Tree_Group_Node(actGroup.ParentID.ToString)
                        ' The search covers all subtrees, because parents below level 0 are child
                        ' nodes.
                        ParentNode = TreeViewGroup.Nodes.Find(actGroup.ParentID.ToString, True)
                        'Create node for this group one iteration thru database for the hierarchy level
                        ' A group whose parent is not in the tree is left out, and its ID goes on no
                        ' other node.
                        actGroupNode = Nothing
                        actGroupNode = ParentNode(0).Nodes.Add(actGroup.ID.ToString, actGroup.Name)
                        actGroupNode.Tag = actGroup.ID.ToString
                        If Err.Number <> 0 Then
                            Err.Clear()
                            On Error GoTo Fatal_Error
                        End If
                    End If
                End If
            Next actGroup
            'If no more records to add nothing to add break 
            counter += 1
            ' The build stops at the first level with no groups. Levels must run 0, 1, 2 with no
            ' gaps, or deeper groups are never shown.
            If done Then
                Exit While
            Else
                done = True
            End If
        End While
        Exit Sub
Fatal_Error:
        ' Any other error ends loading. Nodes added so far stay in the tree.
        PCRM_Status_Handling_Module("Error on selection of groups 1657. Error: " & Err.Description, True, 0)
    End Sub

    'find the parent node 
    Private Function Find_Tree_Group_Node(ByVal TreeNodeID As String) As TreeNode
        Dim moTreeNodEnum As IEnumerator
        Dim my_Tree_Node As TreeNode

        my_Tree_Node = New TreeNode
        Find_Tree_Group_Node = my_Tree_Node

        moTreeNodEnum = TreeViewGroup.Nodes.GetEnumerator
        While moTreeNodEnum.MoveNext
            my_Tree_Node = CType(moTreeNodEnum.Current, TreeNode)
            If TreeNodeID = my_Tree_Node.Tag Then
                Find_Tree_Group_Node = my_Tree_Node
                Exit Function
            End If
        End While
    End Function

    'cancel
    Private Sub CancelGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelGroup.Click
        '   Turn back on Main form 
        GlobalVariables.frmMainInterface.Show()
        ' Close shows the main interface again. Select only writes back to it.
        Me.Close()
    End Sub
    
    'select
    Private Sub SelectGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectGroup.Click
        'get selected node
        'on main interface find group name and put in
        ' With no node selected there is nothing to return, and the form stays open.
        If TreeViewGroup.SelectedNode Is Nothing Then Exit Sub
        GlobalVariables.frmMainInterface.txtGroupSelected.Text = TreeViewGroup.SelectedNode.Text
        GlobalVariables.frmMainInterface.txtGroupID.Text = TreeViewGroup.SelectedNode.Tag
        Me.Close()
    End Sub

End Class
