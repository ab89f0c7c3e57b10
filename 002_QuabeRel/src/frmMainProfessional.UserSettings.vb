' Saves the current user's conversion and sync options from the form's controls into that user's
' row of the Users table, and flags database settings as changed when option controls are edited
' after startup. Update_All_User_Settings waits on the shared bolAccessingUsersDatabase flag,
' finds the row by the user ID text box, copies each control's value into a field, saves it, and
' then clears both the busy flag and bolUserSettingsChanged. The event handlers check
' bolFirstTimeUp, so changes made while the form is first loading do not set
' bolDatabaseSettingsChanged. Two handlers also enable or disable a companion text box to match
' their checkbox.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmMainProfessional

    ''' <summary>
    ''' Writes every user-level option to the Users row whose ACT_Item_ID equals
    ''' txtCurrentUserID.Text, using a server-side cursor and Seek. It serialises access through
    ''' bolAccessingUsersDatabase, and it clears bolUserSettingsChanged on both the success path and
    ''' the error path.
    ''' </summary>
    Private Sub Update_All_User_Settings()
        Dim udb_recordsetTemp As New ADODB.Recordset
        Dim strACTUserID As String
        On Error GoTo Err_Handler
        ' During first-time startup it returns before touching the database, so controls that are
        ' still being filled cannot overwrite the stored row. Neither flag is changed on this
        ' path.
        If bolFirstTimeUp Then Exit Sub


        ' While another routine holds the busy flag, this polls in pause_time(1) steps with no
        ' time limit, and it continues only once that routine resets the flag to False.
        If bolAccessingUsersDatabase = True Then
            Do While bolAccessingUsersDatabase = True
                pause_time(1)
            Loop
        End If
        strACTUserID = txtCurrentUserID.Text

        ' The flag is taken before the recordset is opened so that other callers of the same wait
        ' pattern hold off until Err_Routine releases it.
        bolAccessingUsersDatabase = True
        Open_Records("Users", ADODB.CursorLocationEnum.adUseServer, "Update Users Settings", udb_recordsetTemp)
        ' Seek needs the recordset's Index to be set first. adSeekFirstEQ then positions on the
        ' first row whose ACT_Item_ID matches exactly. If no row matches, EOF is True, nothing is
        ' written, and the flags are still cleared below.
        udb_recordsetTemp.Index = "ACT_Item_ID"
        udb_recordsetTemp.Seek(strACTUserID, ADODB.SeekEnum.adSeekFirstEQ)
        If Not udb_recordsetTemp.EOF Then
            ' A field is written only when the seek landed on a row and the recordset reports a
            ' positive count.
            If udb_recordsetTemp.RecordCount > 0 Then
                ' Conversion Items
                udb_recordsetTemp.Fields("Conversion_Type").Value = ComboConversionType.SelectedIndex
                udb_recordsetTemp.Fields("Conversion_Group_Name").Value = txtGroupSelected.Text
                udb_recordsetTemp.Fields("Conversion_Group_ID").Value = txtGroupID.Text
                udb_recordsetTemp.Fields("Conversion_Group_Subgroups").Value = chkConvertSubgroups.Checked
                udb_recordsetTemp.Fields("Conversion_Group_Keep_Outlook_Same").Value = chkGroupRemoveInOutlook.Checked
                udb_recordsetTemp.Fields("Conversion_Group_Remove_Activities_If_Needed").Value = chkGroupRemoveOutlookActivities.Checked
                udb_recordsetTemp.Fields("Conversion_Group_Only_Remove_A2O_Items").Value = chkGroupOnlyRemoveA2O.Checked
                udb_recordsetTemp.Fields("Contact_Updater_Enabled").Value = chkContactIntelligentUpdater.Checked
                udb_recordsetTemp.Fields("Conversion_Date").Value = dContactUpdaterDate.Value
                udb_recordsetTemp.Fields("Convert_Filename_File").Value = txtContactsFilename.Text
                udb_recordsetTemp.Fields("Convert_Filename_Outlook_Match").Value = chkFileRemoveInOutlook.Checked
                udb_recordsetTemp.Fields("Convert_Filename_Remove_Activities_If_Needed").Value = chkFilenameRemoveActivities.Checked
                udb_recordsetTemp.Fields("Convert_Filename_Only_Remove_A2O_Items").Value = chkFilenameOnlyRemoveA2O.Checked
                udb_recordsetTemp.Fields("Convert_Filename_Postprocessing").Value = ComboFileRenameOrDelete.SelectedIndex
                udb_recordsetTemp.Fields("Convert_Lookup_ACT_Field_Name").Value = ComboLookupField.Text
                udb_recordsetTemp.Fields("Convert_Lookup_ACT_Field_ID").Value = txtLookupACTFieldID.Text
                udb_recordsetTemp.Fields("Convert_Lookup_ACT_Field_Type").Value = txtLookupFieldType.Text
                udb_recordsetTemp.Fields("Convert_Lookup_Comparer").Value = ComboLookupSelection.SelectedIndex
                udb_recordsetTemp.Fields("Convert_Lookup_Field_Value").Value = txtLookupFieldvalue.Text
                udb_recordsetTemp.Fields("Convert_Lookup_Remove_Contacts_In_Outlook").Value = chkLookupMatchToOutlook.Checked
                udb_recordsetTemp.Fields("Convert_Lookup_Remove_Activities_In_Outlook").Value = chkLookupRemoveActivities.Checked
                udb_recordsetTemp.Fields("Convert_Lookup_Remove_Only_A2O").Value = chkLookupRemoveOnlyA2O.Checked
                ' Some fields here are written as fixed values instead of being read from a
                ' control. They are Convert_Private_Contacts, Match_Record_Manager_Field,
                ' Calls_Where_To_Go, Exclude_MyRecord_Activity_Modifications, Add_Owner and
                ' Opportunities_To_Tasks_Enabled. Whatever the row held before is replaced on
                ' every save.
                udb_recordsetTemp.Fields("Convert_Private_Contacts").Value = True
                udb_recordsetTemp.Fields("Match_Record_Manager_Field").Value = False
                udb_recordsetTemp.Fields("Calls_Where_To_Go").Value = 0
                udb_recordsetTemp.Fields("Convert_Todos").Value = chkConvertToDo.Checked
                udb_recordsetTemp.Fields("Convert_Calls").Value = chkConvertCalls.Checked
                udb_recordsetTemp.Fields("Convert_Meetings").Value = chkConvertMeetings.Checked
                udb_recordsetTemp.Fields("Convert_Alarms").Value = chkConvertAlarms.Checked
                udb_recordsetTemp.Fields("Convert_Cleared_Activities").Value = chkConvertClearedActivities.Checked
                udb_recordsetTemp.Fields("Exclude_MyRecord_Activity_Modifications").Value = True
                udb_recordsetTemp.Fields("Add_Name_To_Subject_Line").Value = chkAddNameToEvent.Checked
                udb_recordsetTemp.Fields("Include_Private_Activities").Value = chkEnablePrivateActivities.Checked
                udb_recordsetTemp.Fields("Add_Phone_Number_To_Activity").Value = chkAddPhoneNumberToActivity.Checked
                udb_recordsetTemp.Fields("Add_Date_To_Subject_Line").Value = chkAddDateToSubject.Checked
                udb_recordsetTemp.Fields("Add_Company_Name_To_Subject_Line").Value = chkAddCompanyName.Checked
                udb_recordsetTemp.Fields("Add_Owner").Value = False
                udb_recordsetTemp.Fields("Abbreviate_Tags").Value = chkAbreviateTags.Checked
                udb_recordsetTemp.Fields("ActivitiesDateFilterEnabled").Value = chkActivitiesFilterEnabled.Checked
                udb_recordsetTemp.Fields("ActivitiesDateFilter").Value = DActivitiesFilterDate.Value
                udb_recordsetTemp.Fields("NotesDateFilter").Value = chkNotesHistoryDateFilter.Checked
                udb_recordsetTemp.Fields("NotesDateFilterDate").Value = dNotesHistoryDateFilter.Value
                udb_recordsetTemp.Fields("bolNotesHistoryToBodyText").Value = chkNotesHistoryToBodyText.Checked
                ' iMaxSizeOfBodyText is updated only for numeric text; empty or non-numeric text
                ' leaves the stored value unchanged. CInt rounds halves to even, so "2.5" becomes
                ' 2 and "3.7" becomes 4. Numeric text beyond the Integer range, such as
                ' "99999999999", passes IsNumeric, but CInt then raises an overflow that goes to
                ' Err_Handler.
                If IsNumeric(txtBodyTextMaxSize.Text) = True Then
                    udb_recordsetTemp.Fields("iMaxSizeOfBodyText").Value = CInt(txtBodyTextMaxSize.Text)
                End If
                udb_recordsetTemp.Fields("FileAsUserOption").Value = ComboUserFileAsChoice.SelectedIndex
                udb_recordsetTemp.Fields("Opportunities_To_Tasks_Enabled").Value = False
                ' Sync Items

                udb_recordsetTemp.Fields("SyncDominantDatabase").Value = ComboDominantDatabase.SelectedIndex
                udb_recordsetTemp.Fields("SyncContacts").Value = chkSyncContacts.Checked
                udb_recordsetTemp.Fields("SyncAddNewOutlookContactsToAct").Value = chkAddNewOutlookToACT.Checked
                udb_recordsetTemp.Fields("SynUpdateACTContactsFromOutlook").Value = ChkUpdateACTContactsFromOutlook.Checked
                udb_recordsetTemp.Fields("SyncRemoveActContactWhenRemovedInOutlook").Value = chkRemoveACTWhenDelInOutlook.Checked
                udb_recordsetTemp.Fields("SyncRemoveOutlookContactWhenRemovedInACT").Value = chkRemoveOutlookWhenDelInACT.Checked
                udb_recordsetTemp.Fields("SyncCalendar").Value = chkSyncronizeCalendar.Checked
                udb_recordsetTemp.Fields("SyncAddNewOutlookActivitiesToACT").Value = chkActivitiesOutlookAddToACT.Checked
                udb_recordsetTemp.Fields("SynUpdateACTActivitiesFromOutlook").Value = chkUpdateACTActivitiesFromOutlook.Checked
                udb_recordsetTemp.Fields("SyncRemoveACTActivitiesWhenDelInOutlook").Value = chkActivitiesRemoveInACTWhenDelInOutlook.Checked
                udb_recordsetTemp.Fields("SyncRemoveOutlookActivitiesWhenDeletedInACT").Value = chkActivitiesOutlookRemoveWhenDelInACT.Checked
                udb_recordsetTemp.Fields("SyncTasks").Value = chkSynchronizeTasks.Checked
                udb_recordsetTemp.Fields("SyncTasksUpdateACTFromOutlook").Value = chkSyncTasksUpdateFromOutlook.Checked
                udb_recordsetTemp.Fields("SyncTasksRemoveInACTWhenRemInOutlook").Value = chkSyncTasksRemoveFromACTWhenRemInOutlook.Checked
                udb_recordsetTemp.Fields("SyncTasksRemoveInOutlookWhenRemInACT").Value = chkSyncTasksRemoveOutlookWhenRemInACT.Checked
                udb_recordsetTemp.Fields("SyncTasksAddFromOutlook").Value = chkSyncTasksAddNewOutlooktoACT.Checked
                ' Update commits the edited field values to the table. Requery then reloads the
                ' recordset before it is closed.
                udb_recordsetTemp.Update()
                udb_recordsetTemp.Requery()
            End If
        End If
        ' Reached only when no error occurred; the error path closes the recordset in the handler
        ' and resumes at Err_Routine.
        Close_Records(udb_recordsetTemp)
' Both the normal path and the error path end here. Resetting the busy flag releases any caller
' still waiting in the polling loop. bolUserSettingsChanged is cleared even when no row matched or
' the save failed.
Err_Routine:
        bolAccessingUsersDatabase = False
        bolUserSettingsChanged = False
        Exit Sub
' Any error raised after On Error, including an overflow from CInt or a failed field assignment,
' shows its description, closes the recordset, and resumes at Err_Routine so that the busy flag is
' always released.
Err_Handler:
        MsgBox("Error on Update_User_Settings. Error: " & Err.Description)
        Close_Records(udb_recordsetTemp)
        Resume Err_Routine
    End Sub
    ''' <summary>
    ''' Every handler below follows the same rule: it sets bolDatabaseSettingsChanged only after
    ''' startup, and it never clears that flag.
    ''' </summary>
    Private Sub chkClearRecordBeforeUpdate_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        If bolFirstTimeUp = False Then bolDatabaseSettingsChanged = True
    End Sub


    ''' <summary>
    ''' This handler is empty, so toggling chkIgnoreUpdateDates does not mark database settings as
    ''' changed.
    ''' </summary>
    Private Sub chkIgnoreUpdateDates_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkIgnoreUpdateDates.CheckedChanged
    End Sub

    Private Sub chkMergeAddressLines_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkMergeAddressLines.CheckedChanged
        If bolFirstTimeUp = False Then bolDatabaseSettingsChanged = True
    End Sub

    ''' <summary>
    ''' Besides flagging the change, it enables txtExtensionPhone only while phone merging is
    ''' checked.
    ''' </summary>
    Private Sub chkMergePhoneNumbers_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkMergePhoneNumbers.CheckedChanged
        If bolFirstTimeUp = False Then bolDatabaseSettingsChanged = True
        If chkMergePhoneNumbers.Checked = True Then
            txtExtensionPhone.Enabled = True
        Else
            txtExtensionPhone.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The extension text is read into a local variable, but the only effect of this handler is to
    ''' set the change flag after startup.
    ''' </summary>
    Private Sub txtExtensionPhone_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtExtensionPhone.TextChanged
        Dim strPhone As String
        strPhone = txtExtensionPhone.Text
        If bolFirstTimeUp = False Then bolDatabaseSettingsChanged = True
    End Sub

    ''' <summary>
    ''' txtCountryCode is enabled only while chkAddCountryCode is checked, so the country code can
    ''' be edited only when it will be added.
    ''' </summary>
    Private Sub chkAddCountryCode_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkAddCountryCode.CheckedChanged
        If bolFirstTimeUp = False Then bolDatabaseSettingsChanged = True
        If chkAddCountryCode.Checked = True Then
            txtCountryCode.Enabled = True
        Else
            txtCountryCode.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Any edit to the country code text after startup marks database settings as changed.
    ''' </summary>
    Private Sub txtCountryCode_TextChanged_1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCountryCode.TextChanged
        If bolFirstTimeUp = False Then bolDatabaseSettingsChanged = True

    End Sub

    ''' <summary>
    ''' Flags the database settings as changed after startup. This Sub has no Handles clause.
    ''' </summary>
    Private Sub chkUseCompanyName_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If bolFirstTimeUp = False Then bolDatabaseSettingsChanged = True
    End Sub

    ''' <summary>
    ''' Flags the database settings as changed after startup. This Sub has no Handles clause.
    ''' </summary>
    Private Sub txtHyphenToAdd_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If bolFirstTimeUp = False Then bolDatabaseSettingsChanged = True
    End Sub

    ''' <summary>
    ''' Flags the database settings as changed after startup. This Sub has no Handles clause.
    ''' </summary>
    Private Sub ComboFileContactAs_SelectedIndexChanged_1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If bolFirstTimeUp = False Then bolDatabaseSettingsChanged = True

    End Sub

    ''' <summary>
    ''' This handler checks txtBodyTextMaxSize, not a box of its own name. Len of non-empty text
    ''' converts to True, and text that is not numeric, such as "12a", is blanked.
    ''' Update_All_User_Settings then finds no numeric value and keeps the stored
    ''' iMaxSizeOfBodyText.
    ''' </summary>
    Private Sub txtMaxActivities_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Len(txtBodyTextMaxSize.Text) Then
            If IsNumeric(txtBodyTextMaxSize.Text) = False Then
                txtBodyTextMaxSize.Text = ""
            End If
        End If
        If bolFirstTimeUp = False Then bolDatabaseSettingsChanged = True
    End Sub

    ''' <summary>
    ''' Flags the database settings as changed after startup. This Sub has no Handles clause.
    ''' </summary>
    Private Sub txtFormToUse_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If bolFirstTimeUp = False Then bolDatabaseSettingsChanged = True

    End Sub

    ''' <summary>
    ''' Flags the database settings as changed after startup. This Sub has no Handles clause.
    ''' </summary>
    Private Sub txtCalendarForm_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If bolFirstTimeUp = False Then bolDatabaseSettingsChanged = True
    End Sub

    ''' <summary>
    ''' Flags the database settings as changed after startup. This Sub has no Handles clause.
    ''' </summary>
    Private Sub txtTaskForm_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If bolFirstTimeUp = False Then bolDatabaseSettingsChanged = True

    End Sub


End Class
