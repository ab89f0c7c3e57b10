Option Strict Off
Option Explicit On

Partial Module Outlook_Modules

#Region "Contact Selection"

    ''' <summary>
    ''' The ACT! contacts that a conversion type selects: the contact list shows them and the
    ''' synchronization converts them. ACTFM must be logged on. Private contacts are left out unless
    ''' included, and are the only ones for ConvertOnlyPrivate; the calendar types take the contacts
    ''' that Create_Calendar_Conversion_Array found.
    ''' </summary>
    Public Function Select_ACT_Contacts(ByVal iType As ContactFilterType, ByVal strGroupID As String, ByVal bolIncludeSubgroups As Boolean, ByVal strLookupFieldID As String, ByVal iComparer As LookupComparer, ByVal strLookupValue As String, ByVal strLookupFieldType As String, ByVal bolIncludePrivate As Boolean, ByVal strFilename As String) As List(Of Act.Framework.Contacts.Contact)

        Dim Selected As New List(Of Act.Framework.Contacts.Contact)
        Dim GroupIDs As New List(Of String)
        Dim FileIDs As New List(Of String)
        Dim bolSelected As Boolean

        Select Case iType
            Case ContactFilterType.ConvertGroupsOnly
                GroupIDs.Add(UCase(strGroupID))
                ' Subgroups at any depth below the group, found level by level.
                If bolIncludeSubgroups Then
                    Dim actGroups As List(Of Act.Framework.Groups.Group) = ACTFM.Groups.GetGroups(Nothing).ToList()
                    Dim iFound As Integer
                    Do
                        iFound = GroupIDs.Count
                        For Each actGroup As Act.Framework.Groups.Group In actGroups
                            If GroupIDs.Contains(UCase(actGroup.ParentID.ToString)) AndAlso Not GroupIDs.Contains(UCase(actGroup.ID.ToString)) Then GroupIDs.Add(UCase(actGroup.ID.ToString))
                        Next
                    Loop While GroupIDs.Count > iFound
                End If
                Dim Members As New HashSet(Of Guid)
                For Each actGroup As Act.Framework.Groups.Group In ACTFM.Groups.GetGroups(Nothing)
                    If GroupIDs.Contains(UCase(actGroup.ID.ToString)) Then
                        For Each ACTContact As Act.Framework.Contacts.Contact In actGroup.GetContacts()
                            If Members.Add(ACTContact.ID) Then Selected.Add(ACTContact)
                        Next
                    End If
                Next
            Case ContactFilterType.DonotConvert
            Case Else
                If iType = ContactFilterType.ConvertFromFile Then
                    ' One contact ID a line, as the contact list exports them.
                    For Each strLine As String In IO.File.ReadAllLines(strFilename)
                        If Trim(strLine).Length > 0 Then FileIDs.Add(UCase(Trim(strLine)))
                    Next
                End If
                For Each ACTContact As Act.Framework.Contacts.Contact In ACTFM.Contacts.GetContacts(Nothing)
                    Select Case iType
                        Case ContactFilterType.ConvertCalendarOnly, ContactFilterType.ConvertOnlyCalendarAndTodos
                            bolSelected = Total_Group_Contacts > 0 AndAlso Array.IndexOf(Group_Contacts, ACTContact.ID, 0, Total_Group_Contacts) >= 0
                        Case ContactFilterType.ConvertFromFile
                            bolSelected = FileIDs.Contains(UCase(ACTContact.ID.ToString))
                        Case ContactFilterType.ConvertFromLookup
                            bolSelected = Lookup_Matches(ACTContact.Fields(strLookupFieldID), iComparer, strLookupValue, strLookupFieldType)
                        Case Else
                            bolSelected = True
                    End Select
                    If bolSelected Then Selected.Add(ACTContact)
                Next
        End Select

        If iType = ContactFilterType.ConvertOnlyPrivate Then
            Selected.RemoveAll(Function(c) Not c.IsPrivate)
        ElseIf Not bolIncludePrivate Then
            Selected.RemoveAll(Function(c) c.IsPrivate)
        End If
        Return Selected

    End Function

    ' A lookup's comparison of a contact's field value: the value found in it, empty, not empty,
    ' greater, less or equal, as numbers ("n") or dates ("d") where the field's type says so.
    Private Function Lookup_Matches(ByVal strFieldValue As String, ByVal iComparer As LookupComparer, ByVal strLookupValue As String, ByVal strLookupFieldType As String) As Boolean

        Dim iOrder As Integer

        Select Case iComparer
            Case LookupComparer.Empty_Value
                Return Trim(strFieldValue).Length = 0
            Case LookupComparer.Non_Empty_Value
                Return Trim(strFieldValue).Length > 0
            Case LookupComparer.Field_Value
                Return InStr(1, strFieldValue, strLookupValue, CompareMethod.Text) > 0
        End Select
        If Trim(strFieldValue).Length = 0 Then Return False
        If strLookupFieldType = "n" AndAlso IsNumeric(strFieldValue) AndAlso IsNumeric(strLookupValue) Then
            iOrder = Math.Sign(Val(strFieldValue) - Val(strLookupValue))
        ElseIf strLookupFieldType = "d" AndAlso IsDate(strFieldValue) AndAlso IsDate(strLookupValue) Then
            iOrder = Date.Compare(CDate(strFieldValue), CDate(strLookupValue))
        Else
            iOrder = StrComp(strFieldValue, strLookupValue, CompareMethod.Text)
        End If
        Select Case iComparer
            Case LookupComparer.Greate_Than
                Return iOrder > 0
            Case LookupComparer.Less_Than
                Return iOrder < 0
            Case Else
                Return iOrder = 0
        End Select

    End Function

    ''' <summary>
    ''' Fills Group_Contacts with the contacts that have a meeting, call or to-do, and
    ''' Group_Activities with those activities: private activities only when included, and only
    ''' the user's own when the record manager must match.
    ''' </summary>
    Public Sub Create_Calendar_Conversion_Array(ByVal strUserID As String, ByVal bolIncludePrivateActivities As Boolean, ByVal bolIncludePrivateContacts As Boolean, ByVal bolMatchRecordManager As Boolean)

        Total_Group_Contacts = 0
        Total_Group_Activities = 0
        ReDim Group_Contacts(0)
        ReDim Group_Activities(0)
        For Each ACTActivity As Act.Framework.Activities.Activity In ACTFM.Activities.GetActivities(Nothing)
            If ACTActivity.IsPrivate And Not bolIncludePrivateActivities Then Continue For
            If bolMatchRecordManager AndAlso UCase(ACTActivity.RecordManagerID.ToString) <> UCase(strUserID) Then Continue For
            ReDim Preserve Group_Activities(Total_Group_Activities)
            Group_Activities(Total_Group_Activities) = ACTActivity.ActivityId
            Total_Group_Activities += 1
            If Array.IndexOf(Group_Contacts, ACTActivity.ContactID, 0, Total_Group_Contacts) < 0 Then
                ReDim Preserve Group_Contacts(Total_Group_Contacts)
                Group_Contacts(Total_Group_Contacts) = ACTActivity.ContactID
                Total_Group_Contacts += 1
            End If
        Next

    End Sub

#End Region

End Module
