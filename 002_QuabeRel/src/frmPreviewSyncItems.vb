''' <summary>
''' Shows the pending synchronization items in a list, lets the user drop selected rows before
''' proceeding, and keeps a running "Total Items" count in txtTotalItems. Cancelling raises the
''' shared bolCancelConversion flag and closes the form. The four column widths are restored on load
''' and saved back when the form closes, through registry slots 20 to 23.
''' </summary>
Public Class frmPreviewSyncItems

    Public iUserIndex As Integer

    Public Sub New()
        InitializeComponent()
        ' The Delete button's click handler is attached here rather than by a Handles clause, so
        ' it must follow InitializeComponent, which creates the control.
        AddHandler DeleteItems.Click, AddressOf DeleteItems_Click
    End Sub

    Private Sub CancelDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelDelete.Click
        ' The flag is set before Close because Close triggers FormClosing, which still saves the
        ' column widths on a cancel.
        bolCancelConversion = True
        Me.Close()
    End Sub

    Private Sub ListItemsToBeDeleted_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles ListItemsToBeDeleted.ControlAdded

    End Sub

    Private Sub ListItemsToBeDeleted_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListItemsToBeDeleted.Enter
        ' The total is refreshed when the list gains focus and after rows are removed with Delete.
        txtTotalItems.Text = "Total Items: " & ListItemsToBeDeleted.Items.Count

    End Sub

    Private Sub ListItemsToBeDeleted_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListItemsToBeDeleted.KeyUp
        Dim iResponse As Integer

        Dim thisListItem As ListViewItem
        ' Removal happens only for the Delete key and only after a Yes answer, so other keys or a
        ' No leave the list unchanged.
        If e.KeyValue = Keys.Delete Then
            iResponse = MsgBox("Do you want to remove the selected items from the synchronization actions?", MsgBoxStyle.YesNo)
            If iResponse = vbYes Then
                For Each thisListItem In ListItemsToBeDeleted.SelectedItems
                    ListItemsToBeDeleted.Items.Remove(thisListItem)
                Next
                ' The count is recomputed from the remaining rows, e.g. 10 rows with 3 selected
                ' and removed shows "Total Items: 7".
                txtTotalItems.Text = "Total Items: " & ListItemsToBeDeleted.Items.Count

            End If
        End If

    End Sub

    Private Sub ListItemsToBeDeleted_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListItemsToBeDeleted.SelectedIndexChanged

    End Sub

    Private Sub frmPreviewDeleteItems_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Each column owns one slot, 20 through 23, and Load reads the same slots.
        Registry_Routines.Set_Registry_Data(20, ListItemsToBeDeleted.Columns(0).Width.ToString)
        Registry_Routines.Set_Registry_Data(21, ListItemsToBeDeleted.Columns(1).Width.ToString)
        Registry_Routines.Set_Registry_Data(22, ListItemsToBeDeleted.Columns(2).Width.ToString)
        Registry_Routines.Set_Registry_Data(23, ListItemsToBeDeleted.Columns(3).Width.ToString)
    End Sub

    Private Sub frmPreviewDeleteItems_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Val gives 0 for an unset or non-numeric value, so such a column keeps its designer
        ' width. A stored "150" sets the width to 150.
        If Val(Registry_Routines.Get_Application_Registry_Data(20)) > 0 Then
            ListItemsToBeDeleted.Columns(0).Width = Val(Registry_Routines.Get_Application_Registry_Data(20))
        End If
        If Val(Registry_Routines.Get_Application_Registry_Data(21)) > 0 Then
            ListItemsToBeDeleted.Columns(1).Width = Val(Registry_Routines.Get_Application_Registry_Data(21))
        End If
        If Val(Registry_Routines.Get_Application_Registry_Data(22)) > 0 Then
            ListItemsToBeDeleted.Columns(2).Width = Val(Registry_Routines.Get_Application_Registry_Data(22))
        End If
        If Val(Registry_Routines.Get_Application_Registry_Data(23)) > 0 Then
            ListItemsToBeDeleted.Columns(3).Width = Val(Registry_Routines.Get_Application_Registry_Data(23))
        End If
    End Sub

End Class
