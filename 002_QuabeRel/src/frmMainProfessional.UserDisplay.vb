' Loads one user's settings row from the Users table into the form's controls, or creates that row
' with defaults when none exists. It also turns later control edits into change flags that the
' action buttons act on. Display_User_Information sets bolFirstTimeUp before filling the controls
' and clears it after a successful fill. The CheckedChanged and TextChanged handlers set
' bolUserSettingsChanged or bolQueryChanged only while bolFirstTimeUp is False, so values loaded
' by code do not count as user edits. ViewButton_Click and Button6_Click check bolValidLicense,
' save pending changes through Update_ALL_Database_Settings and Update_All_User_Settings, and then
' open the next form. Three checkbox handlers that carry no Handles clause also write their single
' field at once through Update_User_Settings.
Partial Friend Class frmMainProfessional
    Public Sub Display_User_Information(ByVal strUserID As String, ByRef strUserName As String)
        Dim oRs As ADODB.Recordset = New ADODB.Recordset
        Dim lngCounter As Integer

        On Error GoTo ErrorHandler

        ' Setting bolFirstTimeUp keeps every guarded change handler from raising
        ' bolUserSettingsChanged while the controls below are set by code. Both flags are cleared
        ' only on the normal exit path.
        bolFirstTimeUp = True
        bolAccessingDatabaseSettings = True


TryAgain:


        ' lngCounter counts passes through TryAgain. It starts at 0, so the first pass makes it 1.
        ' Error retries and the extra pass after inserting a new row share this count. For
        ' example, a row inserted on pass 1 is read on pass 2, which leaves passes 2 to 5 for
        ' error retries.
        lngCounter = lngCounter + 1

        ' Releases the recordset left by an earlier pass before a new one is made. Error retries
        ' and the jump after an insert both come back here with oRs still holding the old
        ' recordset.
        Call Close_Records(oRs)
        oRs = New ADODB.Recordset

        ' ADO's Index and Seek work only on a server-side cursor, so adUseServer is required here.
        Call Open_Records("Users", ADODB.CursorLocationEnum.adUseServer, "Display User Information 1", oRs)
        With oRs

            .Index = "ACT_Item_ID"
            ' adSeekFirstEQ moves to the first record whose ACT_Item_ID index key equals
            ' strUserID. With no match the recordset is at EOF, and the Else branch creates the
            ' row.
            .Seek(strUserID, ADODB.SeekEnum.adSeekFirstEQ)


            If Not .EOF Then

                ' Display all the information for user 
                Me.txtCurrentUserID.Text = strUserID

                ' These Boolean columns go straight to Checked. A Null in one of them raises a
                ' conversion error and goes to ErrorHandler, unlike the columns passed through the
                ' Check_For_ helpers.
                Me.chkConvertMeetings.Checked = .Fields("Convert_Meetings").Value
                Me.chkConvertCalls.Checked = .Fields("Convert_Calls").Value
                Me.chkConvertToDo.Checked = .Fields("Convert_Todos").Value
                Me.chkConvertAlarms.Checked = .Fields("Convert_Alarms").Value
                Me.chkConvertClearedActivities.Checked = .Fields("Convert_Cleared_Activities").Value
                Me.chkEnablePrivateActivities.Checked = .Fields("Include_Private_Activities").Value
                Me.chkAddNameToEvent.Checked = .Fields("Add_Name_To_Subject_Line").Value
                Me.chkAddPhoneNumberToActivity.Checked = .Fields("Add_Phone_Number_To_Activity").Value
                Me.chkAddCompanyName.Checked = .Fields("Add_Company_Name_To_Subject_Line").Value
                Me.chkAddDateToSubject.Checked = .Fields("Add_Date_To_Subject_Line").Value
                ' Clearing the selection to -1 first makes the next assignment a real change even
                ' when the stored index equals the current one, so the combo's selection-changed
                ' event is always raised.
                Me.ComboConversionType.SelectedIndex = -1
                Me.ComboConversionType.SelectedIndex = .Fields("Conversion_Type").Value

                Me.chkContactIntelligentUpdater.Checked = .Fields("Contact_Updater_Enabled").Value


                ' A Null Conversion_Date falls back to d_ACT_BeginDate, the same value written for
                ' a new user further down.
                If Not (IsDBNull(.Fields("Conversion_Date").Value)) Then
                    Me.dContactUpdaterDate.Value = .Fields("Conversion_Date").Value
                Else
                    Me.dContactUpdaterDate.Value = d_ACT_BeginDate
                End If

                Me.txtGroupSelected.Text = Check_For_Null(.Fields("Conversion_Group_Name"))
                Me.txtGroupID.Text = Check_For_Null(.Fields("Conversion_Group_ID"))
                Me.chkGroupRemoveInOutlook.Checked = .Fields("Conversion_Group_Keep_Outlook_Same").Value
                Me.chkGroupRemoveOutlookActivities.Checked = .Fields("Conversion_Group_Remove_Activities_If_Needed").Value
                Me.chkGroupOnlyRemoveA2O.Checked = .Fields("Conversion_Group_Only_Remove_A2O_Items").Value
                Me.chkConvertSubgroups.Checked = .Fields("Conversion_Group_Subgroups").Value


                ' A Null file name shows as an empty text box rather than raising an error.
                If Not (IsDBNull(.Fields("Convert_Filename_File").Value)) Then
                    Me.txtContactsFilename.Text = .Fields("Convert_Filename_File").Value
                Else
                    Me.txtContactsFilename.Text = ""

                End If

                Me.chkFileRemoveInOutlook.Checked = .Fields("Convert_Filename_Outlook_Match").Value
                Me.chkFilenameRemoveActivities.Checked = .Fields("Convert_Filename_Remove_Activities_If_Needed").Value
                Me.chkFilenameOnlyRemoveA2O.Checked = .Fields("Convert_Filename_Only_Remove_A2O_Items").Value
                Me.ComboFileRenameOrDelete.SelectedIndex = Check_For_DBNull_Number(.Fields("Convert_Filename_Postprocessing"))

                Me.ComboLookupField.Text = Check_For_DBNull_String_With_Value(.Fields("Convert_Lookup_ACT_Field_Name").Value)
                Me.txtLookupFieldType.Text = Check_For_DBNull_String_With_Value(.Fields("Convert_Lookup_ACT_Field_Type").Value)
                Me.txtLookupACTFieldID.Text = Check_For_DBNull_String_With_Value(.Fields("Convert_Lookup_ACT_Field_ID").Value)
                Me.ComboLookupSelection.SelectedIndex = Check_For_DBNull_Number(.Fields("Convert_Lookup_Comparer"))
                Me.txtLookupFieldvalue.Text = Check_For_DBNull_String_With_Value(.Fields("Convert_Lookup_Field_Value").Value)
                Me.chkLookupMatchToOutlook.Checked = .Fields("Convert_Lookup_Remove_Contacts_In_Outlook").Value
                Me.chkLookupRemoveActivities.Checked = .Fields("Convert_Lookup_Remove_Activities_In_Outlook").Value
                Me.chkLookupRemoveOnlyA2O.Checked = .Fields("Convert_Lookup_Remove_Only_A2O").Value

                Me.chkAbreviateTags.Checked = .Fields("Abbreviate_Tags").Value

                Me.chkActivitiesFilterEnabled.Checked = .Fields("ActivitiesDateFilterEnabled").Value

                ' IsDate rejects both Null and values that are not dates. In either case the
                ' picker shows the current date and time.
                If IsDate(.Fields("ActivitiesDateFilter").Value) Then
                    Me.DActivitiesFilterDate.Value = .Fields("ActivitiesDateFilter").Value
                Else
                    Me.DActivitiesFilterDate.Value = Now
                End If

                Me.chkNotesHistoryDateFilter.Checked = .Fields("NotesDateFilter").Value

                ' A missing notes filter date defaults to 90 days before the current moment, time
                ' of day included, because DateAdd keeps the time part of Now.
                If IsDate(.Fields("NotesDateFilterDate").Value) Then
                    Me.dNotesHistoryDateFilter.Value = .Fields("NotesDateFilterDate").Value
                Else
                    Me.dNotesHistoryDateFilter.Value = DateAdd(DateInterval.Day, -90, Now)
                End If

                ' The number from Check_For_DBNull_Number is converted implicitly to text for the
                ' box.
                Me.txtBodyTextMaxSize.Text = Check_For_DBNull_Number(.Fields("iMaxSizeOfBodyText"))
                Me.chkNotesHistoryToBodyText.Checked = .Fields("bolNotesHistoryToBodyText").Value

                ' FileAsUserOption and SyncDominantDatabase are used directly as combo indexes.
                ' Each value must be a valid item index, or the assignment throws and goes to
                ' ErrorHandler. A new row stores 3 and 0.
                Me.ComboUserFileAsChoice.SelectedIndex = .Fields("FileAsUserOption").Value
                Me.ComboDominantDatabase.SelectedIndex = .Fields("SyncDominantDatabase").Value
                Me.chkSyncContacts.Checked = .Fields("SyncContacts").Value

                Me.chkAddNewOutlookToACT.Checked = .Fields("SyncAddNewOutlookContactsToAct").Value
                Me.ChkUpdateACTContactsFromOutlook.Checked = .Fields("SynUpdateACTContactsFromOutlook").Value

                Me.chkRemoveACTWhenDelInOutlook.Checked = .Fields("SyncRemoveActContactWhenRemovedInOutlook").Value
                Me.chkRemoveOutlookWhenDelInACT.Checked = .Fields("SyncRemoveOutlookContactWhenRemovedInACT").Value


                ' SYNCHRONIZATION FOR CALENDAR 
                Me.chkSyncronizeCalendar.Checked = .Fields("SyncCalendar").Value
                Me.chkActivitiesOutlookAddToACT.Checked = .Fields("SyncAddNewOutlookActivitiesToACT").Value
                Me.chkActivitiesRemoveInACTWhenDelInOutlook.Checked = .Fields("SyncRemoveACTActivitiesWhenDelInOutlook").Value
                Me.chkActivitiesOutlookRemoveWhenDelInACT.Checked = .Fields("SyncRemoveOutlookActivitiesWhenDeletedInACT").Value
                Me.chkUpdateACTActivitiesFromOutlook.Checked = .Fields("SynUpdateACTActivitiesFromOutlook").Value

                Me.chkSynchronizeTasks.Checked = .Fields("SyncTasks").Value
                Me.chkSyncTasksAddNewOutlooktoACT.Checked = .Fields("SyncTasksAddFromOutlook").Value
                Me.chkSyncTasksRemoveFromACTWhenRemInOutlook.Checked = .Fields("SyncTasksRemoveInACTWhenRemInOutlook").Value
                Me.chkSyncTasksRemoveOutlookWhenRemInACT.Checked = .Fields("SyncTasksRemoveInOutlookWhenRemInACT").Value
                Me.chkSyncTasksUpdateFromOutlook.Checked = .Fields("SyncTasksUpdateACTFromOutlook").Value

            Else

                ' This is the ACT Id
                .AddNew()
                ' Keys the new row by the ID that was just searched for, so the next Seek finds
                ' it. This is the only place strUserName is read.
                .Fields("ACT_Item_ID").Value = strUserID
                .Fields("UserName").Value = strUserName

                '==================================
                ' Update Activities Contacts
                .Fields("Contact_Folder_Name").Value = ""
                .Fields("Contact_Folder_EntryID").Value = ""
                .Fields("Contact_Folder_StoreID").Value = ""
                ' In this branch each checkbox is set together with its matching field, so
                ' controls and row agree even before the row is re-read.
                Me.chkContactIntelligentUpdater.Checked = True ' Default to true
                .Fields("Contact_Updater_Enabled").Value = True
                .Fields("ActivitiesUpdaterEnabled").Value = False
                ' The activities updater date and the contact conversion date both start at
                ' d_ACT_BeginDate.
                .Fields("ActivitiesUpdaterDate").Value = d_ACT_BeginDate

                Me.dContactUpdaterDate.Value = d_ACT_BeginDate
                .Fields("Conversion_Date").Value = d_ACT_BeginDate

                ' DEFAULT ACTIVITY SETTINGS
                '==================================

                ' Meetings
                Me.chkConvertMeetings.Checked = True
                .Fields("Convert_Meetings").Value = True
                .Fields("Calendar_Folder_Name").Value = ""
                .Fields("Calendar_Folder_EntryID").Value = ""
                .Fields("Calendar_Folder_StoreID").Value = ""

                ' Calls
                Me.chkConvertCalls.Checked = True
                .Fields("Convert_Calls").Value = True

                ' To Dos
                Me.chkConvertToDo.Checked = True
                .Fields("Convert_Todos").Value = True
                .Fields("Todo_Folder_Name").Value = ""
                .Fields("Todo_Folder_EntryID").Value = ""
                .Fields("Todo_Folder_StoreID").Value = ""

                Me.chkConvertAlarms.Checked = False
                .Fields("Convert_Alarms").Value = False
                Me.chkConvertClearedActivities.Checked = False
                .Fields("Convert_Cleared_Activities").Value = False
                Me.chkEnablePrivateActivities.Checked = True
                .Fields("Include_Private_Activities").Value = True
                ' Some of these fields have no control on this form and are written only to the
                ' row.
                .Fields("Modify_Calendar_Subject").Value = True
                .Fields("Modify_Tasks_Subject").Value = False

                ' Activity - Company Options
                Me.chkAddNameToEvent.Checked = True
                .Fields("Add_Name_To_Subject_Line").Value = True
                Me.chkAddPhoneNumberToActivity.Checked = True
                .Fields("Add_Phone_Number_To_Activity").Value = True
                Me.chkAddCompanyName.Checked = True
                .Fields("Add_Company_Name_To_Subject_Line").Value = True
                .Fields("Add_Owner").Value = False
                Me.chkAddDateToSubject.Checked = False
                .Fields("Add_Date_To_Subject_Line").Value = False
                .Fields("Convert_Private_Contacts").Value = True

                .Fields("Conversion_Query").Value = ""
                Me.ComboConversionType.SelectedIndex = 0
                .Fields("Calls_Where_To_Go").Value = 0
                .Fields("Conversion_Type").Value = 0

                Me.txtGroupSelected.Text = ""
                .Fields("Conversion_Group_Name").Value = ""
                Me.txtGroupID.Text = ""
                .Fields("Conversion_Group_ID").Value = ""
                Me.chkConvertSubgroups.Checked = True
                .Fields("Conversion_Group_Keep_Outlook_Same").Value = False
                Me.chkGroupRemoveInOutlook.Checked = False
                ' Conversion_Group_Subgroups starts True, matching chkConvertSubgroups set above.
                .Fields("Conversion_Group_Subgroups").Value = True

                .Fields("Convert_Filename_File").Value = ""
                Me.txtContactsFilename.Text = ""
                Me.chkFileRemoveInOutlook.Checked = False
                .Fields("Convert_Filename_Outlook_Match").Value = False
                Me.ComboFileRenameOrDelete.SelectedIndex = 0
                .Fields("Convert_Filename_Postprocessing").Value = 0

                ' Tag information
                .Fields("Tag_Calls").Value = True
                .Fields("Tag_Calls_Text").Value = "Calls: "
                .Fields("Tag_Meetings").Value = True
                .Fields("Tag_Meetings_Text").Value = "Mtng: "
                .Fields("Tag_Todos").Value = False
                .Fields("Tag_Todos_Text").Value = "Todo: "

                .Fields("User_Notes").Value = ""
                .Fields("Companies_Folder_Name").Value = ""
                .Fields("Companies_Folder_EntryID").Value = ""
                .Fields("Companies_Folder_StoreID").Value = ""
                .Fields("Companies_Conversion_Selection").Value = 0
                .Fields("Journal_Folder_Name").Value = ""
                .Fields("Journal_Folder_EntryID").Value = ""
                .Fields("Journal_Folder_StoreID").Value = ""
                .Fields("Journal_Conversion_Selection").Value = 0

                .Fields("Opportunities_To_Tasks_Enabled").Value = False

                ' A new user starts with all five sync counters at zero.
                .Fields("ContactsSyncCounter").Value = 0
                .Fields("CalendarSyncCounter").Value = 0
                .Fields("TasksSyncCounter").Value = 0
                .Fields("CompaniesSyncCounter").Value = 0
                .Fields("SyncJournalSyncCounter").Value = 0

                ' The stored 3 becomes ComboUserFileAsChoice.SelectedIndex 3 when the row is read
                ' back on the next pass.
                .Fields("FileAsUserOption").Value = 3
                .Fields("SyncDominantDatabase").Value = 0


                ' Update commits the new row before the jump. TryAgain then closes this recordset,
                ' opens a new one, and finds the row with Seek.
                .Update()
                .Requery()
                ' The new row is then shown as a stored one is, so no control keeps the values of
                ' the user shown before.
                GoTo TryAgain

            End If

        End With

        ' Only a successful read reaches this point. After it, control changes are treated as user
        ' edits.
        Call Close_Records(oRs)

        bolFirstTimeUp = False
        bolAccessingDatabaseSettings = False

        Exit Sub
ErrorHandler:
        ' Attempts one to four retry from TryAgain. Resume clears the error and leaves the handler,
        ' so the next attempt starts with no pending error and its own errors come back here. The
        ' fifth failure shows a message instead.
        If lngCounter < 5 Then Resume TryAgain

        ' The message shows the error text from the fifth failed attempt.
        MsgBox("Error on Display User Information. Error: " & Err.Description)
        Call Close_Records(oRs)

    End Sub


    ''' <summary>
    ''' Changes to the profile name or password set bolQueryChanged, not bolUserSettingsChanged, so
    ''' they are tracked apart from the per-user settings.
    ''' </summary>
    Private Sub txtOutlookProfilePassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then bolQueryChanged = True
    End Sub

    Private Sub txtOutlookProfileName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then bolQueryChanged = True
    End Sub

    Private Sub txtCurrentUserID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Like the other guarded handlers, this one ignores changes made while the settings are being
    ''' loaded.
    ''' </summary>
    Private Sub txtUserNotes_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then bolUserSettingsChanged = True
    End Sub

    Private Sub ComboConversionType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Only the flag is guarded by bolFirstTimeUp. The Convert_Meetings field for the user in
    ''' txtCurrentUserID is written whatever that flag holds. A failed write shows a message and the
    ''' handler exits through err_Exit.
    ''' </summary>
    Private Sub chkConvertMeetings_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo err_Handler
        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

        Call Update_User_Settings(Me.txtCurrentUserID.Text, "Convert_Meetings", "", Me.chkConvertMeetings.Checked, 0)

err_Exit:
        Exit Sub

err_Handler:
        MsgBox("Error on chkConvertMeetings. Error: " & Err.Description)
        Resume err_Exit
    End Sub

    ''' <summary>
    ''' Same pattern as the meetings handler above, writing the Convert_Calls field.
    ''' </summary>
    Private Sub chkConvertCalls_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo err_Handler
        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

        Call Update_User_Settings(Me.txtCurrentUserID.Text, "Convert_Calls", "", Me.chkConvertCalls.Checked, 0)

err_Exit:
        Exit Sub

err_Handler:
        MsgBox("Error on chkConvertCalls. Error: " & Err.Description)
        Resume err_Exit
    End Sub

    ''' <summary>
    ''' Same pattern again, for the Convert_Todos field.
    ''' </summary>
    Private Sub chkConvertToDo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo err_Handler
        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

        Call Update_User_Settings(Me.txtCurrentUserID.Text, "Convert_Todos", "", Me.chkConvertToDo.Checked, 0)

err_Exit:
        Exit Sub

err_Handler:
        MsgBox("Error on chkConvertTodos. Error: " & Err.Description)
        Resume err_Exit
    End Sub

    ''' <summary>
    ''' Steps run in a fixed order: license check, saving pending settings, checking that the
    ''' database file exists, then opening the contact view. ErrorNumber records how far the method
    ''' got, and the error message includes it.
    ''' </summary>
    Private Sub ViewButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ViewButton.Click
        On Error GoTo ErrorHandler

        Dim ErrorNumber As String = "110004"

        If bolValidLicense = False Then
            MsgBox("Your license has expired.")
            Exit Sub
        End If


        ' OK...update all settings as they need to be before allowing
        ' conversion to start.
        If bolDatabaseSettingsChanged Then Call Update_ALL_Database_Settings()

        ' Pending user settings are saved before the view opens, so the list it builds reads the
        ' latest stored values.
        If bolUserSettingsChanged Then
            Call Update_All_User_Settings()
            Call Update_All_User_Settings()
        End If

        ' The path typed in txtDatabase must name an existing file. Otherwise the view is never
        ' opened.
        If My.Computer.FileSystem.FileExists(txtDatabase.Text) = False Then
            MsgBox("Database selected does not exist!")
            Exit Sub
        End If

        Dim frmSelectedNewContacts As frmSelectContacts = New frmSelectContacts
        With frmSelectedNewContacts
            ' The user ID is copied into the new form before Show and before
            ' List_Selected_Contacts_For_User, which lists contacts for that same ID. Show is
            ' modeless, so this method returns while the view stays open.
            .txtUserSelectedID.Text = txtCurrentUserID.Text
            .Show()
            .List_Selected_Contacts_For_User(txtCurrentUserID.Text)

        End With

        ErrorNumber = "110005"

        On Error Resume Next
        Exit Sub

ErrorHandler:
        MsgBox("Error " & ErrorNumber & " on View Contacts. Error: " & Err.Description)

    End Sub


    ''' <summary>
    ''' These key handlers carry no Handles clause here. Each key event only shows a message
    ''' pointing the user to the folder picker.
    ''' </summary>
    Private Sub txtAppointments_Folder_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        MsgBox("You have to select a folder using the pick folder tool.")

    End Sub

    Private Sub txtCalls_Folder_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        MsgBox("You have to select a folder using the pick folder tool.")
    End Sub

    Private Sub txtTask_Folder_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        MsgBox("You have to select a folder using the pick folder tool.")

    End Sub

    ' No longer used
    Private Sub txtContactFolder_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        MsgBox("You have to select a folder using the pick folder tool.")

    End Sub

    Private Sub txtJournal_Folder_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        MsgBox("You have to select a folder using the pick folder tool.")

    End Sub

    ''' <summary>
    ''' Button6 checks the license and saves pending settings like ViewButton, but without the
    ''' database file check. It then opens frmPreConvertScreen modally, so the method waits until
    ''' that screen closes.
    ''' </summary>
    Private Sub Button6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button6.Click

        Dim frmPreConvert As frmPreConvertScreen = New frmPreConvertScreen


        ' Display Start Screen Synchronization COntacts.
        If bolValidLicense = False Then
            MsgBox("License has either expired or is invalid. Aborting...")
            Exit Sub
        Else
            ' Update all the settings including all the folder names from 
            ' the current screen.
            If bolDatabaseSettingsChanged Then Call Update_ALL_Database_Settings()
            If bolUserSettingsChanged Then Call Update_All_User_Settings()

            ' With a temporary license, a modal information dialog is shown first, and the
            ' pre-convert screen opens only after it closes.
            If bolTemporary_License Then
                Dim frmEval As frmEvalInformation = New frmEvalInformation
                frmEvalInformation.ShowDialog()
            End If


            ' Show next screen...
            frmPreConvert.ShowDialog()

        End If
    End Sub

    ''' <summary>
    ''' The group text box is also filled by Display_User_Information, so changes made during that
    ''' fill are ignored here.
    ''' </summary>
    Private Sub txtGroupSelected_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtGroupSelected.TextChanged
        If bolFirstTimeUp Then Exit Sub

        bolUserSettingsChanged = True
    End Sub

    ''' <summary>
    ''' The group picker opens modeless, so this handler returns right away.
    ''' </summary>
    Private Sub SelectGroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SelectGroup.Click

        Dim frmSelectedNewGroup As frmSelectGroup = New frmSelectGroup
        frmSelectedNewGroup.Show()

    End Sub

    ''' <summary>
    ''' This is the handler wired by Handles for chkConvertMeetings. It only raises the flag, while
    ''' chkConvertMeetings_CheckedChanged_1 above also writes the field.
    ''' </summary>
    Private Sub chkConvertMeetings_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkConvertMeetings.CheckedChanged
        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    ''' <summary>
    ''' The wired alarms handler also only raises the flag. The setting is saved later with the
    ''' other user settings.
    ''' </summary>
    Private Sub chkConvertAlarms_CheckedChanged_1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkConvertAlarms.CheckedChanged
        If bolFirstTimeUp = False Then bolUserSettingsChanged = True
    End Sub

End Class
