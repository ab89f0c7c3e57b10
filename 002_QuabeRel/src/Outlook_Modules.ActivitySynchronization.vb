Option Strict Off
Option Explicit On

Partial Module Outlook_Modules

#Region "Calendar and Tasks"

    ''' <summary>
    ''' The calendar pass (meetings and calls to Outlook appointments) and the tasks pass (to-dos to
    ''' Outlook tasks), each when its synchronization and Convert options are on, for the
    ''' activities of the contacts in scope.
    ''' </summary>
    Private Sub Synchronize_Activities(ByVal iUserIndex As Integer)

        ' Both passes share one index setup: the user's settings decide which passes run, and a
        ' pass whose index database or Outlook folder fails to open is skipped while the other may
        ' still run.
        With User_Database_Settings(iUserIndex)
            ' Leaves when neither pass has work: for example, calendar synchronization on but
            ' neither meetings nor calls converted, and tasks off, gives False Or False, so
            ' nothing is opened.
            If Not ((.bolSyncCalendar And (.bolConvertMeetings Or .bolConvertCalls)) Or (.bolSyncTasks And .bolConvertTodos)) Then Exit Sub
            ' Contacts_In_Scope is filled by the contacts pass only when it ran; otherwise
            ' Select_In_Scope builds it here, because Activity_In_Scope and
            ' Synchronize_ACT_Activity look activities' contacts up in it.
            If Not .bolSyncContacts Or .iFilteringType = ContactFilterType.DonotConvert Then Select_In_Scope(iUserIndex)
            ' The activity folders can be opened only after the contacts folder.
            If Not bolUseMapiTables Then Mount_Outlook_Contact_Folder(iUserIndex)
            ' The begin time is taken after the contact set is built, so it covers only the
            ' activity passes.
            .Statistics.dActivitiesConversionBegin = Now
            ' VB evaluates And and AndAlso left to right at one level, so the database is opened
            ' only when the options hold, and the folder is mounted only when the database opened.
            If .bolSyncCalendar And (.bolConvertMeetings Or .bolConvertCalls) AndAlso Open_Activity_Synchronization_Database(.strActivitiesDatabaseName) AndAlso Mount_Outlook_Calendar_Folder(iUserIndex) Then
                Synchronize_Activity_Kind(iUserIndex, False)
            End If
            ' A Stop during the calendar pass skips the whole tasks pass.
            If Not bolCancelConversion And .bolSyncTasks And .bolConvertTodos AndAlso Open_Tasks_Synchronization_Database(.strTasksDatabaseName) AndAlso Mount_Outlook_Task_Folder(iUserIndex) Then
                Synchronize_Activity_Kind(iUserIndex, True)
            End If
            ' Set even after a Stop, so the statistics always carry an end time.
            .Statistics.dActivitiesConversionEnd = Now
        End With

    End Sub

    ' One kind of activity, calendar or tasks: ACT! to Outlook, new Outlook items to ACT!, then
    ' the items to delete.
    Private Sub Synchronize_Activity_Kind(ByVal iUserIndex As Integer, ByVal bolTasks As Boolean)

        ' This one list is both walked here and handed to Find_Activities_To_Be_Deleted, where an
        ' index row whose ID is absent from it counts as deleted in ACT!.
        Dim Activities As List(Of Act.Framework.Activities.Activity) = ACTFM.Activities.GetActivities(Nothing)

        For Each ACTActivity As Act.Framework.Activities.Activity In Activities
            ' Lets the Stop button's click be handled between items so bolCancelConversion can
            ' change mid-loop.
            System.Windows.Forms.Application.DoEvents()
            ' Returning here also skips the Outlook-to-ACT! adds and the deletion search for this
            ' kind.
            If bolCancelConversion Then Exit Sub
            If Activity_In_Scope(ACTActivity, iUserIndex, bolTasks) Then
                PCRM_Status_Handling_Module(ACTActivity.ActivityType & ": " & ACTActivity.Regarding, False, 1)
                Synchronize_ACT_Activity(ACTActivity, iUserIndex, bolTasks)
            End If
        Next
        With User_Database_Settings(iUserIndex)
            ' The add option is chosen per kind: tasks or calendar.
            If If(bolTasks, .bolSyncTasksAddNewOutlookToACT, .bolSyncCalendarAddNewOutlookToACT) Then Add_New_Outlook_Activities_To_ACT(iUserIndex, bolTasks)
        End With
        ' Last on purpose: rows not reached in this pass are told apart by their SyncCounter, so
        ' the loop and the adds must come first.
        Find_Activities_To_Be_Deleted(iUserIndex, bolTasks, Activities)

    End Sub

    ' An activity the pass takes: its kind converted, its contact in scope, private only when
    ' included, cleared only when chosen, from the date filter on, and not on the user's own
    ' record when those are excluded.
    Private Function Activity_In_Scope(ByVal ACTActivity As Act.Framework.Activities.Activity, ByVal iUserIndex As Integer, ByVal bolTasks As Boolean) As Boolean
        With User_Database_Settings(iUserIndex)
            Select Case ACTActivity.ActivityType
                Case "ToDo"
                    If Not bolTasks Then Return False
                Case "Meeting"
                    If bolTasks Or Not .bolConvertMeetings Then Return False
                Case Else
                    If bolTasks Or Not .bolConvertCalls Then Return False
            End Select
            ' Activities follow the contact filter: a contact outside Contacts_In_Scope drops all
            ' its activities.
            If Not Contacts_In_Scope.ContainsKey(ACTActivity.ContactID) Then Return False
            If ACTActivity.IsPrivate And Not .bolIncludePrivateActivities Then Return False
            If ACTActivity.IsCleared And Not .bolConvertClearedActivities Then Return False
            ' AndAlso keeps the date compare off when the filter is disabled.
            If .bolActivityDateFilterEnabled AndAlso ACTActivity.StartTime < .dActivityDateFilter Then Return False
            ' The contact ID is compared as text, ignoring case, with the user's own stored ID.
            If .bolExcludeMyRecordModifications AndAlso String.Equals(ACTActivity.ContactID.ToString, .strACTUniqueID, StringComparison.OrdinalIgnoreCase) Then Return False
        End With
        Return True
    End Function

    ' One ACT! activity, as Synchronize_ACT_Contact does for a contact.
    Private Sub Synchronize_ACT_Activity(ByVal ACTActivity As Act.Framework.Activities.Activity, ByVal iUserIndex As Integer, ByVal bolTasks As Boolean)

        Dim strID As String = ACTActivity.ActivityId.ToString
        ' The indexer needs the contact to be present, which Activity_In_Scope has checked before
        ' this is called.
        Dim ACTContact As Act.Framework.Contacts.Contact = Contacts_In_Scope(ACTActivity.ContactID)
        Dim OutlookRecord As Outlook_ID_Record
        Dim OutlookItem As Object = Nothing
        Dim bolACTChanged, bolOutlookChanged As Boolean

        ' Any failure below logs and abandons this one activity; the caller's loop goes on with
        ' the next.
        On Error GoTo Error_Handler
        With User_Database_Settings(iUserIndex)
            If bolTasks Then
                ' Task rows are looked up by activity and contact IDs, calendar rows by the
                ' activity itself.
                OutlookRecord = Get_Tasks_Record(strID, ACTContact.ID.ToString, .iTasksSyncCounter)
            Else
                OutlookRecord = Get_Activities_Record(ACTActivity, .iCalendarSyncCounter)
            End If
            ' An empty EntryID means the activity has never been paired with an Outlook item.
            If OutlookRecord.EntryID <> "" Then
                ' A missing or unreadable item raises here; the error is swallowed so OutlookItem
                ' stays Nothing and the normal handler is restored.
                On Error Resume Next
                OutlookItem = gOutlookNamespace.GetItemFromID(OutlookRecord.EntryID)
                Err.Clear()
                On Error GoTo Error_Handler
                ' With the option on, a vanished Outlook item queues the ACT! activity for
                ' deletion and leaves its index row untouched; with it off, the code below creates
                ' the item again.
                If OutlookItem Is Nothing And If(bolTasks, .bolSyncTasksRemoveACTWhenRemovedInOutlook, .bolSyncCalendarRemoveACTWhenRemovedInOutlook) Then
                    Add_Record_To_Be_Deleted(strID, ACT_Delete_Action(ACTActivity.ActivityType), ACTContact.FullName, ACTActivity.Regarding, OutlookRecord.EntryID)
                    Exit Sub
                End If
            End If
            If OutlookItem Is Nothing Then
                ' Items.Add with no type creates the folder's default item: an appointment or a
                ' task.
                OutlookItem = If(bolTasks, oTasks, oAppointments).Items.Add()
                Write_ACT_Activity_To_Outlook(ACTActivity, ACTContact, OutlookItem, iUserIndex, bolTasks)
                OutlookItem.Save()
                If bolTasks Then .Statistics.iOutlookTasksAdded += 1 Else .Statistics.iOutlookCalendarAdded += 1
            Else
                ' Ignoring update dates forces the ACT! side to win. Changed_Since needs at least
                ' 1 ms: stored 10:00:00.000 and modified 10:00:00.0005 is not a change. A change
                ' at or before the updater date is ignored.
                bolACTChanged = Current_Database_Settings.bolIgnoreUpdateDates OrElse (Changed_Since(ACTActivity.LastModified, OutlookRecord.ACT_Update_Date) _
                                AndAlso Not (.bolActivityUpdaterEnabled AndAlso ACTActivity.LastModified <= .dActivityUpdaterDate))
                ' Reads as (option And Not ignore) AndAlso Changed_Since, so the Outlook time is
                ' read only when the option is on and update dates count.
                bolOutlookChanged = If(bolTasks, .bolSyncTasksUpdateACTFromOutlook, .bolSyncCalendarUpdateACTFromOutlook) And Not Current_Database_Settings.bolIgnoreUpdateDates _
                                    AndAlso Changed_Since(OutlookItem.LastModificationTime, OutlookRecord.Outlook_Update_Date)
                If bolACTChanged And bolOutlookChanged Then
                    ' Dominant value 1 lets Outlook win a conflict; any other value lets ACT! win.
                    If .iSyncDominantDatabase = 1 Then bolACTChanged = False Else bolOutlookChanged = False
                End If
                If bolACTChanged Then
                    Write_ACT_Activity_To_Outlook(ACTActivity, ACTContact, OutlookItem, iUserIndex, bolTasks)
                    OutlookItem.Save()
                    If bolTasks Then .Statistics.iOutlookTasksUpdated += 1 Else .Statistics.iOutlookCalendarUpdated += 1
                ElseIf bolOutlookChanged Then
                    Copy_Outlook_Activity_To_ACT(OutlookItem, ACTActivity, iUserIndex, bolTasks)
                    If bolTasks Then .Statistics.iACTTasksUpdated += 1 Else .Statistics.iACTCalendarUpdated += 1
                Else
                    ' With nothing changed, the index row keeps its stored times.
                    Exit Sub
                End If
            End If
            ' Reached after every write, so the next run compares against the times just saved on
            ' both sides.
            Update_Activity_Index(ACTActivity, ACTContact.ID.ToString, ACTContact.FullName, OutlookItem, iUserIndex, bolTasks)
        End With
        Exit Sub

Error_Handler:
        PCRM_Status_Handling_Module("Error on synchronizing activity " & ACTActivity.Regarding & ". Error: " & Err.Description, True, 0)

    End Sub

    ''' <summary>
    ''' Stores ACT!'s LastModified with the Outlook EntryID and LastModificationTime, read after
    ''' Save, so the pair and both change times match what was written.
    ''' </summary>
    Private Sub Update_Activity_Index(ByVal ACTActivity As Act.Framework.Activities.Activity, ByVal strContactID As String, ByVal strContactName As String, ByVal OutlookItem As Object, ByVal iUserIndex As Integer, ByVal bolTasks As Boolean)
        With User_Database_Settings(iUserIndex)
            If bolTasks Then
                Update_Tasks_Sync_Data(ACTActivity.LastModified, OutlookItem.EntryID, OutlookItem.LastModificationTime, strContactID, ACTActivity.ActivityId.ToString, ACTActivity.Regarding, strContactName, .iTasksSyncCounter, 1)
            Else
                Update_Activities_Sync_Data(ACTActivity.LastModified, OutlookItem.EntryID, OutlookItem.LastModificationTime, strContactID, ACTActivity.ActivityId.ToString, ACTActivity.Regarding, strContactName, .iCalendarSyncCounter, 1)
            End If
        End With
    End Sub

    Private Function ACT_Delete_Action(ByVal strActivityType As String) As ItemsToAddOrDelete
        Select Case strActivityType
            Case "ToDo" : Return ItemsToAddOrDelete.ACTTodo_Delete
            Case "Meeting" : Return ItemsToAddOrDelete.ACTMeeting_Delete
            Case Else : Return ItemsToAddOrDelete.ACTCall_Delete
        End Select
    End Function

    ''' <summary>
    ''' Writes an ACT! activity into an Outlook appointment or task: the subject with its tag and
    ''' additions, the times, the alarm when alarms are converted, the importance (ACT!'s priority
    ''' runs the other way), private as private, and the ACT! ID in BillingInformation.
    ''' </summary>
    Public Sub Write_ACT_Activity_To_Outlook(ByVal ACTActivity As Act.Framework.Activities.Activity, ByVal ACTContact As Act.Framework.Contacts.Contact, ByVal OutlookItem As Object, ByVal iUserIndex As Integer, ByVal bolTasks As Boolean)

        OutlookItem.Subject = Activity_Subject(ACTActivity, ACTContact, iUserIndex, bolTasks)
        If bolTasks Then
            OutlookItem.StartDate = ACTActivity.StartTime
            OutlookItem.DueDate = ACTActivity.EndTime
            ' Outlook's Complete mirrors ACT!'s cleared flag, for tasks only.
            OutlookItem.Complete = ACTActivity.IsCleared
        Else
            OutlookItem.Start = ACTActivity.StartTime
            OutlookItem.End = ACTActivity.EndTime
        End If
        ' A reminder needs both the alarm option and an ACT! alarm.
        OutlookItem.ReminderSet = User_Database_Settings(iUserIndex).bolConvertAlarms And ACTActivity.HasAlarm
        ' With olImportanceHigh = 2, priority 0 gives 2 (High), 1 gives 1 (Normal) and 2 gives 0
        ' (Low).
        OutlookItem.Importance = olImportance.olImportanceHigh - ACTActivity.Priority
        OutlookItem.Sensitivity = If(ACTActivity.IsPrivate, olSensitivity.olPrivate, olSensitivity.olNormal)
        ' The ACT! ID rides in BillingInformation, as contact items carry theirs.
        OutlookItem.BillingInformation = ACTActivity.ActivityId.ToString

    End Sub

    ' The regarding after the activity's tag (abbreviated when chosen), then, when the subject is
    ' modified for this kind, the contact's name, company, phone (not in an evaluation) and the
    ' owner, and for tasks the date when chosen, each after " - ".
    Public Function Activity_Subject(ByVal ACTActivity As Act.Framework.Activities.Activity, ByVal ACTContact As Act.Framework.Contacts.Contact, ByVal iUserIndex As Integer, ByVal bolTasks As Boolean) As String

        Dim Parts As New List(Of String)

        With User_Database_Settings(iUserIndex)
            Parts.Add(ACTActivity.Regarding)
            ' Name, company, phone and owner are added only when the subject is modified for this
            ' kind.
            If If(bolTasks, .bolModifyTasks, .bolModifyCalendar) Then
                If .bolAddNameToEvent Then Parts.Add(ACTContact.FullName)
                If .bolAddCompanyName Then Parts.Add(ACTContact.Fields("TBL_CONTACT.COMPANYNAME"))
                If .bolAddPhoneNumberToActivity And Not bolTemporary_License Then Parts.Add(Format_Phone_Number(ACTContact.Fields("TBL_CONTACT.BUSINESS_PHONE"), ACTContact.Fields("TBL_CONTACT.BUSINESS_COUNTRYNAME")))
                If .bolAddOwner Then Parts.Add(ACTActivity.OwnerName)
            End If
            ' The date goes on tasks even when the subject is not otherwise modified.
            If bolTasks And .bolAddDateToSubjectLine Then Parts.Add(ACTActivity.StartTime.ToShortDateString())
        End With
        ' Join_Parts drops empty parts, so a blank company adds no extra " - ". An unabbreviated
        ' tag is prefixed exactly as stored, with no separator added.
        Return Activity_Tag(ACTActivity.ActivityType, iUserIndex) & Join_Parts(" - ", Parts.ToArray())

    End Function

    ' The tag of a call, meeting or to-do when tagging it is on, abbreviated when chosen.
    Private Function Activity_Tag(ByVal strActivityType As String, ByVal iUserIndex As Integer) As String
        Dim strTag As String = ""
        With User_Database_Settings(iUserIndex)
            Select Case strActivityType
                Case "ToDo" : If .bolTagTodos Then strTag = .strTagTodosText
                Case "Meeting" : If .bolTagMeetings Then strTag = .strTagMeetingsText
                Case Else : If .bolTagCalls Then strTag = .strTagCallsText
            End Select
            ' Abbreviation keeps the first character of the trimmed tag: "Meeting" becomes "M: ".
            ' A blank tag stays empty.
            If CBool(.bolAbreviateTags) And Trim(strTag) <> "" Then strTag = Left(Trim(strTag), 1) & ": "
        End With
        Return strTag
    End Function

    ' The reverse: an Outlook appointment's or task's regarding (its subject without the tag and
    ' the additions) and times go to the ACT! activity.
    Private Sub Copy_Outlook_Activity_To_ACT(ByVal OutlookItem As Object, ByVal ACTActivity As Act.Framework.Activities.Activity, ByVal iUserIndex As Integer, ByVal bolTasks As Boolean)

        ' Appending "" turns a null subject into an empty string.
        Dim strSubject As String = OutlookItem.Subject & ""
        Dim strTag As String = Activity_Tag(ACTActivity.ActivityType, iUserIndex)

        ' The tag comes from the current settings and is removed only when the subject starts with
        ' it exactly.
        If strTag <> "" And strSubject.StartsWith(strTag) Then strSubject = Mid(strSubject, Len(strTag) + 1)
        ' Everything from the first " - " is cut: "M: Budget - Name - Firm" gives "Budget". A
        ' regarding that itself holds " - " is cut there too.
        If InStr(strSubject, " - ") > 0 Then strSubject = Left(strSubject, InStr(strSubject, " - ") - 1)
        ACTActivity.Regarding = strSubject
        ACTActivity.StartTime = If(bolTasks, OutlookItem.StartDate, OutlookItem.Start)
        ACTActivity.EndTime = If(bolTasks, OutlookItem.DueDate, OutlookItem.End)
        ' Update writes the activity back to the ACT! database.
        ACTActivity.Update()

    End Sub

    ' Outlook appointments or tasks that the index doesn't hold become ACT! meetings or to-dos on
    ' the user's own record.
    Private Sub Add_New_Outlook_Activities_To_ACT(ByVal iUserIndex As Integer, ByVal bolTasks As Boolean)

        Dim OutlookItem As Object
        Dim NewItems As New List(Of Object)
        Dim ACTActivity As Act.Framework.Activities.Activity

        ' New items are collected first and changed only in the second loop, so the collection
        ' being walked is not saved into.
        For Each OutlookItem In If(bolTasks, oTasks, oAppointments).Items
            If Not If(bolTasks, Does_Task_Exist_By_EntryID(OutlookItem.EntryID), Does_Calendar_Exist_By_EntryID(OutlookItem.EntryID)) Then NewItems.Add(OutlookItem)
        Next
        With User_Database_Settings(iUserIndex)
            For Each OutlookItem In NewItems
                If bolCancelConversion Then Exit For
                ACTActivity = ACTFM.Activities.CreateActivity(If(bolTasks, "ToDo", "Meeting"), New Guid(.strACTUniqueID))
                ACTActivity.Regarding = OutlookItem.Subject & ""
                ACTActivity.StartTime = If(bolTasks, OutlookItem.StartDate, OutlookItem.Start)
                ACTActivity.EndTime = If(bolTasks, OutlookItem.DueDate, OutlookItem.End)
                ACTActivity.Update()
                ' Writing the new ACT! ID back and saving pairs the item just as items created
                ' from ACT! are paired.
                OutlookItem.BillingInformation = ACTActivity.ActivityId.ToString
                OutlookItem.Save()
                If bolTasks Then
                    ' Its result is unused; it is called ahead of Update_Activity_Index, as
                    ' Synchronize_ACT_Activity looks up the record before its own update.
                    Get_Tasks_Record(ACTActivity.ActivityId.ToString, .strACTUniqueID, .iTasksSyncCounter)
                    .Statistics.iACTTasksAdded += 1
                Else
                    Get_Activities_Record(ACTActivity, .iCalendarSyncCounter)
                    .Statistics.iACTCalendarAdded += 1
                End If
                ' The index row names the user's own record as the activity's contact.
                Update_Activity_Index(ACTActivity, .strACTUniqueID, .strACTUsername, OutlookItem, iUserIndex, bolTasks)
            Next
        End With

    End Sub

    ' The index rows this pass did not reach: an activity deleted in ACT! is offered for deletion
    ' in Outlook when chosen, as is one whose contact left the group, file or lookup when the
    ' filter's activity removal option is on.
    Private Sub Find_Activities_To_Be_Deleted(ByVal iUserIndex As Integer, ByVal bolTasks As Boolean, ByVal Activities As List(Of Act.Framework.Activities.Activity))

        Dim rstIndex As ADODB.Recordset = If(bolTasks, rstTasksSyncDB, rstActivitiesSyncDB)
        ' Case-insensitive, to match ID text stored in the index regardless of case.
        Dim ACTIDs As New HashSet(Of String)(Activities.Select(Function(a) a.ActivityId.ToString), StringComparer.OrdinalIgnoreCase)
        Dim bolOutOfScope As Boolean
        Dim iCounter As Integer

        With User_Database_Settings(iUserIndex)
            iCounter = If(bolTasks, .iTasksSyncCounter, .iCalendarSyncCounter)
            ' Filter types not listed leave bolOutOfScope False, so their rows are removed only
            ' when deleted in ACT!.
            Select Case .iFilteringType
                Case ContactFilterType.ConvertGroupsOnly : bolOutOfScope = .bolGroupRemoveCorrespondingOutlookActivities
                Case ContactFilterType.ConvertFromFile : bolOutOfScope = .bolFilenameRemoveCorrespondingOutlookActivities
                Case ContactFilterType.ConvertFromLookup : bolOutOfScope = .bolLookupRemoveCorrespondingActivities
            End Select
            ' An empty recordset has BOF and EOF both True; skipping MoveFirst avoids moving
            ' within an empty set.
            If rstIndex.BOF = False Then rstIndex.MoveFirst()
            Do Until rstIndex.EOF
                ' Rows stamped with this pass's counter were reached; rows without an EntryID have
                ' nothing in Outlook to delete.
                If rstIndex.Fields("SyncCounter").Value <> iCounter AndAlso Trim(rstIndex.Fields("Outlook_EntryID").Value & "") <> "" Then
                    ' If the activity still exists in ACT!, only the out-of-scope option decides;
                    ' if it is gone, the kind's remove-when-removed-in-ACT! option decides.
                    If If(ACTIDs.Contains(rstIndex.Fields("ACT_Item_ID").Value), bolOutOfScope, If(bolTasks, .bolSyncTasksRemoveOutlookWhenRemovedInACT, .bolSyncCalendarRemoveOutlookWhenRemovedInACT)) Then
                        ' Only queued here; Preview_Records_To_Be_Deleted later confirms the
                        ' queued items or carries them out.
                        Add_Record_To_Be_Deleted(rstIndex.Fields("ACT_Item_ID").Value, If(bolTasks, ItemsToAddOrDelete.OutlookTask_Delete, ItemsToAddOrDelete.OutlookCalendar_Delete),
                                                 rstIndex.Fields("Name").Value & "", rstIndex.Fields("Regarding").Value & "", Trim(rstIndex.Fields("Outlook_EntryID").Value))
                    End If
                End If
                ' Every row is visited, whether or not it was queued.
                rstIndex.MoveNext()
            Loop
        End With

    End Sub

#End Region

End Module
