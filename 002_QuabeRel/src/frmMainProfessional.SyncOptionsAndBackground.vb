' Handles events for the main form's option controls and background-processing menus. Most change
' handlers do nothing while bolFirstTimeUp is True, so values put into controls during start-up
' are not counted as edits. After start-up they raise bolUserSettingsChanged, or
' bolDatabaseSettingsChanged for the categories, area-code, leading-zero and
' sales-opportunities-header controls. Each interval menu item works out a next-run time from Now
' and stores it with its interval index through Set_Registry_Data. It then passes that same index
' to Check_Background_Process, so exactly one interval item shows a check. Other items show or
' clear the log, flip two stored Boolean options, switch the background processor on or off, pick
' a contacts file or open help topics.
Imports System.Data.Odbc
Imports System.Windows.Forms
imports Outlook = Microsoft.Office.Interop.Outlook
Imports System.IO
Imports System.Data.SqlClient
imports Microsoft.Win32
Imports Microsoft.Office.Interop.Outlook
Partial Friend Class frmMainProfessional
#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' While bolFirstTimeUp is True, setting this box from code leaves the flag alone, so only
    ''' changes made after start-up mark the user settings as changed.
    ''' </summary>
    Private Sub chkAddNewOutlookToACT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAddNewOutlookToACT.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    ''' <summary>
    ''' This and the next handler use the same guard and feed the same user-settings flag as the
    ''' handler above.
    ''' </summary>
    Private Sub chkRemoveOutlookWhenDelInACT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRemoveOutlookWhenDelInACT.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub


    Private Sub chkRemoveACTWhenDelInOutlook_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRemoveACTWhenDelInOutlook.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    ''' <summary>
    ''' Shares the guard-then-flag pattern. The settings for field value, group membership and
    ''' independent activities below follow it too.
    ''' </summary>
    Private Sub chkContactSetFieldValueWhenAdded_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub txtContactFieldNameToSet_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub txtContactFieldValueToSet_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkSetGroupMembership_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub txtGroupMembershiptoBeset_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    ''' <summary>
    ''' The activity sync options from here on are tracked by bolUserSettingsChanged.
    ''' </summary>
    Private Sub chkActivitiesOutlookAddToACT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkActivitiesOutlookAddToACT.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkActivitiesRemoveInACTWhenDelInOutlook_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkActivitiesRemoveInACTWhenDelInOutlook.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkActivitiesOutlookRemoveWhenDelInACT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkActivitiesOutlookRemoveWhenDelInACT.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub ComboIndependeActivitiesAction_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub txtIndependentActivitiesContactMatch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    ''' <summary>
    ''' Unlike its neighbours, this handler raises bolDatabaseSettingsChanged, so a change to the
    ''' categories choice is tracked by the second dirty flag and not by the user-settings one.
    ''' </summary>
    Private Sub ComboWhatToPutInCategories_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboWhatToPutInCategories.SelectedIndexChanged

        If bolFirstTimeUp = False Then bolDatabaseSettingsChanged = True

    End Sub

    ''' <summary>
    ''' The journal options below all feed bolUserSettingsChanged behind the start-up guard.
    ''' </summary>
    Private Sub chkConvertDocsIntoJournal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkJournalAddDateToSubject_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkJournalAddOwner_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkJournalEmbedAttachments_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    ''' <summary>
    ''' Same guard and user-settings flag as the surrounding option handlers.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    ''' <summary>
    ''' Both default-area-code controls raise bolDatabaseSettingsChanged. The checkbox and its text
    ''' box are tracked together by that second flag.
    ''' </summary>
    Private Sub chkDefaultAreaCode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDefaultAreaCode.CheckedChanged

        If bolFirstTimeUp = False Then bolDatabaseSettingsChanged = True

    End Sub

    Private Sub txtDefaultAreaCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDefaultAreaCode.TextChanged

        If bolFirstTimeUp = False Then bolDatabaseSettingsChanged = True

    End Sub

    ''' <summary>
    ''' The company sync options use the user-settings flag. Later handlers with a _1 suffix repeat
    ''' the same body for the same options.
    ''' </summary>
    Private Sub chkSyncCompanies_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkSyncAddNewCompaniesToACT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkSyncCompaniesRemoveInOutlook_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkSyncCompaniesRemoveInACTWhenRemovedInOutlook_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    ''' <summary>
    ''' After start-up, a change also forces chkIgnoreUpdateDates on. If that box is already
    ''' checked, assigning True changes nothing and raises no CheckedChanged on it.
    ''' </summary>
    Private Sub chkSyncContacts_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSyncContacts.CheckedChanged

        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
            chkIgnoreUpdateDates.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Calendar sync follows the plain pattern and does not touch chkIgnoreUpdateDates, unlike
    ''' contact sync above.
    ''' </summary>
    Private Sub chkSyncronizeCalendar_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSyncronizeCalendar.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkSynchronizeTasks_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub SyncCalendarandTasks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub MenuItem67_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem67.Click

        ' Working_Directory is joined to the file name with no separator, so it must end with one.
        ' The log opens in the program associated with .txt files, or its path goes to the clipboard.
        If My.Computer.FileSystem.FileExists(Working_Directory & "pcrmlog.txt") = True Then
            Display_HTML_Page(Working_Directory & "pcrmlog.txt", True)
        Else
            ' Only the file's existence is checked, so an empty log still opens instead of showing
            ' this message.
            MsgBox("There is no log file (pcrmlog.txt). You must run the software in the background first.")
        End If




    End Sub

    ''' <summary>
    ''' Clears the background log.
    ''' </summary>
    Private Sub MenuItem68_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem68.Click

        ' Testing for the file first keeps DeleteFile from throwing when there is no log. With the
        ' default options of this overload, the file is deleted permanently rather than sent to
        ' the Recycle Bin.
        If My.Computer.FileSystem.FileExists(Working_Directory & "pcrmlog.txt") = True Then
            My.Computer.FileSystem.DeleteFile(Working_Directory & "pcrmlog.txt")
            MsgBox("Background Processing Log Cleared.")
        Else
            MsgBox("There is no log file (pcrmlog.txt) to clear. ")
        End If


    End Sub
    ''' <summary>
    ''' A new frmFieldMap is created on each click. ShowDialog blocks this form until the field-map
    ''' window is closed.
    ''' </summary>
    Private Sub ShowFieldMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowFieldMap.Click
        Dim oFrm As New frmFieldMap
        oFrm.ShowDialog()

    End Sub

    ''' <summary>
    ''' The leading-zero and area-code-exception settings go to bolDatabaseSettingsChanged, like the
    ''' default area code.
    ''' </summary>
    Private Sub chkRemoveLeadingZeroes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRemoveLeadingZeroes.CheckedChanged

        If bolFirstTimeUp = False Then bolDatabaseSettingsChanged = True

    End Sub


    Private Sub txtRemoveAreaCodeException_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRemoveAreaCodeException.TextChanged

        If bolFirstTimeUp = False Then bolDatabaseSettingsChanged = True

    End Sub

    ''' <summary>
    ''' The update-from-Outlook options for contacts and activities use the user-settings flag.
    ''' </summary>
    Private Sub ChkUpdateACTContactsFromOutlook_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkUpdateACTContactsFromOutlook.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub


    Private Sub chkUpdateACTActivitiesFromOutlook_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUpdateACTActivitiesFromOutlook.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    ''' <summary>
    ''' The only handler here that raises the database flag and also forces chkIgnoreUpdateDates on.
    ''' Contact sync and the notes-history filter force it too, but they raise the user flag
    ''' instead.
    ''' </summary>
    Private Sub txtSalesOpportunitiesHeader_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSalesOpportunitiesHeader.TextChanged

        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
            chkIgnoreUpdateDates.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' This is the handler attached to chkSynchronizeTasks through its Handles clause. The task
    ''' options that follow share its guard and flag.
    ''' </summary>
    Private Sub chkSynchronizeTasks_CheckedChanged_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSynchronizeTasks.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkSyncTasksAddNewOutlooktoACT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSyncTasksAddNewOutlooktoACT.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkSyncTasksUpdateFromOutlook_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSyncTasksUpdateFromOutlook.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkSyncTasksRemoveOutlookWhenRemInACT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSyncTasksRemoveOutlookWhenRemInACT.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkSyncTasksRemoveFromACTWhenRemInOutlook_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSyncTasksRemoveFromACTWhenRemInOutlook.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkSyncCompanies_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)


        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkSyncCompaniesRemoveInOutlook_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkSyncCompaniesRemoveInACTWhenRemovedInOutlook_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)


        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub


    ''' <summary>
    ''' The journal sync options below follow the same guarded user-settings pattern.
    ''' </summary>
    Private Sub chkSyncJournal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkSyncJournalRemoveOutlookWhenRemACT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkSyncJournalRemoveACTWhenRemovedInOutlook_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkSyncJournalAddFromOutlook_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub btnShowHelpPasswordFolders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' HelpProvider1.HelpNamespace supplies the help file. The string is a topic ID in that
        ' file, so each help button opens exactly one fixed topic.
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace, HelpNavigator.TopicId, "3000")
    End Sub

    Private Sub btnHelpContactsFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace, HelpNavigator.TopicId, "3001")
    End Sub

    Private Sub btnHelpActivities_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace, HelpNavigator.TopicId, "3003")
    End Sub

    Private Sub btnHelpNotesHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace, HelpNavigator.TopicId, "3004")
    End Sub

    Private Sub btnHelpFileas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace, HelpNavigator.TopicId, "3005")
    End Sub

    Private Sub btnHelpForms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace, HelpNavigator.TopicId, "3006")
    End Sub

    Private Sub btnHelpSynchronize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace, HelpNavigator.TopicId, "3007")
    End Sub

    Private Sub btnHelpUserNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace, HelpNavigator.TopicId, "3008")
    End Sub

    ''' <summary>
    ''' The field map, conversion options and contact body text buttons open the next three topic
    ''' IDs in the same help file.
    ''' </summary>
    Private Sub btnFieldMapHelp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace, HelpNavigator.TopicId, "3100")
    End Sub

    Private Sub btnConversionOptionshelp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace, HelpNavigator.TopicId, "3101")
    End Sub
    Private Sub btnContactBodyTextOptions(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace, HelpNavigator.TopicId, "3102")
    End Sub


    Private Sub chkAttachmentsCopyAllToDestination_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub
    ''' <summary>
    ''' Sets up SaveFileDialog1 for text files on each click. DefaultExt adds .txt when the user
    ''' types a name without an extension. FileName "*.txt" pre-fills the name box with a wildcard.
    ''' </summary>
    Private Sub MenuItem50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SaveFileDialog1.Filter = "Text File(*.txt)|*.txt"
        SaveFileDialog1.FileName = "*.txt"
        SaveFileDialog1.DefaultExt = "txt"
        Me.SaveFileDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' The calls destination, activity filter and notes filter settings that follow all feed
    ''' bolUserSettingsChanged.
    ''' </summary>
    Private Sub ComboCallsWhereToGo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkActivitiesFilterEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkActivitiesFilterEnabled.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub DActivitiesFilterDate_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DActivitiesFilterDate.ValueChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    ''' <summary>
    ''' Turning the notes-history date filter on or off also forces chkIgnoreUpdateDates on, the
    ''' same side effect as contact sync.
    ''' </summary>
    Private Sub chkNotesHistoryDateFilter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNotesHistoryDateFilter.CheckedChanged

        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
            chkIgnoreUpdateDates.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Moving the notes-history filter date has the same two effects as toggling the filter.
    ''' </summary>
    Private Sub dNotesHistoryDateFilter_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dNotesHistoryDateFilter.ValueChanged

        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
            chkIgnoreUpdateDates.Checked = True
        End If

    End Sub

    Private Sub dContactUpdaterDate_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dContactUpdaterDate.ValueChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    ''' <summary>
    ''' The contact updater options use the plain pattern. They do not force chkIgnoreUpdateDates,
    ''' unlike the notes-history filter.
    ''' </summary>
    Private Sub chkContactIntelligentUpdater_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkContactIntelligentUpdater.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub
    Private Sub chkActivitiesUpdaterEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub dActivitiesUpdateDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    ''' <summary>
    ''' Resets the contact updater date to d_ACT_BeginDate and sets the flag directly, with no
    ''' bolFirstTimeUp check. If the picker already shows that date, DateTimePicker raises no
    ''' ValueChanged, so this line is what still records the change.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        dContactUpdaterDate.Value = d_ACT_BeginDate

        bolUserSettingsChanged = True

    End Sub

    ''' <summary>
    ''' Four-hour interval. Now plus 4 hours goes to slot 35: at 09:30 it stores 13:30, and at 22:00
    ''' it stores 02:00 the next day.
    ''' </summary>
    Private Sub MenuItem71_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem71.Click
        Dim dDateTime As Date = DateAdd(DateInterval.Hour, 4, Now)

        Set_Registry_Data(35, dDateTime)

        Set_Registry_Data(30, 6)

        ' Index 6 matches the value just written to slot 30, so the menu check agrees with what
        ' was stored.
        Call Check_Background_Process(6)
    End Sub

    ''' <summary>
    ''' Disabling writes index 0 to slot 30 and leaves the date in slot 35 as it was.
    ''' </summary>
    Private Sub MenuItem76_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem76.Click

        Set_Registry_Data(30, 0)

        Call Check_Background_Process(0)
    End Sub

    ''' <summary>
    ''' Five-minute interval. At 14:58 the stored date is 15:03, paired with index 1.
    ''' </summary>
    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click


        Dim dDateTime As Date = DateAdd(DateInterval.Minute, 5, Now)

        Set_Registry_Data(35, dDateTime)

        Set_Registry_Data(30, 1)

        Call Check_Background_Process(1)
    End Sub

    ''' <summary>
    ''' Keeps the eight interval items acting like a radio group. Index 0 to 7 maps, in order, to
    ''' MenuItem76, 18, 51, 54, 69, 70, 71 and 72. Each case unchecks seven and checks one. An index
    ''' outside 0 to 7 matches no case and leaves the current checks unchanged. Each interval
    ''' handler here passes the same index it wrote to slot 30.
    ''' </summary>
    Private Sub Check_Background_Process(ByVal iMenuItem As Integer)

        Select Case iMenuItem

            Case 0  'Disabled

                MenuItem76.Checked = True
                MenuItem18.Checked = False
                MenuItem51.Checked = False
                MenuItem54.Checked = False
                MenuItem69.Checked = False
                MenuItem70.Checked = False
                MenuItem71.Checked = False
                MenuItem72.Checked = False

            Case 1  '5 min

                MenuItem76.Checked = False
                MenuItem18.Checked = True
                MenuItem51.Checked = False
                MenuItem54.Checked = False
                MenuItem69.Checked = False
                MenuItem70.Checked = False
                MenuItem71.Checked = False
                MenuItem72.Checked = False

            Case 2  '15 min

                MenuItem76.Checked = False
                MenuItem18.Checked = False
                MenuItem51.Checked = True
                MenuItem54.Checked = False
                MenuItem69.Checked = False
                MenuItem70.Checked = False
                MenuItem71.Checked = False
                MenuItem72.Checked = False

            Case 3  '30 min

                MenuItem76.Checked = False
                MenuItem18.Checked = False
                MenuItem51.Checked = False
                MenuItem54.Checked = True
                MenuItem69.Checked = False
                MenuItem70.Checked = False
                MenuItem71.Checked = False
                MenuItem72.Checked = False

            Case 4  '1 hour

                MenuItem76.Checked = False
                MenuItem18.Checked = False
                MenuItem51.Checked = False
                MenuItem54.Checked = False
                MenuItem69.Checked = True
                MenuItem70.Checked = False
                MenuItem71.Checked = False
                MenuItem72.Checked = False

            Case 5  '2 hour

                MenuItem76.Checked = False
                MenuItem18.Checked = False
                MenuItem51.Checked = False
                MenuItem54.Checked = False
                MenuItem69.Checked = False
                MenuItem70.Checked = True
                MenuItem71.Checked = False
                MenuItem72.Checked = False

            Case 6  '4 hour

                MenuItem76.Checked = False
                MenuItem18.Checked = False
                MenuItem51.Checked = False
                MenuItem54.Checked = False
                MenuItem69.Checked = False
                MenuItem70.Checked = False
                MenuItem71.Checked = True
                MenuItem72.Checked = False

            Case 7  '1 day

                MenuItem76.Checked = False
                MenuItem18.Checked = False
                MenuItem51.Checked = False
                MenuItem54.Checked = False
                MenuItem69.Checked = False
                MenuItem70.Checked = False
                MenuItem71.Checked = False
                MenuItem72.Checked = True

        End Select

        If iMenuItem > 0 Then
        End If

    End Sub

    ''' <summary>
    ''' Fifteen-minute interval with index 2. At 10:50 the stored date is 11:05.
    ''' </summary>
    Private Sub MenuItem51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem51.Click
        Dim dDateTime As Date = DateAdd(DateInterval.Minute, 15, Now)

        Set_Registry_Data(35, dDateTime)


        Set_Registry_Data(30, 2)

        Call Check_Background_Process(2)
    End Sub

    ''' <summary>
    ''' Thirty-minute interval with index 3. At 10:50 the stored date is 11:20.
    ''' </summary>
    Private Sub MenuItem54_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem54.Click
        Dim dDateTime As Date = DateAdd(DateInterval.Minute, 30, Now)

        Set_Registry_Data(35, dDateTime)

        Set_Registry_Data(30, 3)

        Call Check_Background_Process(3)
    End Sub

    ''' <summary>
    ''' One-hour interval with index 4. Each interval handler writes slot 35 before slot 30 and
    ''' updates the menu last.
    ''' </summary>
    Private Sub MenuItem69_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem69.Click
        Dim dDateTime As Date = DateAdd(DateInterval.Hour, 1, Now)

        Set_Registry_Data(35, dDateTime)

        Set_Registry_Data(30, 4)

        Call Check_Background_Process(4)
    End Sub

    ''' <summary>
    ''' Two-hour interval with index 5. At 23:15 the stored date rolls over to 01:15 the next day.
    ''' </summary>
    Private Sub MenuItem70_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem70.Click
        Dim dDateTime As Date = DateAdd(DateInterval.Hour, 2, Now)

        Set_Registry_Data(35, dDateTime)

        Set_Registry_Data(30, 5)

        Call Check_Background_Process(5)
    End Sub

    ''' <summary>
    ''' One-day interval with index 7. DateInterval.Day keeps the time of day, so 23:00 today
    ''' becomes 23:00 tomorrow.
    ''' </summary>
    Private Sub MenuItem72_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem72.Click
        Dim dDateTime As Date = DateAdd(DateInterval.Day, 1, Now)

        Set_Registry_Data(35, dDateTime)

        Set_Registry_Data(30, 7)

        Call Check_Background_Process(7)


    End Sub
    ' ------ pop begin
    Private Sub MenuItem74_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem74.Click

        ' The check is flipped and its new state is written to slot 31 in the same branch, so the
        ' menu and the stored Boolean change together.
        If MenuItem74.Checked = True Then
            MenuItem74.Checked = False
            Set_Registry_Data(31, False)
        Else
            MenuItem74.Checked = True
            Set_Registry_Data(31, True)
        End If

    End Sub

    ''' <summary>
    ''' Same toggle pattern as MenuItem74, stored in slot 32.
    ''' </summary>
    Private Sub MenuItem75_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem75.Click

        If MenuItem75.Checked = True Then
            MenuItem75.Checked = False
            Set_Registry_Data(32, False)
        Else
            MenuItem75.Checked = True
            Set_Registry_Data(32, True)
        End If

    End Sub

    Private Sub MenuItem78_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem78.Click
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace, HelpNavigator.TopicId, "2010")
    End Sub

    ''' <summary>
    ''' Val reads slot 36 as a number. Only a value reading as 1 takes the disable branch. An empty
    ''' value, 0 or any other number falls to the enable branch, which writes 1.
    ''' </summary>
    Private Sub MenuItem79_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem79.Click

        If Val(Get_Application_Registry_Data(36)) = 1 Then
            Set_Registry_Data(36, 0)
            'delete from registry, if there
            Call Reg_Delete_Registry(37)
            MenuItem79.Text = "Background Processor Disabled"
            MsgBox("Background processor has been Disabled.")
        Else
            Set_Registry_Data(36, 1)
            ' Slot 37 is set to an empty string when enabling and deleted when disabling. A value
            ' left there is therefore not carried across either switch.
            Set_Registry_Data(37, "")
            MenuItem79.Text = "Background Processor Enabled"
            MsgBox("Background processor has been Enabled. " & vbCrLf & "Make sure that you run the software interactively first before turning on the background processor")

            ' Installation_Directory is joined to the file name with no separator, so it must end
            ' with one. The executable's path goes through Display_HTML_Page, the same helper used
            ' to show the log.
            Display_HTML_Page(Installation_Directory & "123SyncBckgndMgr.exe", True)

        End If
    End Sub

    Private Sub chkConvertClearedActivities_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConvertClearedActivities.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    ''' <summary>
    ''' Opens a new OpenFileDialog to choose the contacts file. Cancelling leaves FileName empty,
    ''' and the code treats that as an offer to clear the box: Yes blanks txtContactsFilename, while
    ''' No keeps the old name and flag. A click sets bolUserSettingsChanged without the
    ''' bolFirstTimeUp check.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Dim myDialog As New OpenFileDialog
        Dim MsgResults As MsgBoxResult
        Dim iAns As DialogResult

        ' Any error after this point jumps to GetFilenameErrors. That handler shows
        ' Err.Description, then resumes at Finish and leaves the method.
        On Error GoTo GetFilenameErrors

        iAns = myDialog.ShowDialog()


        If myDialog.FileName.Length = 0 Then
            MsgResults = MsgBox("Do you want to clear the filename?", MsgBoxStyle.YesNo)
            If MsgResults = MsgBoxResult.Yes Then
                txtContactsFilename.Text = ""
                bolUserSettingsChanged = True
            End If

            Exit Sub
        End If


        ' Assigning Text raises txtContactsFilename.TextChanged, whose handler has no body, so the
        ' dirty flag has to be set here.
        Me.txtContactsFilename.Text = myDialog.FileName

        bolUserSettingsChanged = True

Finish:

        Exit Sub
GetFilenameErrors:
        MsgBox("Failed to get filename. Error: " & Err.Description)
        Resume Finish

    End Sub

    ''' <summary>
    ''' Has no body, so typing into this box does not by itself set either dirty flag.
    ''' </summary>
    Private Sub txtContactsFilename_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtContactsFilename.TextChanged

    End Sub

    ''' <summary>
    ''' The file-based removal options use the same guard and the user-settings flag.
    ''' </summary>
    Private Sub chkFileRemoveInOutlook_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFileRemoveInOutlook.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub ComboFileRenameOrDelete_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboFileRenameOrDelete.SelectedIndexChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub Label51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label51.Click

    End Sub

    ''' <summary>
    ''' The group, file-name and lookup removal options from here to the end all feed
    ''' bolUserSettingsChanged, and only after start-up.
    ''' </summary>
    Private Sub chkGroupRemoveInOutlook_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGroupRemoveInOutlook.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkGroupRemoveOutlookActivities_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGroupRemoveOutlookActivities.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkGroupOnlyRemoveA2O_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGroupOnlyRemoveA2O.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkFilenameRemoveActivities_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFilenameRemoveActivities.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkFilenameOnlyRemoveA2O_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFilenameOnlyRemoveA2O.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub ComboLookupComparison_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    ''' <summary>
    ''' The lookup matching and removal checkboxes, and the lookup value text that follows, share
    ''' one flag. The application cannot tell which lookup option changed.
    ''' </summary>
    Private Sub chkLookupMatchToOutlook_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLookupMatchToOutlook.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkLookupRemoveActivities_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLookupRemoveActivities.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub chkLookupRemoveOnlyA2O_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLookupRemoveOnlyA2O.CheckedChanged

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

    Private Sub txtLookupValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then bolUserSettingsChanged = True

    End Sub

End Class
