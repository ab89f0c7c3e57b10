Partial Public Class frmPreviewSyncItems

    ''' <summary>
    ''' Carries out every row still in the list first, then closes the form.
    ''' </summary>
    Private Sub DeleteItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Carry_Out_Listed_Items()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Carries out each row left in the list (the Delete key drops rows) on its side, removes its
    ''' index row, and counts it.
    ''' </summary>
    Public Sub Carry_Out_Listed_Items()

        Dim ListItem As ListViewItem
        Dim ACTContact As Act.Framework.Contacts.Contact

        ' Each row's Tag, read with CInt, is an index into Records_To_Be_Deleted, so the Tag must
        ' hold a whole number that fits that array.
        For Each ListItem In ListItemsToBeDeleted.Items
            With Records_To_Be_Deleted(CInt(ListItem.Tag))
                ' A row whose iACTType matches none of the cases below is skipped without being
                ' deleted or counted.
                Select Case .iACTType
                    Case ItemsToAddOrDelete.OutlookContact_Delete
                        ' Errors from finding or deleting the Outlook item are ignored, so a
                        ' missing item still has its index row removed and is still counted; On
                        ' Error GoTo 0 then turns normal error raising back on.
                        On Error Resume Next
                        gOutlookNamespace.GetItemFromID(.strOutlookEntryID).Delete()
                        Err.Clear()
                        On Error GoTo 0
                        Delete_Record_From_Contacts_Database_By_ACTID(.strACTID)
                        User_Database_Settings(iUserIndex).Statistics.iOutlookContactsRemoved += 1
                    Case ItemsToAddOrDelete.ACTContact_Delete
                        ' Every ACT! contact is fetched and each one whose ID text matches is
                        ' deleted, ignoring case; with no match nothing is deleted in ACT!, yet
                        ' the index row is still removed and counted.
                        For Each ACTContact In ACTFM.Contacts.GetContacts(Nothing)
                            If String.Equals(ACTContact.ID.ToString, .strACTID, StringComparison.OrdinalIgnoreCase) Then ACTContact.Delete()
                        Next
                        Delete_Record_From_Contacts_Database_By_ACTID(.strACTID)
                        User_Database_Settings(iUserIndex).Statistics.iACTContactsRemoved += 1
                    ' Calendar and task items share the Outlook delete; iACTType then picks the
                    ' index table and counter.
                    Case ItemsToAddOrDelete.OutlookCalendar_Delete, ItemsToAddOrDelete.OutlookTask_Delete
                        On Error Resume Next
                        gOutlookNamespace.GetItemFromID(.strOutlookEntryID).Delete()
                        Err.Clear()
                        On Error GoTo 0
                        If .iACTType = ItemsToAddOrDelete.OutlookTask_Delete Then
                            Delete_Record_From_Tasks_Database_Using_ACTID(.strACTID)
                            User_Database_Settings(iUserIndex).Statistics.iOutlookTasksRemoved += 1
                        Else
                            Delete_Record_From_Activities_Database_Using_ACTID(.strACTID)
                            User_Database_Settings(iUserIndex).Statistics.iOutlookCalendarRemoved += 1
                        End If
                    Case ItemsToAddOrDelete.ACTMeeting_Delete, ItemsToAddOrDelete.ACTCall_Delete, ItemsToAddOrDelete.ACTTodo_Delete
                        ' The same full scan by ID as for contacts; to-dos go to the tasks index,
                        ' meetings and calls to the activities index.
                        For Each ACTActivity As Act.Framework.Activities.Activity In ACTFM.Activities.GetActivities(Nothing)
                            If String.Equals(ACTActivity.ActivityId.ToString, .strACTID, StringComparison.OrdinalIgnoreCase) Then ACTActivity.Delete()
                        Next
                        If .iACTType = ItemsToAddOrDelete.ACTTodo_Delete Then
                            Delete_Record_From_Tasks_Database_Using_ACTID(.strACTID)
                            User_Database_Settings(iUserIndex).Statistics.iACTTasksRemoved += 1
                        Else
                            Delete_Record_From_Activities_Database_Using_ACTID(.strACTID)
                            User_Database_Settings(iUserIndex).Statistics.iACTCalendarRemoved += 1
                        End If
                End Select
            End With
        Next

    End Sub

End Class
