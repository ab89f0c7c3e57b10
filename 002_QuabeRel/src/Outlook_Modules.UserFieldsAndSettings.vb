' Reads named user properties from Outlook items and loads one user's conversion and sync settings
' from an ADO recordset row into the shared User_Database_Settings array. Get_Outlook_User_Field
' looks up a property by name through late binding and returns its value, or an empty string when
' anything is absent or fails. Copy_User_Record_To_User_Record_Array fills the array slot at the
' given index column by column. Along the way it writes a default conversion date into the row
' when that date is null, and it increments and saves five sync counters. It also copies the admin
' login from the main interface form's text boxes.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices.Marshal

Partial Module Outlook_Modules

    '--------------------------------------------------------------------
    '   FUNCTION TO GET OUTLOOK USER FIELD
    '--------------------------------------------------------------------
    Function Get_Outlook_User_Field(ByVal strUserFieldName As String, ByRef myContact As Object) As Object
        ' Any late-bound failure jumps to the handler, which returns an empty string instead of
        ' raising to the caller. Such failures include an item without UserProperties, or a Find
        ' call that throws.
        On Error GoTo err_GetUserField
        Dim cpField As Object
        Dim Contact_Fields

        ' Setting the result first means both early Exit Function paths below return "" rather
        ' than Nothing.
        Get_Outlook_User_Field = ""
        ' Late binding under Option Strict Off lets any Outlook item that exposes UserProperties
        ' be passed, not only contacts. Contact_Fields is untyped, so it is an Object.
        Contact_Fields = myContact.UserProperties
        ' If the item has no property collection, the function returns "".
        If Contact_Fields Is Nothing Then
            Exit Function
        End If

        ' Find gives Nothing when no user property of that name exists on the item. In that case
        ' the function returns the pre-set "".
        cpField = Contact_Fields.Find(strUserFieldName)
        If cpField Is Nothing Then
            Exit Function
        End If

        ' The raw Value is returned unconverted, so its runtime type follows the property (text,
        ' number, date, flag). That is why the function returns Object.
        Get_Outlook_User_Field = cpField.Value

        Exit_Function:
        ' A property that exists but holds Nothing is normalized to "", so callers can test a
        ' single empty value for every missing case.
        If Get_Outlook_User_Field Is Nothing Then
            Get_Outlook_User_Field = ""
        End If
        Exit Function

        err_GetUserField:
        ' Resume clears the error state and rejoins the normalization path above. An error
        ' therefore also yields "".
        Get_Outlook_User_Field = ""
        Resume Exit_Function

    End Function

    '---------------------------------------------------------------------------------
    '   COPY USER RECORD FIELDS TO A USER RECORD ARRAY (instead of reading from database)
    '       -   this is great because it allows for changes to be made to settings
    '           which are immediately reflected in the conversion process (if using the
    '           user list in the process).  When used from the equipment sync form, it
    '           aids in processing the triggers specific to that user/equipment pair
    '           as of the last sync.
    '---------------------------------------------------------------------------------
    Public Sub Copy_User_Record_To_User_Record_Array(ByVal iUserIndex As Integer, ByRef rstUserRecord As ADODB.Recordset)

        ' All reads come from the recordset's current row, so the caller must position it on the
        ' user's record beforehand. The row must also be updatable, because Update is called
        ' twice. No error handler is present, so a failing column read or update raises to the
        ' caller.
        With rstUserRecord
            ' Text columns that may hold null go through Check_For_Null. Most flag and number
            ' columns are assigned straight from .Value further down.
            User_Database_Settings(iUserIndex).strContactFolderEntryID = Check_For_Null(.Fields("Contact_Folder_EntryID"))
            User_Database_Settings(iUserIndex).strContactFolderStoreID = Check_For_Null(.Fields("Contact_Folder_StoreID"))
            User_Database_Settings(iUserIndex).User_Contacts_Database = Check_For_Null(.Fields("User_Contacts_Database"))
            '--- in the past, the user table was consulted to get the values for the following
            '   two settings.  Since there is no need for the user table, the default values are
            '   used instead
            User_Database_Settings(iUserIndex).bolIncludePrivateContacts = True
            ' These two settings are fixed for every user and ignore the row entirely. Private
            ' contacts are always included, and manager-field matching is always off.
            User_Database_Settings(iUserIndex).bolMatchManagerField = False
            '-- end of custom code.
            '----- this "if statement" is dream custom code - I know, but it seemed
            '       like a nice feature to add.  If there is no value in the conversion
            '       date, it gets put the date of the customer parameter!
            If IsDBNull(.Fields("Conversion_Date").Value) Then
                ' The default is written back into the row and saved. The next load will then find
                ' a stored date instead of null, and the database is changed as a side effect of
                ' reading settings.
                .Fields("Conversion_Date").Value = d_ACT_BeginDate
                .Update()
            End If
            ' This read comes after the possible write-back, so it sees either the stored date or
            ' the d_ACT_BeginDate just saved.
            User_Database_Settings(iUserIndex).dContacts_Updater_Date = .Fields("Conversion_Date").Value
            User_Database_Settings(iUserIndex).bolContactsUpdaterEnabled = .Fields("Contact_Updater_Enabled").Value
            User_Database_Settings(iUserIndex).strMeetingsCallsFolderEntryID = Check_For_Null(.Fields("Calendar_Folder_EntryID"))
            User_Database_Settings(iUserIndex).strMeetingsCallsFolderStoreID = Check_For_Null(.Fields("Calendar_Folder_StoreID"))
            User_Database_Settings(iUserIndex).strActivitiesDatabaseName = Check_For_Null(.Fields("User_Activities_Database"))
            User_Database_Settings(iUserIndex).strTasksFolderEntryID = Check_For_Null(.Fields("Todo_Folder_EntryID"))
            User_Database_Settings(iUserIndex).strTasksFolderStoreID = Check_For_Null(.Fields("Todo_Folder_StoreID"))
            User_Database_Settings(iUserIndex).strTasksDatabaseName = Check_For_Null(.Fields("User_Tasks_Database"))
            '-------------- these were added new in v3.11 of the software!
            User_Database_Settings(iUserIndex).iCallsWhereToGo = Check_For_DBNull_Number(.Fields("Calls_Where_To_Go"))
            '-------------- end of new for v3.11
            User_Database_Settings(iUserIndex).iHistorySelectionFilter = Check_For_DBNull_Number(.Fields("Journal_Conversion_Selection"))
            User_Database_Settings(iUserIndex).bolNotesHistoryFilter = .Fields("NotesDateFilter").Value
            ' Only a value that IsDate accepts is used. A null or unparsable column falls back to
            ' the default below.
            If IsDate(.Fields("NotesDateFilterDate").Value) Then
                User_Database_Settings(iUserIndex).dNotesHistoryFilterDate = .Fields("NotesDateFilterDate").Value
            Else
                ' The default keeps the time of day from Now. For example, a run at 14:00 gives a
                ' filter date exactly 30 days earlier at 14:00.
                User_Database_Settings(iUserIndex).dNotesHistoryFilterDate = DateAdd(Microsoft.VisualBasic.DateInterval.Day, -30, Now())   'default is set to 30 days before today
            End If

            ' The attachment folder paths and attachment flags are read directly from .Value,
            ' without a null wrapper.
            User_Database_Settings(iUserIndex).strAttachmentsSourceFolder = .Fields("Attachments_Source_Folder").Value
            User_Database_Settings(iUserIndex).strAttachmentsDestinationFolder = .Fields("Attachments_Destination_Folder").Value
            User_Database_Settings(iUserIndex).bolAttachmentsCopyAllToDestination = .Fields("Attachments_Copy_ALL_To_Destination").Value
            User_Database_Settings(iUserIndex).bolConvertNotesHistoryToBodyTextEnabled = .Fields("bolNotesHistoryToBodyText").Value
            User_Database_Settings(iUserIndex).bolBodyTextAddOwnerToSubjectLine = .Fields("bolNotesHistoryAddOwnerName").Value
            '-------------- 5/7/02 - Maximum storage area for the body.text field in
            '       outlook is now 2 GB (instead of 32 KB!).  However, the data column
            '       is limited to a XbaseDBF limit of like 32 KB.  so the conversion
            '       field is set up in "KB", meaning the limitation is now 1 megabyte
            User_Database_Settings(iUserIndex).iBodyTextMaxHistoryItems = .Fields("iMaxSizeOfBodyText").Value * 1024
            '-------------- 5/7/02 - end of custom code
            User_Database_Settings(iUserIndex).bolBodyTextEmbeddAttachmentLinks = .Fields("bolNotesHistoryEmbedAttachments").Value
            ' These per-type conversion switches decide which kinds of activity are copied. They
            ' are read as-is from the row.
            User_Database_Settings(iUserIndex).bolConvertAlarms = .Fields("Convert_Alarms").Value
            User_Database_Settings(iUserIndex).bolConvertClearedActivities = .Fields("Convert_Cleared_Activities").Value
            User_Database_Settings(iUserIndex).bolConvertCalls = .Fields("Convert_Calls").Value
            User_Database_Settings(iUserIndex).bolConvertMeetings = .Fields("Convert_Meetings").Value
            User_Database_Settings(iUserIndex).bolConvertTodos = .Fields("Convert_Todos").Value
            User_Database_Settings(iUserIndex).bolExcludeMyRecordModifications = .Fields("Exclude_MyRecord_Activity_Modifications").Value

            ' These flags control what extra information is added to converted items' subject
            ' lines and bodies.
            User_Database_Settings(iUserIndex).bolAddNameToEvent = .Fields("Add_Name_To_Subject_Line").Value
            User_Database_Settings(iUserIndex).bolAddPhoneNumberToActivity = .Fields("Add_Phone_Number_To_Activity").Value
            User_Database_Settings(iUserIndex).bolAddDateToSubjectLine = .Fields("Add_Date_To_Subject_Line").Value
            User_Database_Settings(iUserIndex).bolAddCompanyName = .Fields("Add_Company_Name_To_Subject_Line").Value
            User_Database_Settings(iUserIndex).bolAddOwner = .Fields("Add_Owner").Value

            ' Each Tag flag is paired with a text column that is wrapped by Check_For_Null, so the
            ' tag text is read even when its flag is off.
            User_Database_Settings(iUserIndex).bolIncludePrivateActivities = .Fields("Include_Private_Activities").Value
            User_Database_Settings(iUserIndex).bolAbreviateTags = .Fields("Abbreviate_Tags").Value
            User_Database_Settings(iUserIndex).bolTagCalls = .Fields("Tag_Calls").Value
            User_Database_Settings(iUserIndex).strTagCallsText = Check_For_Null(.Fields("Tag_Calls_Text"))
            User_Database_Settings(iUserIndex).bolTagMeetings = .Fields("Tag_Meetings").Value
            User_Database_Settings(iUserIndex).strTagMeetingsText = Check_For_Null(.Fields("Tag_Meetings_Text"))
            User_Database_Settings(iUserIndex).bolTagTodos = .Fields("Tag_Todos").Value
            User_Database_Settings(iUserIndex).strTagTodosText = Check_For_Null(.Fields("Tag_Todos_Text"))
            User_Database_Settings(iUserIndex).bolModifyCalendar = .Fields("Modify_Calendar_Subject").Value
            User_Database_Settings(iUserIndex).bolModifyTasks = .Fields("Modify_Tasks_Subject").Value
            User_Database_Settings(iUserIndex).bolActivityDateFilterEnabled = .Fields("ActivitiesDateFilterEnabled").Value
            ' If the stored filter date is not a valid date, the filter is forced off and the date
            ' is set to Now. This overrides the enabled flag read just above, so that read must
            ' come first.
            If IsDate(.Fields("ActivitiesDateFilter").Value) Then
                User_Database_Settings(iUserIndex).dActivityDateFilter = .Fields("ActivitiesDateFilter").Value
            Else
                User_Database_Settings(iUserIndex).bolActivityDateFilterEnabled = False
                User_Database_Settings(iUserIndex).dActivityDateFilter = Now()
            End If
            User_Database_Settings(iUserIndex).bolActivityUpdaterEnabled = .Fields("ActivitiesUpdaterEnabled").Value
            ' A missing or invalid updater date falls back to d_ACT_BeginDate, the same default as
            ' the conversion date. Unlike the conversion date, it is not written back to the row.
            If IsDate(.Fields("ActivitiesUpdaterDate").Value) Then
                User_Database_Settings(iUserIndex).dActivityUpdaterDate = .Fields("ActivitiesUpdaterDate").Value
            Else
                User_Database_Settings(iUserIndex).dActivityUpdaterDate = d_ACT_BeginDate
            End If
            User_Database_Settings(iUserIndex).iUserFileAsCustomSetting = .Fields("FileAsUserOption").Value
            User_Database_Settings(iUserIndex).strUserFileasBuildString = Check_For_Null(.Fields("FileAsBuildOption"))
            User_Database_Settings(iUserIndex).strACTUniqueID = .Fields("ACT_Item_ID").Value
            User_Database_Settings(iUserIndex).strACTUsername = .Fields("UserName").Value
            ' The login and password come from the main form rather than the row. Every slot
            ' loaded by this sub therefore gets the same admin credentials, and that form's text
            ' boxes must already be filled.
            User_Database_Settings(iUserIndex).strACTUsernameLogin = frmMainInterface.txtAdminUsername.Text
            User_Database_Settings(iUserIndex).strACTUserPassword = frmMainInterface.txtAdminPassword.Text

            User_Database_Settings(iUserIndex).iFilteringType = .Fields("Conversion_Type").Value
            ' The processed flag is reset on every copy. Reloading a slot clears any processed
            ' state left from an earlier pass.
            User_Database_Settings(iUserIndex).bolThisUserHasBeenProcessed = False
            '-------------------------------------------------------------------------------
            '   Get the new sync settings - all are Optional.
            '-------------------------------------------------------------------------------
            User_Database_Settings(iUserIndex).bolConvertOpportunities = .Fields("Opportunities_To_Tasks_Enabled").Value
            ' The sync direction and per-area add/remove/update switches follow, each read
            ' directly from its column.
            User_Database_Settings(iUserIndex).iSyncDominantDatabase = .Fields("SyncDominantDatabase").Value
            User_Database_Settings(iUserIndex).bolSyncContacts = .Fields("SyncContacts").Value
            User_Database_Settings(iUserIndex).bolSyncContactsAddNewOutlookToACT = .Fields("SyncAddNewOutlookContactsToAct").Value
            User_Database_Settings(iUserIndex).bolSyncContactsRemoveACTWhenRemovedInOutlook = .Fields("SyncRemoveActContactWhenRemovedInOutlook").Value
            User_Database_Settings(iUserIndex).bolSyncContactsRemoveOutlookWhenRemovedInACT = .Fields("SyncRemoveOutlookContactWhenRemovedInACT").Value
            User_Database_Settings(iUserIndex).bolSyncContactsUpdateACTFromOutlook = .Fields("SynUpdateACTContactsFromOutlook").Value
            User_Database_Settings(iUserIndex).bolSyncCompanies = .Fields("SyncCompanies").Value
            User_Database_Settings(iUserIndex).bolSyncCompaniesAddNewOutlookToACT = .Fields("SyncCompaniesAddNewOutlookCompanies").Value
            User_Database_Settings(iUserIndex).bolSyncCompaniesRemoveACTWhenRemovedInOutlook = .Fields("SyncCompaniesRemoveFromACT").Value
            User_Database_Settings(iUserIndex).bolSyncCompaniesRemoveOutlookWhenRemovedInACT = .Fields("SyncCompaniesRemoveFromOutlook").Value
            User_Database_Settings(iUserIndex).bolSyncCalendar = .Fields("SyncCalendar").Value
            User_Database_Settings(iUserIndex).bolSyncCalendarRemoveACTWhenRemovedInOutlook = .Fields("SyncRemoveACTActivitiesWhenDelInOutlook").Value
            User_Database_Settings(iUserIndex).bolSyncCalendarRemoveOutlookWhenRemovedInACT = .Fields("SyncRemoveOutlookActivitiesWhenDeletedInACT").Value
            User_Database_Settings(iUserIndex).bolSyncCalendarAddNewOutlookToACT = .Fields("SyncAddNewOutlookActivitiesToACT").Value
            User_Database_Settings(iUserIndex).bolSyncCalendarUpdateACTFromOutlook = .Fields("SynUpdateACTActivitiesFromOutlook").Value
            User_Database_Settings(iUserIndex).bolSyncTasks = .Fields("SyncTasks").Value
            User_Database_Settings(iUserIndex).bolSyncTasksRemoveACTWhenRemovedInOutlook = .Fields("SyncTasksRemoveInACTWhenRemInOutlook").Value
            User_Database_Settings(iUserIndex).bolSyncTasksRemoveOutlookWhenRemovedInACT = .Fields("SyncTasksRemoveInOutlookWhenRemInACT").Value
            User_Database_Settings(iUserIndex).bolSyncTasksAddNewOutlookToACT = .Fields("SyncTasksAddFromOutlook").Value
            User_Database_Settings(iUserIndex).bolSyncTasksUpdateACTFromOutlook = .Fields("SyncTasksUpdateACTFromOutlook").Value
            User_Database_Settings(iUserIndex).bolSyncJournal = .Fields("SyncJournal").Value
            User_Database_Settings(iUserIndex).bolSyncJournalAddToACTFromOutlook = .Fields("SyncJournalAddFromOutlook").Value
            User_Database_Settings(iUserIndex).bolSyncJournalRemoveACTWhenRemovedInOutlook = .Fields("SyncJournalRemoveInACTWhenRemInOutlook").Value
            User_Database_Settings(iUserIndex).bolSyncJournalRemoveOutlookWhenRemovedInACT = .Fields("SyncJournalRemoveInOutlookWhenRemInACT").Value
            User_Database_Settings(iUserIndex).bolSyncJournalUpdateFromOutlook = .Fields("SyncJournalUpdateInACT").Value

            '-------------------------------------------------------------------------------
            '-------- Update the sync counters in the record and in the User_Array variable.
            '-------------------------------------------------------------------------------
            .Fields("ContactsSyncCounter").Value += 1
            ' All five counters are incremented in the row and then saved together by the single
            ' Update below.
            .Fields("CalendarSyncCounter").Value += 1
            .Fields("TasksSyncCounter").Value += 1
            .Fields("CompaniesSyncCounter").Value += 1
            .Fields("SyncJournalSyncCounter").Value += 1
            ' This persists the incremented counters before they are copied. For example, a stored
            ' ContactsSyncCounter of 7 is saved as 8.
            .Update()
            ' The counters are copied after the Update, so the slot holds the incremented values.
            ' In the example above it receives 8 rather than 7.
            User_Database_Settings(iUserIndex).iContactSyncCounter = .Fields("ContactsSyncCounter").Value
            User_Database_Settings(iUserIndex).iTasksSyncCounter = .Fields("TasksSyncCounter").Value
            User_Database_Settings(iUserIndex).iCalendarSyncCounter = .Fields("CalendarSyncCounter").Value
            User_Database_Settings(iUserIndex).iCompanySyncCounter = .Fields("CompaniesSyncCounter").Value
            User_Database_Settings(iUserIndex).iJournalSyncCounter = .Fields("SyncJournalSyncCounter").Value
            '---------------------------------------------------------------------------------------------------------
            Select Case User_Database_Settings(iUserIndex).iFilteringType
                Case ContactFilterType.ConvertAllContacts
                    '-- no need, everything was defaulted above
                Case ContactFilterType.ConvertGroupsOnly
                    ' In group mode, the group id, subgroup inclusion and Outlook matching/removal
                    ' options are read.
                    User_Database_Settings(iUserIndex).strGroupID = .Fields("Conversion_Group_ID").Value
                    User_Database_Settings(iUserIndex).bolIncludeSubgroups = .Fields("Conversion_Group_Subgroups").Value
                    User_Database_Settings(iUserIndex).bolGroupMatchToOutlook = .Fields("Conversion_Group_Keep_Outlook_Same").Value
                    User_Database_Settings(iUserIndex).bolGroupRemoveCorrespondingOutlookActivities = .Fields("Conversion_Group_Remove_Activities_If_Needed").Value
                    User_Database_Settings(iUserIndex).bolGroupRemoveOnlyA2OCreatedItems = .Fields("Conversion_Group_Only_Remove_A2O_Items").Value
                Case ContactFilterType.ConvertFromFile
                    ' In file mode, the input file name, matching/removal options and
                    ' post-processing choice are read.
                    User_Database_Settings(iUserIndex).strFilenameAsContactInput = .Fields("Convert_Filename_File").Value
                    User_Database_Settings(iUserIndex).bolFilenameMatchToOutlook = .Fields("Convert_Filename_Outlook_Match").Value
                    User_Database_Settings(iUserIndex).bolFilenameRemoveCorrespondingOutlookActivities = .Fields("Convert_Filename_Remove_Activities_If_Needed").Value
                    User_Database_Settings(iUserIndex).bolFilenameRemoveOnlyA2OCreatedItems = .Fields("Convert_Filename_Only_Remove_A2O_Items").Value
                    User_Database_Settings(iUserIndex).iFilenamePostProcessing = .Fields("Convert_Filename_Postprocessing").Value
                Case ContactFilterType.ConvertFromLookup
                    ' In lookup mode, the field name, id, type, comparer and comparison value are
                    ' read, together with the Outlook removal options.
                    User_Database_Settings(iUserIndex).strLookupFieldName = .Fields("Convert_Lookup_ACT_Field_Name").Value
                    User_Database_Settings(iUserIndex).strLookupACTFieldID = .Fields("Convert_Lookup_ACT_Field_ID").Value
                    User_Database_Settings(iUserIndex).strLookupACTFieldType = .Fields("Convert_Lookup_ACT_Field_Type").Value
                    User_Database_Settings(iUserIndex).iLookupComparer = .Fields("Convert_Lookup_Comparer").Value
                    User_Database_Settings(iUserIndex).strLookupFieldValue = .Fields("Convert_Lookup_Field_Value").Value
                    User_Database_Settings(iUserIndex).bolLookupMatchToOutlook = .Fields("Convert_Lookup_Remove_Contacts_In_Outlook").Value
                    User_Database_Settings(iUserIndex).bolLookupRemoveCorrespondingActivities = .Fields("Convert_Lookup_Remove_Activities_In_Outlook").Value
                    User_Database_Settings(iUserIndex).bolLookupRemoveOnlyA2OCreatedItems = .Fields("Convert_Lookup_Remove_Only_A2O").Value
            End Select
        End With
    End Sub


End Module
