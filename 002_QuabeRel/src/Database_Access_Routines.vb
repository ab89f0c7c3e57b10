' Keeps per-user sync index tables in one Access database file at MainSyncDBPath, where each row
' pairs an item ID with an Outlook entry ID, two update dates, a name and a sync counter, and
' reports progress and errors to the status form and a log file. Open_Records opens a table by
' name, and the Open_* and Close_* routines use it to hold three shared recordsets
' (rstContactSyncDB, rstActivitiesSyncDB, rstTasksSyncDB) with idxACT_Item_ID selected. The Get_*,
' Update_*, Does_*_Exist and Delete_* routines need those recordsets to be open first: they Seek
' by item ID or Find by Outlook entry ID, and several write the current sync counter back to the
' row they touch. Failures go to PCRM_Status_Handling_Module, which lists them on
' frmStatusFormDisplay and appends them to pcrmlog.txt. The Mount_Outlook_* routines resolve
' folder IDs stored in User_Database_Settings and set the shared bolUseMapiTables and
' bolCancelConversion flags that later steps read.
Imports ADODB
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports QuabeRel.GlobalVariables

Module Database_Access_Routines
    ''' <summary>
    ''' Opens rstRecords over the table named by strQuery, using a keyset cursor with optimistic
    ''' locking on a new connection to MainSyncDBPath. It returns 1 on success and -1 after logging
    ''' any error, so callers can test for 1. The caller must pass an existing Recordset object. If
    ''' that object is already open it is closed first, so one variable can be reused.
    ''' strCalling_Module only appears in the error text.
    ''' </summary>
    Public Function Open_Records(ByVal strQuery As String, ByVal adUseClient_Or_Server As ADODB.CursorLocationEnum, ByVal strCalling_Module As String, ByRef rstRecords As ADODB.Recordset) As Short
        On Error GoTo Open_Records_Err

        Dim strError_Code As String
        Dim strActiveConnectionQuery As String
        ' strError_Code is advanced (OPN1000 to OPN1006) before each step that can raise, so the
        ' logged message names the step that failed.
        strError_Code = "OPN1000"

        strActiveConnectionQuery = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & MainSyncDBPath & ";Persist Security Info=False;"

        If bolDebug_Mode Then MsgBox("Open Records: strActiveConnectionQuery: " & strActiveConnectionQuery)

        strError_Code = "OPN1001"

        With rstRecords
            ' A recordset reused from an earlier call may still hold a pending edit. That edit is
            ' discarded, not saved, before Close. CancelUpdate is only attempted when the cursor
            ' is not at EOF.
            If .State = ADODB.ObjectStateEnum.adStateOpen Then
                If Not .EOF Then
                    .CancelUpdate()
                End If

                .Close()
            End If

            strError_Code = "OPN1002"
            ' Setting ActiveConnection to a connection string makes ADO open a fresh connection
            ' for this recordset, so each call to Open_Records holds its own connection to the
            ' file until the recordset closes.
            .ActiveConnection = strActiveConnectionQuery

            strError_Code = "OPN1003"
            ' Callers in this module pass adUseServer. The Index property and Seek used on the
            ' shared recordsets work only on a server-side cursor over a table opened directly, so
            ' a client-side cursor here would make those later calls raise.
            .CursorLocation = adUseClient_Or_Server
            strError_Code = "OPN1004"
            .CursorType = ADODB.CursorTypeEnum.adOpenKeyset
            strError_Code = "OPN1005"
            .LockType = ADODB.LockTypeEnum.adLockOptimistic

            strError_Code = "OPN1006"
            ' adCmdTableDirect means strQuery is a bare table name, not SQL. The provider opens
            ' the whole table, which is what lets callers select an index and Seek on it
            ' afterwards.
            .Open(strQuery, , , , ADODB.CommandTypeEnum.adCmdTableDirect)
            Open_Records = 1
        End With
Open_Records_Exit:
        Exit Function

Open_Records_Err:
        PCRM_Status_Handling_Module("Error at " & strError_Code & " Err Number: " & Err.Number & ", " & Err.Description & " Query: " & strQuery & " Module: " & strCalling_Module, True, 0)
        Open_Records = -1
        Resume Open_Records_Exit
    End Function

    ''' <summary>
    ''' Builds a Jet CREATE TABLE statement for the chosen IndexTableType and runs it, then creates
    ''' the primary index idxACT_Item_ID and a plain index idxACT_Contact_ID. It returns True only
    ''' after all three statements have run. Any error is logged and gives False, and an unknown
    ''' type shows a message box and also gives False. The Open_* routines select idxACT_Item_ID by
    ''' name, so renaming that index breaks every Seek on these tables.
    ''' </summary>
    Public Function Create_Index_Tablename(ByVal strTableName As String, ByVal iTableType As IndexTableType) As Boolean
        ' rstCurrentIndex is an ADODB.Connection, not a Recordset; it is only used to run DDL
        ' through Execute and is closed at the exit label.
        Dim rstCurrentIndex As New ADODB.Connection
        Dim strQueryString As String
        Dim strError_Code As String
        strError_Code = ""
        On Error GoTo Create_Index_Tablename_Err
        strError_Code = "CIT1000"

        Dim strActiveConnectionQuery As String
        strActiveConnectionQuery = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & MainSyncDBPath & ";Persist Security Info=False;"

        strError_Code = "CIT1001"
        rstCurrentIndex.Open(strActiveConnectionQuery)

        strError_Code = "CIT1002"
        ' All four layouts share ACT_Item_ID, ACT_Contact_ID, the two update dates,
        ' Outlook_EntryID, Name, SyncCounter and InSyncScope. The journal layout widens
        ' ACT_Item_ID to 37 characters and adds Destination_Attachment_Name, calendar and tasks
        ' add Regarding, and tasks also add IsTodo. Update_Activities_Sync_Data and
        ' Update_Tasks_Sync_Data write Regarding, so the tables they use must have been built with
        ' the calendar or tasks layout.
        Select Case iTableType
            Case IndexTableType.iContactsAndCompanies
                strQueryString = "CREATE TABLE " & strTableName & " (ACT_Item_ID CHARACTER(36),"
                strQueryString = strQueryString & "ACT_Contact_ID CHARACTER(36), "
                strQueryString = strQueryString & "ACT_Item_Update_Date DATETIME, "
                strQueryString = strQueryString & "Outlook_EntryID CHARACTER(140), "
                strQueryString = strQueryString & "Outlook_Update_Date DATETIME, "
                strQueryString = strQueryString & "Name CHARACTER(255) WITH COMPRESSION, "
                strQueryString = strQueryString & "SyncCounter INTEGER, InSyncScope BIT)"
            Case IndexTableType.iJournal
                strQueryString = "CREATE TABLE " & strTableName & " (ACT_Item_ID CHARACTER(37), "
                strQueryString = strQueryString & "ACT_Contact_ID CHARACTER(36), "
                strQueryString = strQueryString & "ACT_Item_Update_Date DATETIME, "
                strQueryString = strQueryString & "Outlook_EntryID CHARACTER(140), "
                strQueryString = strQueryString & "Outlook_Update_Date DATETIME, "
                strQueryString = strQueryString & "Name CHARACTER(255) WITH COMPRESSION, "
                strQueryString = strQueryString & "Destination_Attachment_Name CHARACTER(255) WITH COMPRESSION, "
                strQueryString = strQueryString & "SyncCounter INTEGER, InSyncScope BIT)"
            Case IndexTableType.iCalendar
                strQueryString = "CREATE TABLE " & strTableName & " (ACT_Item_ID CHARACTER(36),"
                strQueryString = strQueryString & "ACT_Contact_ID CHARACTER(36), "
                strQueryString = strQueryString & "ACT_Item_Update_Date DATETIME, "
                strQueryString = strQueryString & "Outlook_EntryID CHARACTER(140), "
                strQueryString = strQueryString & "Outlook_Update_Date DATETIME,"
                strQueryString = strQueryString & "Regarding CHARACTER(255) WITH COMPRESSION, "
                strQueryString = strQueryString & "Name CHARACTER(255) WITH COMPRESSION, "
                strQueryString = strQueryString & "SyncCounter INTEGER, InSyncScope BIT)"
            Case IndexTableType.iTasks
                strQueryString = "CREATE TABLE " & strTableName & " (ACT_Item_ID CHARACTER(36),"
                strQueryString = strQueryString & "ACT_Contact_ID CHARACTER(36), "
                strQueryString = strQueryString & "ACT_Item_Update_Date DATETIME, "
                strQueryString = strQueryString & "Outlook_EntryID CHARACTER(140), "
                strQueryString = strQueryString & "Outlook_Update_Date DATETIME,"
                strQueryString = strQueryString & "Regarding CHARACTER(255) WITH COMPRESSION, "
                strQueryString = strQueryString & "Name CHARACTER(255) WITH COMPRESSION, "
                strQueryString = strQueryString & "SyncCounter INTEGER, InSyncScope BIT, "
                strQueryString = strQueryString & "IsTodo BIT)"
            ' An unknown table type jumps straight to the exit label with the result still at its
            ' default False, and is reported by message box instead of the log.
            Case Else
                MsgBox("Error on creating Index. Incorrect Table Type: " & iTableType)
                GoTo Create_Index_Tablename_Exit
        End Select
        ' strError_Code still reads CIT1002 while CREATE TABLE runs, so a failure here, for
        ' example because the table already exists, is logged under CIT1002.
        rstCurrentIndex.Execute(strQueryString)
        strError_Code = "CIT1003"
        ' WITH PRIMARY makes ACT_Item_ID the primary key, so it must be unique and non-null. An
        ' AddNew that repeats an existing ACT_Item_ID fails when Update is called, which is why
        ' the upsert routines Seek before adding.
        strQueryString = "CREATE INDEX idxACT_Item_ID ON " & strTableName & "(ACT_Item_ID) WITH PRIMARY"
        rstCurrentIndex.Execute(strQueryString)

        strError_Code = "CIT1003-A"
        ' idxACT_Contact_ID is a non-unique index, so many rows may share one contact ID.
        strQueryString = "CREATE INDEX idxACT_Contact_ID ON " & strTableName & "(ACT_Contact_ID)"
        rstCurrentIndex.Execute(strQueryString)
        strError_Code = "CIT1003-B"
        Create_Index_Tablename = True
Create_Index_Tablename_Exit:
        ' Every path ends here, so the connection opened above is closed on each.
        If rstCurrentIndex.State = ADODB.ObjectStateEnum.adStateOpen Then rstCurrentIndex.Close()
        Exit Function
Create_Index_Tablename_Err:
        PCRM_Status_Handling_Module("Error at Create_Index_Tablename " & strError_Code & " Err Number: " & Err.Number & ", " & Err.Description, True, 0)
        Create_Index_Tablename = False
        Resume Create_Index_Tablename_Exit
    End Function

    ''' <summary>
    ''' Returns False at once when the user has no contacts table name. Otherwise it replaces
    ''' rstContactSyncDB with a fresh recordset over that table and selects idxACT_Item_ID, so the
    ''' contact routines can Seek by item ID. True is kept only if selecting the index succeeds. If
    ''' the open failed, setting Index raises, and the handler logs the error and returns False.
    ''' </summary>
    Public Function Open_Contact_Index(ByVal iUserIndex As Integer) As Boolean
        Dim strError_Code As String
        On Error GoTo Open_Contact_Index_Err
        If User_Database_Settings(iUserIndex).User_Contacts_Database.Length = 0 Then
            Return False
        End If

        ' The previous contact recordset is closed and released before the shared variable is
        ' replaced, which discards any pending edit it still holds.
        Call Close_Contact_Index()
        Open_Contact_Index = False
        strError_Code = "DB Open: 1001"
        ' The progress line goes to status-bar panel 0, and only when background verbose mode is
        ' on.
        If bolBackgroundVerbose Then
            PCRM_Status_Handling_Module("Opening Contacts Index", False, 0)
        End If
        rstContactSyncDB = New ADODB.Recordset
        Call Open_Records(User_Database_Settings(iUserIndex).User_Contacts_Database, ADODB.CursorLocationEnum.adUseServer, "Open Contact Index:" & User_Database_Settings(iUserIndex).User_Contacts_Database, rstContactSyncDB)
        Open_Contact_Index = True
        rstContactSyncDB.Index = "idxACT_Item_ID"
        strError_Code = "DB Open: 1003"
Open_Contact_Index_Exit:
        Exit Function

Open_Contact_Index_Err:
        PCRM_Status_Handling_Module("Error: " & strError_Code & ", " & Err.Description & " on Open Contact Index.", True, 0)
        Open_Contact_Index = False
        Resume Open_Contact_Index_Exit

    End Function

    ''' <summary>
    ''' Closes rstContactSyncDB through Close_Records, discarding any pending edit, and leaves the
    ''' shared variable Nothing. It can be called when nothing was opened, because Close_Records
    ''' returns at once on Nothing. Both paths return 0.
    ''' </summary>
    Public Function Close_Contact_Index() As Short
        Dim strError_Code As String
        On Error GoTo Close_Contact_Index_Err

        Call Close_Records(rstContactSyncDB)

        rstContactSyncDB = Nothing
        Close_Contact_Index = False
Close_Contact_Index_Exit:
        Exit Function

Close_Contact_Index_Err:
        PCRM_Status_Handling_Module("Error: " & strError_Code & ", " & Err.Description & " on Close Contact Index.", True, 0)
        Close_Contact_Index = False
        Resume Close_Contact_Index_Exit

    End Function

    ''' <summary>
    ''' Seeks the contact row by item ID. If the row is found, it copies the trimmed entry ID,
    ''' contact ID, both dates and the name into the result, then stamps the row's SyncCounter with
    ''' iSyncCounter and saves it, marking the row as visited in this pass. If no row is found, it
    ''' returns New_Record True, an empty EntryID and both dates set to Now, and writes nothing to
    ''' the table. rstContactSyncDB must already be open with idxACT_Item_ID selected.
    ''' </summary>
    Public Function Get_Outlook_Record(ByVal strACT_Unique_ID As String, ByVal iSyncCounter As Long) As Outlook_ID_Record
        Get_Outlook_Record = Nothing

        On Error GoTo Get_Outlook_Record_Err

        Dim lngLocation As Long
        ' lngLocation is a step marker updated before each field access and printed by the
        ' handler. The markers are not assigned in ascending order, so read them as labels, not as
        ' a sequence.
        lngLocation = 19090

        ' adSeekFirstEQ places the cursor on the first row whose idxACT_Item_ID key equals the ID;
        ' a miss leaves EOF true.
        rstContactSyncDB.Seek(strACT_Unique_ID, ADODB.SeekEnum.adSeekFirstEQ)
        If rstContactSyncDB.EOF = False Then
            Get_Outlook_Record.New_Record = False

            lngLocation = 19093
            Get_Outlook_Record.EntryID = Trim(CStr(rstContactSyncDB.Fields("Outlook_EntryID").Value))
            Get_Outlook_Record.ACT_ContactID = CStr(rstContactSyncDB.Fields("ACT_Contact_ID").Value)
            lngLocation = 19094
            ' A found row with a null Outlook_Update_Date still returns New_Record True, with Now
            ' standing in for the date. The caller therefore treats a half-filled row the same as
            ' a missing one.
            If Not IsDBNull(rstContactSyncDB.Fields("Outlook_Update_Date").Value) Then
                Get_Outlook_Record.Outlook_Update_Date = CType(rstContactSyncDB.Fields("Outlook_Update_Date").Value, Date)
            Else
                Get_Outlook_Record.Outlook_Update_Date = Now()
                Get_Outlook_Record.New_Record = True
            End If
            lngLocation = 19095
            If Not IsDBNull(rstContactSyncDB.Fields("ACT_Item_Update_Date").Value) Then
                Get_Outlook_Record.ACT_Update_Date = CType(rstContactSyncDB.Fields("ACT_Item_Update_Date").Value, Date)
            Else
                Get_Outlook_Record.ACT_Update_Date = Now()
                Get_Outlook_Record.New_Record = True
            End If

            lngLocation = 19096
            Get_Outlook_Record.ContactName = CStr(rstContactSyncDB.Fields("Name").Value)
            lngLocation = 19091
            rstContactSyncDB.Fields("SyncCounter").Value = iSyncCounter
            lngLocation = 19092
            rstContactSyncDB.Update()
        Else
            Dim datCurrentDate As Date
            datCurrentDate = Now()
            Get_Outlook_Record.New_Record = True
            Get_Outlook_Record.EntryID = ""
            Get_Outlook_Record.ACT_Update_Date = datCurrentDate
            Get_Outlook_Record.Outlook_Update_Date = datCurrentDate
            Exit Function
        End If

Get_Outlook_Record_Exit:
        Exit Function

Get_Outlook_Record_Err:
        PCRM_Status_Handling_Module("Error at " & CStr(lngLocation) & " Get Outlook Record. Error: " & Err.Description, True, 0)
        Err.Clear()
        ' Any failure here sets the shared bolCancelConversion flag, so the rest of the run is
        ' asked to stop.
        bolCancelConversion = True
        ' After an error the contact recordset is closed and set to Nothing. Later calls that use
        ' rstContactSyncDB raise until Open_Contact_Index runs again; Does_Outlook_Contact_Exist
        ' does that reopen itself in its handler.
        Call Close_Contact_Index()
        GoTo Get_Outlook_Record_Exit

    End Function

    ''' <summary>
    ''' Reverse lookup from Outlook entry ID to item ID. It scans rstContactSyncDB from the first
    ''' row with ADO Find on Outlook_EntryID, which is not indexed, and returns the ACT_Item_ID of
    ''' the first match. It returns "" when there is no match or an error occurs, and errors are
    ''' logged.
    ''' </summary>
    Public Function Get_ACT_Contact_ID_From_EntryID(ByVal strContactEntryid As String) As String
        Get_ACT_Contact_ID_From_EntryID = ""

        On Error GoTo Get_ACT_Contact_ID_From_EntryID_Err
        Dim strSearchString As String

        ' Find only searches forward from the current row, so the cursor is moved to the start
        ' first; otherwise rows before a position left by an earlier Seek would be missed. On an
        ' empty recordset BOF is true and MoveFirst is skipped; Find then leaves EOF true and ""
        ' is returned.
        If rstContactSyncDB.BOF = False Then
            rstContactSyncDB.MoveFirst()
        End If

        ' The entry ID is quoted with each apostrophe doubled, so for example ab'c becomes the
        ' criterion Outlook_EntryID = 'ab''c'.
        strSearchString = "Outlook_EntryID = " & Search_String_Quote_Fixer(strContactEntryid)
        rstContactSyncDB.Find(strSearchString)
        If rstContactSyncDB.EOF = False Then
            Get_ACT_Contact_ID_From_EntryID = rstContactSyncDB.Fields("ACT_Item_ID").Value
        Else
            Get_ACT_Contact_ID_From_EntryID = ""
            Exit Function
        End If

Get_ACT_Contact_ID_From_EntryID_Exit:
        Exit Function

Get_ACT_Contact_ID_From_EntryID_Err:
        PCRM_Status_Handling_Module("Error Get_ACT_Contact_ID_From_EntryID. Error: " & Err.Description, True, 0)
        Err.Clear()
        GoTo Get_ACT_Contact_ID_From_EntryID_Exit

    End Function

    ''' <summary>
    ''' Same scan as the contact lookup, but over rstActivitiesSyncDB. It returns the calendar row's
    ''' ACT_Item_ID, or "" on no match or error.
    ''' </summary>
    Public Function Get_ACT_Calendar_ID_From_EntryID(ByVal strContactEntryid As String) As String
        Get_ACT_Calendar_ID_From_EntryID = ""

        On Error GoTo Get_ACT_Calendar_ID_From_EntryID_Err
        Dim strSearchString As String

        If rstActivitiesSyncDB.BOF = False Then
            rstActivitiesSyncDB.MoveFirst()
        End If

        strSearchString = "Outlook_EntryID = " & Search_String_Quote_Fixer(strContactEntryid)
        rstActivitiesSyncDB.Find(strSearchString)
        If rstActivitiesSyncDB.EOF = False Then
            Get_ACT_Calendar_ID_From_EntryID = rstActivitiesSyncDB.Fields("ACT_Item_ID").Value
        Else
            Get_ACT_Calendar_ID_From_EntryID = ""
            Exit Function
        End If

Get_ACT_Calendar_ID_From_EntryID_Exit:
        Exit Function

Get_ACT_Calendar_ID_From_EntryID_Err:
        PCRM_Status_Handling_Module("Error Get_ACT_Calendar_ID_From_EntryID. Error: " & Err.Description, True, 0)
        Err.Clear()
        GoTo Get_ACT_Calendar_ID_From_EntryID_Exit

    End Function

    ''' <summary>
    ''' Same scan over rstTasksSyncDB. It returns the task row's ACT_Item_ID, or "" on no match or
    ''' error.
    ''' </summary>
    Public Function Get_ACT_Tasks_ID_From_EntryID(ByVal strContactEntryid As String) As String
        Get_ACT_Tasks_ID_From_EntryID = ""

        On Error GoTo Get_ACT_Tasks_ID_From_EntryID_Err
        Dim strSearchString As String

        If rstTasksSyncDB.BOF = False Then
            rstTasksSyncDB.MoveFirst()
        End If

        strSearchString = "Outlook_EntryID = " & Search_String_Quote_Fixer(strContactEntryid)
        rstTasksSyncDB.Find(strSearchString)
        If rstTasksSyncDB.EOF = False Then
            Get_ACT_Tasks_ID_From_EntryID = rstTasksSyncDB.Fields("ACT_Item_ID").Value
        Else
            Get_ACT_Tasks_ID_From_EntryID = ""
            Exit Function
        End If

Get_ACT_Tasks_ID_From_EntryID_Exit:
        Exit Function

Get_ACT_Tasks_ID_From_EntryID_Err:
        PCRM_Status_Handling_Module("Error Get_ACT_Tasks_ID_From_EntryID. Error: " & Err.Description, True, 0)
        Err.Clear()
        GoTo Get_ACT_Tasks_ID_From_EntryID_Exit

    End Function

    ''' <summary>
    ''' Closes any open activities recordset first, even when strActivityDatabase is empty, so an
    ''' empty name leaves rstActivitiesSyncDB as Nothing and returns False. Otherwise it opens the
    ''' named table, and the result is True only when Open_Records returned 1. It then selects
    ''' idxACT_Item_ID for the Seek calls in the activity routines. If the open failed, setting
    ''' Index raises, and the handler logs the error while the result stays False.
    ''' </summary>
    Public Function Open_Activity_Synchronization_Database(ByVal strActivityDatabase As String) As Boolean
        Dim strError_Code As String
        On Error GoTo Open_Activity_Synchronization_Database_Err
        Open_Activity_Synchronization_Database = False

        Call Close_Records(rstActivitiesSyncDB)

        If strActivityDatabase.Length = 0 Then
            Return False
        End If

        strError_Code = "DB Open: 1345001"
        ' Unlike the contact open, this progress message is shown in every mode, not only when
        ' verbose.
        PCRM_Status_Handling_Module("Opening Activity Sync Database", False, 0)

        rstActivitiesSyncDB = New ADODB.Recordset
        Dim iOpenReturn As Short = Open_Records(strActivityDatabase, ADODB.CursorLocationEnum.adUseServer, "Open Sync Activities:" & strActivityDatabase, rstActivitiesSyncDB)
        Open_Activity_Synchronization_Database = (iOpenReturn = 1)

        rstActivitiesSyncDB.Index = "idxACT_Item_ID"

        strError_Code = "DB Open: 1321003"
Open_Activity_Synchronization_Database_Exit:
        Exit Function

Open_Activity_Synchronization_Database_Err:
        PCRM_Status_Handling_Module("Error: " & strError_Code & ", " & Err.Description & " on Open Activity Index.", True, 0)
        Resume Open_Activity_Synchronization_Database_Exit
    End Function

    ''' <summary>
    ''' Closes the shared activities recordset, discarding any pending edit, and sets it to Nothing.
    ''' </summary>
    Public Sub Close_Activity_Synchronization_Database()
        Call Close_Records(rstActivitiesSyncDB)
    End Sub

    ''' <summary>
    ''' The tasks counterpart of the activities open. Here strActivityDatabase holds the tasks table
    ''' name, and the same rules apply: closed first, False on an empty name, and True only when
    ''' Open_Records returned 1.
    ''' </summary>
    Public Function Open_Tasks_Synchronization_Database(ByVal strActivityDatabase As String) As Boolean
        Dim strError_Code As String
        On Error GoTo Open_Tasks_Synchronization_Database_Err
        Open_Tasks_Synchronization_Database = False

        Call Close_Records(rstTasksSyncDB)

        If strActivityDatabase.Length = 0 Then
            Return False
        End If

        strError_Code = "DB Open: 1345001"
        PCRM_Status_Handling_Module("Opening Tasks Sync Database", False, 0)

        rstTasksSyncDB = New ADODB.Recordset
        Dim iOpenReturn As Short = Open_Records(strActivityDatabase, ADODB.CursorLocationEnum.adUseServer, "Open Sync Tasks:" & strActivityDatabase, rstTasksSyncDB)
        Open_Tasks_Synchronization_Database = (iOpenReturn = 1)

        rstTasksSyncDB.Index = "idxACT_Item_ID"

        strError_Code = "DB Open: 1721003"
Open_Tasks_Synchronization_Database_Exit:
        Exit Function

Open_Tasks_Synchronization_Database_Err:
        PCRM_Status_Handling_Module("Error: " & strError_Code & ", " & Err.Description & " on Open Tasks Index.", True, 0)
        Resume Open_Tasks_Synchronization_Database_Exit
    End Function

    ''' <summary>
    ''' Closes the shared tasks recordset, discarding any pending edit, and sets it to Nothing.
    ''' </summary>
    Public Sub Close_Tasks_Synchronization_Database()
        Call Close_Records(rstTasksSyncDB)
    End Sub

    ''' <summary>
    ''' Shared close used by every routine that opens a recordset. Nothing returns at once. An open
    ''' recordset that sits on a record (neither BOF nor EOF) has any pending edit cancelled, not
    ''' saved, before Close. Through ByRef the caller's own variable is set to Nothing, so a
    ''' recordset must be reopened through Open_Records before its next use.
    ''' </summary>
    Public Sub Close_Records(ByRef rstRecords As ADODB.Recordset)
        If rstRecords Is Nothing Then
            Exit Sub
        End If
        With rstRecords
            If .State = ADODB.ObjectStateEnum.adStateOpen Then
                If Not .EOF And Not .BOF Then
                    .CancelUpdate()
                End If

                .Close()
            End If
        End With
        rstRecords = Nothing
    End Sub

    ''' <summary>
    ''' Runs an action SQL statement, such as the UPDATE queries in Set_Counters_The_Same_As_User,
    ''' by opening a throwaway recordset on it against MainSyncDBPath. Only the statement's side
    ''' effect matters. Errors are logged with the statement and the calling-module text, then
    ''' cleared, so they do not reach the caller.
    ''' </summary>
    Public Function Act_On_Records(ByVal strQuery, ByVal strCalling_Module) As Short
        Dim recset As New ADODB.Recordset
        On Error GoTo Act_On_Records_Err

        Dim strActiveConnectionQuery As String

        strActiveConnectionQuery = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & MainSyncDBPath & ";Persist Security Info=False;"

        With recset
            If .State = ADODB.ObjectStateEnum.adStateOpen Then
                If Not .EOF Then
                    .CancelUpdate()
                End If

                .Close()
            End If
            .ActiveConnection = strActiveConnectionQuery
            .CursorLocation = ADODB.CursorLocationEnum.adUseServer
            .CursorType = ADODB.CursorTypeEnum.adOpenKeyset
            .LockType = ADODB.LockTypeEnum.adLockOptimistic

            ' No command type is passed here, so the provider interprets strQuery as SQL. An
            ' action statement returns no rows, and the recordset stays closed after it runs.
            .Open(strQuery)
        End With
        recset = Nothing
Act_On_Records_Exit:
        Exit Function

Act_On_Records_Err:
        PCRM_Status_Handling_Module("Error: " & Err.Number & ", " & Err.Description & " Query: " & strQuery & " Module: " & strCalling_Module, True, 0)
        Err.Clear()
        GoTo Act_On_Records_Exit

    End Function

    ''' <summary>
    ''' Deletes the activities row whose item ID equals strACTID. A miss does nothing.
    ''' rstActivitiesSyncDB must be open with idxACT_Item_ID selected. Errors are shown in a message
    ''' box, not written to the log.
    ''' </summary>
    Public Sub Delete_Record_From_Activities_Database_Using_ACTID(ByVal strACTID As String)
        On Error GoTo Delete_Record_From_Activities_Database_Using_ACTID_Err
        With rstActivitiesSyncDB
            .Seek(strACTID, ADODB.SeekEnum.adSeekFirstEQ)
            If .EOF = False Then
                .Delete()
            End If
        End With
Delete_Record_From_Activities_Database_Using_ACTID_Exit:
        Exit Sub

Delete_Record_From_Activities_Database_Using_ACTID_Err:
        MsgBox("Error on Delete Record From Activities Database Using ACTID. Error: " & Err.Description)
        Err.Clear()
        GoTo Delete_Record_From_Activities_Database_Using_ACTID_Exit

    End Sub

    ''' <summary>
    ''' Tasks counterpart of the activities delete: it deletes by item ID, a miss does nothing, and
    ''' errors are shown in a message box.
    ''' </summary>
    Public Sub Delete_Record_From_Tasks_Database_Using_ACTID(ByVal strACTID As String)
        On Error GoTo Delete_Record_From_Tasks_Database_Using_ACTID_Err
        With rstTasksSyncDB
            .Seek(strACTID, ADODB.SeekEnum.adSeekFirstEQ)
            If .EOF = False Then
                .Delete()
            End If
        End With
Delete_Record_From_Tasks_Database_Using_ACTID_Exit:
        Exit Sub

Delete_Record_From_Tasks_Database_Using_ACTID_Err:
        MsgBox("Error on Delete Record From Tasks Database Using ACTID. Error: " & Err.Description)
        Err.Clear()
        GoTo Delete_Record_From_Tasks_Database_Using_ACTID_Exit

    End Sub

    ''' <summary>
    ''' Seek is called without a SeekOption, and ADO's default is adSeekFirstEQ, so this matches
    ''' exactly like the other deletes. Unlike them, errors here go to the log.
    ''' </summary>
    Public Sub Delete_Record_From_Contacts_Database_By_ACTID(ByVal strDeleteKeyValue As String)
        On Error GoTo Delete_Record_From_Contacts_Database_By_ACTID_Err
        With rstContactSyncDB
            .Seek(strDeleteKeyValue)
            If .EOF = True Then
                Exit Sub
            End If
            .Delete()
        End With
Delete_Record_From_Contacts_Database_By_ACTID_Exit:
        Exit Sub

Delete_Record_From_Contacts_Database_By_ACTID_Err:
        PCRM_Status_Handling_Module("Error on Delete Record From Contacts Database. Error: " & Err.Description, True, 0)
        Err.Clear()
        GoTo Delete_Record_From_Contacts_Database_By_ACTID_Exit
    End Sub

    ''' <summary>
    ''' Routes a message. When bolErrorMessage is True, the text is added to the status form's error
    ''' list, scrolled into view and appended to the log file, and in foreground debug mode it is
    ''' also shown in a message box. When it is False, the text only replaces status-bar panel
    ''' iPanelToDisplay and is not logged. In background mode the verbose flag does not change the
    ''' outcome, because both branches list and log.
    ''' </summary>
    Public Sub PCRM_Status_Handling_Module(ByVal Error_Messages As String, ByVal bolErrorMessage As Boolean, ByVal iPanelToDisplay As Integer)
        If bolErrorMessage Then
            Dim lstitem As ListViewItem
            If bolBackgroundProcessing Then
                If Not bolBackgroundVerbose Then
                    lstitem = frmStatusFormDisplay.listErrorWarnings.Items.Add(Error_Messages)
                    lstitem.EnsureVisible()
                    ' DoEvents lets the form repaint during long synchronous runs. It also runs
                    ' any queued UI events inside this call, so a button handler can start while
                    ' the caller is still mid-operation.
                    System.Windows.Forms.Application.DoEvents()
                    Write_Message_To_Log_File(Error_Messages)
                Else
                    lstitem = frmStatusFormDisplay.listErrorWarnings.Items.Add(Error_Messages)
                    lstitem.EnsureVisible()
                    System.Windows.Forms.Application.DoEvents()
                    Write_Message_To_Log_File(Error_Messages)
                End If
            Else
                lstitem = frmStatusFormDisplay.listErrorWarnings.Items.Add(Error_Messages)
                lstitem.EnsureVisible()
                System.Windows.Forms.Application.DoEvents()
                If bolDebug_Mode Then
                    MsgBox(Error_Messages)
                End If
                Write_Message_To_Log_File(Error_Messages)
            End If
        Else
            ' iPanelToDisplay must be a valid panel index on StatusBar1. An index outside the
            ' panel collection raises to the caller, which for callers in this module lands in
            ' their own handler.
            frmStatusFormDisplay.StatusBar1.Panels(iPanelToDisplay).Text = Error_Messages
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Appends one line, the time and the message, to pcrmlog.txt. The path is Working_Directory
    ''' followed directly by the file name, so Working_Directory must end with a path separator.
    ''' VB's WriteLine writes a string argument inside quotation marks, so each log line is quoted.
    ''' On failure, file 1 is closed and the write is tried again with no delay. After the fourth
    ''' failure a notice is added to the status list and the message is dropped.
    ''' </summary>
    Public Sub Write_Message_To_Log_File(ByVal Error_Messages As String)
        'Write the message to a file for error handling
        Dim iNumberRetries As Integer = 0
        While True
            Try
                ' File number 1 is fixed here, so it must not already be open elsewhere when this
                ' runs. If it is taken, every attempt fails and the retries run out.
                FileOpen(1, Working_Directory & "pcrmlog.txt", OpenMode.Append)
                WriteLine(1, Now() & " " & Error_Messages)

                Try
                    FileClose(1)
                Catch e As Exception
                    Err.Clear()
                End Try
                Exit While
            Catch e As Exception
                iNumberRetries = iNumberRetries + 1
                Try
                    FileClose(1)
                Catch f As Exception
                    Err.Clear()
                End Try
                ' iNumberRetries reaches 4 on the fourth failed attempt, which is the first count
                ' above 3, so the write is tried four times in all before giving up.
                If iNumberRetries > 3 Then
                    Dim lstitem As ListViewItem
                    lstitem = frmStatusFormDisplay.listErrorWarnings.Items.Add("Failed to write to error log...")
                    lstitem.EnsureVisible()
                    System.Windows.Forms.Application.DoEvents()
                    Exit While
                End If
            End Try
        End While

    End Sub

    ''' <summary>
    ''' Busy-waits for roughly iseconds seconds while pumping UI events, so the form stays
    ''' responsive but the CPU is kept busy. Zero or a negative count returns at once, because the
    ''' difference is not above zero. iseconds is passed ByRef but is not changed.
    ''' </summary>
    Public Sub pause_time(ByRef iseconds As Integer)
        'Local variable(s) to hold information.
        Dim starttime As Date
        starttime = DateAdd(DateInterval.Second, iseconds, System.DateTime.Now)
        Do While DateDiff(DateInterval.Second, System.DateTime.Now, starttime) > 0
            System.Windows.Forms.Application.DoEvents() 'Yield to other processes.
        Loop
    End Sub

    ''' <summary>
    ''' Returns False without logging when the user has no contacts folder entry ID. Otherwise it
    ''' resolves the folder from its entry and store IDs; a failure to resolve is logged and returns
    ''' False without cancelling the run. On success it creates the COM object with ProgID
    ''' PCRM44.PCRM44MAPITable and gives it the folder's Items. If that hand-over fails, it logs,
    ''' sets bolCancelConversion and returns False. If it works, it sets bolUseMapiTables True and
    ''' returns True. The calendar and task mounts depend on that flag.
    ''' </summary>
    Public Function Mount_Outlook_Contact_Folder(ByVal iUserIndex As Integer) As Boolean
        On Error GoTo Mount_Outlook_Contact_Folder_Err
        Dim strError_Code As String
        Mount_Outlook_Contact_Folder = False

        If User_Database_Settings(iUserIndex).strContactFolderEntryID.Length = 0 Then
            Exit Function
        End If

        strError_Code = "MOC1000"

        ' Resume Next suppresses errors from GetFolderFromID, so the result is judged by testing
        ' oContacts instead of by the error handler.
        On Error Resume Next
        oContacts = gOutlookNamespace.GetFolderFromID(User_Database_Settings(iUserIndex).strContactFolderEntryID, User_Database_Settings(iUserIndex).strContactFolderStoreID)
        If oContacts Is Nothing Then
            PCRM_Status_Handling_Module("Error on GetFolderID in Mount Outlook Contact Folder for User: " & User_Database_Settings(iUserIndex).strACTUsername & "Err: " & Err.Description, True, 0)
            Err.Clear()
        Else
            ' The error handler is restored so that failures in CreateObject or in reading Items
            ' go to the handler, which logs the entry and store IDs.
            On Error GoTo Mount_Outlook_Contact_Folder_Err
            strError_Code = "MOC1001"
            MapiContactFolder = CreateObject("PCRM44.PCRM44MAPITable")
            strError_Code = "MOC1003"
            oContactItemsInFolder = oContacts.Items
            strError_Code = "MOC1002"
            ' Resume Next again, so that a failure assigning Items is left in Err.Number for the
            ' check below instead of jumping to the handler.
            On Error Resume Next
            MapiContactFolder.Item = oContactItemsInFolder
            ' With bolTestOutlookObjectModel set, a nonzero Err.Number is forced, so the failure
            ' branch runs even when the assignment worked.
            If bolTestOutlookObjectModel Then
                Err.Number = 9890
            End If
            If Err.Number <> 0 Then
                Err.Clear()
                PCRM_Status_Handling_Module("Failed to Mount Outlook Contact Mapi Tables. Synchronization Aborted.", True, 1)
                bolCancelConversion = True
                Mount_Outlook_Contact_Folder = False
            Else
                bolUseMapiTables = True
                PCRM_Status_Handling_Module("Using Mapi Tables to Access Contact Folder.", True, 1)
                Mount_Outlook_Contact_Folder = True
            End If
            strError_Code = "MOC1004"
        End If

Mount_Outlook_Contact_Folder_Exit:
        Exit Function

Mount_Outlook_Contact_Folder_Err:
        PCRM_Status_Handling_Module("Error at" & strError_Code & " on Contact Folder for User: " & User_Database_Settings(iUserIndex).strACTUsername & "Err: " & Err.Description & "EntryID = " & User_Database_Settings(iUserIndex).strContactFolderEntryID & ", StoreID = " & User_Database_Settings(iUserIndex).strContactFolderStoreID, True, 0)
        Mount_Outlook_Contact_Folder = False
        Resume Mount_Outlook_Contact_Folder_Exit
    End Function

    ''' <summary>
    ''' Returns False silently when the calendar entry ID is empty or the folder cannot be resolved.
    ''' It only proceeds when bolUseMapiTables is already True, which Mount_Outlook_Contact_Folder
    ''' sets on success. Otherwise it sets bolCancelConversion and returns False, so the contact
    ''' folder must be mounted first. If handing the Items to the table object fails, the flag is
    ''' switched to False and logged, but the result is still True. The error handler returns False
    ''' without logging.
    ''' </summary>
    Public Function Mount_Outlook_Calendar_Folder(ByVal iUserIndex As Integer) As Boolean
        On Error GoTo Mount_Outlook_Calendar_Folder_Err
        Dim strError_Code As String
        Dim strEntryID = User_Database_Settings(iUserIndex).strMeetingsCallsFolderEntryID
        If strEntryID.Length = 0 Then
            Return False
        End If

        Dim strStoreID = User_Database_Settings(iUserIndex).strMeetingsCallsFolderStoreID

        strError_Code = "CT1008"

        On Error Resume Next
        oAppointments = gOutlookNamespace.GetFolderFromID(strEntryID, strStoreID)
        If oAppointments Is Nothing Then
            Err.Clear()
            Mount_Outlook_Calendar_Folder = False
        Else
            On Error GoTo Mount_Outlook_Calendar_Folder_Err
            strError_Code = "CL1008-3"
            oAppointmentItemsInFolder = oAppointments.Items
            If bolUseMapiTables Then
                strError_Code = "CL1008-1"
                MapiCalendarFolder = CreateObject("PCRM44.PCRM44MAPITable")
                strError_Code = "CL1008-2"
                On Error Resume Next
                MapiCalendarFolder.Item = oAppointmentItemsInFolder
                If Err.Number <> 0 Then
                    Err.Clear()
                    ' Clearing bolUseMapiTables here also affects Mount_Outlook_Task_Folder. For
                    ' example, if the contact mount succeeds and this assignment then fails, the
                    ' calendar mount returns True, and the later task mount sees False, sets
                    ' bolCancelConversion and returns False.
                    bolUseMapiTables = False
                    PCRM_Status_Handling_Module("Using Outlook Object Library to Access Calendar Folder.", True, 1)
                Else
                    bolUseMapiTables = True
                    PCRM_Status_Handling_Module("Using Mapi Tables to Access Calendar Folder.", True, 1)
                End If
                Mount_Outlook_Calendar_Folder = True
            Else
                bolCancelConversion = True
                Mount_Outlook_Calendar_Folder = False
            End If
            strError_Code = "CT1009-4"

        End If

Mount_Outlook_Calendar_Folder_Exit:
        Exit Function

Mount_Outlook_Calendar_Folder_Err:
        Mount_Outlook_Calendar_Folder = False
        Resume Mount_Outlook_Calendar_Folder_Exit
    End Function

    ''' <summary>
    ''' Same pattern as the calendar mount, for the tasks folder. An empty ID or an unresolved
    ''' folder gives False. It needs bolUseMapiTables to be True on entry or it cancels the run and
    ''' returns False. A failed Items hand-over turns the flag off but still returns True. The
    ''' handler returns False without logging.
    ''' </summary>
    Public Function Mount_Outlook_Task_Folder(ByVal iUserIndex As Integer) As Boolean
        Dim strError_Code As String = "CS1005" & " - Incorrect Task Folder (reset the folder using the pick folder button)"
        Dim strEntryID As String = User_Database_Settings(iUserIndex).strTasksFolderEntryID
        If strEntryID.Length = 0 Then
            Return False
        End If

        Dim strStoreID As String = User_Database_Settings(iUserIndex).strTasksFolderStoreID

        strError_Code = "CT1006"

        On Error Resume Next
        oTasks = gOutlookNamespace.GetFolderFromID(strEntryID, strStoreID)
        If oTasks Is Nothing Then
            Err.Clear()
            Mount_Outlook_Task_Folder = False
        Else
            On Error GoTo Mount_Outlook_Task_Folder_Err
            oTaskItemsInFolder = oTasks.items
            If bolUseMapiTables Then
                strError_Code = "CT1008-1"
                MapiTasksFolder = CreateObject("PCRM44.PCRM44MAPITable")
                strError_Code = "CT1008-2"

                On Error Resume Next
                MapiTasksFolder.Item = oTaskItemsInFolder
                If Err.Number <> 0 Then
                    Err.Clear()
                    bolUseMapiTables = False
                    PCRM_Status_Handling_Module("Using Outlook Object Library to Access Tasks Folder.", True, 1)
                Else
                    bolUseMapiTables = True
                    PCRM_Status_Handling_Module("Using Mapi Tables to Access Tasks Folder.", True, 1)
                End If
                Mount_Outlook_Task_Folder = True
            Else
                bolCancelConversion = True
                Mount_Outlook_Task_Folder = False
            End If
            strError_Code = "CT1007"

        End If

Mount_Outlook_Task_Folder_Exit:
        Exit Function

Mount_Outlook_Task_Folder_Err:
        Mount_Outlook_Task_Folder = False
        Resume Mount_Outlook_Task_Folder_Exit
    End Function

    ''' <summary>
    ''' Reads an ADO field as text: DBNull becomes "", and any other value is converted to String
    ''' implicitly. The user-settings loaders rely on this so that null folder IDs arrive as "" and
    ''' the later Length = 0 checks work.
    ''' </summary>
    Public Function Check_For_Null(ByVal DatabaseField As ADODB.Field) As String
        If IsDBNull(DatabaseField.Value) Then
            Check_For_Null = ""
        Else
            Check_For_Null = DatabaseField.Value
        End If
    End Function

    ''' <summary>
    ''' Turns a Nothing string into "" and returns any other string unchanged.
    ''' </summary>
    Public Function Check_For_Null_String(ByRef strStringToTest As String) As String
        If (strStringToTest Is Nothing) Then
            ' String is Null
            Check_For_Null_String = ""
        Else
            ' String is not Null
            Check_For_Null_String = strStringToTest
        End If
    End Function

    ''' <summary>
    ''' Accepts any object: Nothing becomes "", and anything else returns its ToString text.
    ''' </summary>
    Public Function Check_For_Null_String_Using_ToString(ByRef strStringToTest As Object) As String
        If (strStringToTest Is Nothing) Then
            ' String is Null
            Check_For_Null_String_Using_ToString = ""
        Else
            ' String is not Null
            Check_For_Null_String_Using_ToString = strStringToTest.ToString
        End If
    End Function

    ''' <summary>
    ''' Expects an object with a value member, such as an ADODB.Field, read late-bound. Nothing or a
    ''' DBNull value becomes "". Unlike Check_For_DBNull_String_With_Value, it tests the field's
    ''' value, not the object itself.
    ''' </summary>
    Public Function Check_For_DBNull_String_No_Value(ByRef strStringToTest As Object) As String
        If (strStringToTest Is Nothing) OrElse IsDBNull(strStringToTest.value) Then
            ' String is Null
            Check_For_DBNull_String_No_Value = ""
        Else
            ' String is not Null
            Check_For_DBNull_String_No_Value = strStringToTest.value.ToString
        End If
    End Function

    ''' <summary>
    ''' Tests the object itself: Nothing or DBNull becomes "", and anything else returns its
    ''' ToString text. Passing a Field here returns the Field object's ToString, not its value.
    ''' </summary>
    Public Function Check_For_DBNull_String_With_Value(ByRef strStringToTest As Object) As String
        If (strStringToTest Is Nothing) Or IsDBNull(strStringToTest) Then
            ' String is Null
            Check_For_DBNull_String_With_Value = ""
        Else
            ' String is not Null
            Check_For_DBNull_String_With_Value = strStringToTest.ToString
        End If
    End Function

    ''' <summary>
    ''' Reads a numeric field late-bound: Nothing or a DBNull value gives 0. CInt rounds fractional
    ''' values to the nearest even integer, so 2.5 becomes 2 and 3.5 becomes 4, and values outside
    ''' the Integer range raise.
    ''' </summary>
    Public Function Check_For_DBNull_Number(ByRef strNumberToTest As Object) As Integer
        If (strNumberToTest Is Nothing) OrElse IsDBNull(strNumberToTest.value) Then
            ' String is Null
            Check_For_DBNull_Number = 0
        Else
            ' String is not Null
            Check_For_DBNull_Number = CInt(strNumberToTest.value)
        End If
    End Function

    ''' <summary>
    ''' Replaces double quotes with :::D::: and apostrophes with :::Q:::, so an ID can be embedded
    ''' in quoted text. For example, a'b"c becomes a:::Q:::b:::D:::c. Unique_ID_Reverse_Fixer undoes
    ''' this exactly, unless the input already contained those marker strings.
    ''' </summary>
    Public Function Unique_ID_Fixer(ByVal strUniqueID As String) As String
        Dim strNewString As String

        strNewString = Replace(strUniqueID, """", ":::D:::")
        strNewString = Replace(strNewString, "'", ":::Q:::")
        Unique_ID_Fixer = strNewString

    End Function

    ''' <summary>
    ''' Inverse of Unique_ID_Fixer: a:::Q:::b:::D:::c becomes a'b"c again.
    ''' </summary>
    Public Function Unique_ID_Reverse_Fixer(ByVal strUniqueID As String) As String
        Dim strNewString As String

        strNewString = Replace(strUniqueID, ":::D:::", """")
        strNewString = Replace(strNewString, ":::Q:::", "'")
        Unique_ID_Reverse_Fixer = strNewString

    End Function

    ''' <summary>
    ''' Reads a field as Integer: DBNull gives 0, and any other value is converted implicitly, so
    ''' non-numeric text or an out-of-range number raises to the caller.
    ''' </summary>
    Public Function iDBInteger(ByVal IntegerValue As ADODB.Field) As Integer
        If IsDBNull(IntegerValue.Value) Then
            iDBInteger = 0
        Else
            iDBInteger = IntegerValue.Value
        End If
    End Function

    ''' <summary>
    ''' Returns True when some contact row has this Outlook entry ID, searching with Find from the
    ''' first row. An empty table gives False without searching, because MoveFirst would raise on
    ''' it. On any error it closes and reopens the contact index for iUserIndex and tries again.
    ''' iLoopNumber counts attempts from 1, and retries only happen while it is below 10, so there
    ''' are ten attempts before False is returned.
    ''' </summary>
    Public Function Does_Outlook_Contact_Exist(ByVal Outlook_EntryID As String, ByVal iUserIndex As Integer) As Boolean
        On Error GoTo Does_Outlook_Contact_Exist_Err
        Does_Outlook_Contact_Exist = False
        Dim iLoopNumber As Integer = 0

LookForEntryID:
        Dim MySearch As String
        With rstContactSyncDB
            iLoopNumber = iLoopNumber + 1
            If .RecordCount <> 0 Then
                .MoveFirst()
                MySearch = "Outlook_EntryID = " & Search_String_Quote_Fixer(Outlook_EntryID)
                .Find(MySearch)
                If Not .EOF Then
                    Does_Outlook_Contact_Exist = True
                Else
                    Does_Outlook_Contact_Exist = False
                    Exit Function
                End If
            Else
                Does_Outlook_Contact_Exist = False
                Exit Function
            End If
        End With
Does_Outlook_Contact_Exist_Exit:
        Exit Function

Does_Outlook_Contact_Exist_Err:
        If iLoopNumber < 10 Then
            Err.Clear()
            Call Close_Contact_Index()
            Call Open_Contact_Index(iUserIndex)
            ' Resume jumps back to the label above the With block, so iLoopNumber increments again
            ' and the search restarts on the freshly opened recordset.
            Resume LookForEntryID
        End If
        Does_Outlook_Contact_Exist = False
        Resume Does_Outlook_Contact_Exist_Exit

    End Function

    ''' <summary>
    ''' Logs off the shared ACTFM object and releases it; nothing happens when it is already
    ''' Nothing.
    ''' </summary>
    Public Sub Close_And_Clear_ACT_Database_Object()
        If ACTFM Is Nothing = False Then
            ACTFM.LogOff()
            ACTFM = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Upsert of a contact row, keyed on the contact ID through idxACT_Item_ID. A miss starts a new
    ''' row with AddNew, and either way every column is written before Update. ACT_Item_ID and
    ''' ACT_Contact_ID both receive the contact ID, which is the key Get_Outlook_Record seeks by.
    ''' Requery afterwards re-runs the open and moves the cursor to the first row, so callers must
    ''' not rely on the current row after this call.
    ''' </summary>
    Public Sub Update_Contacts_Sync_Data(ByVal ACTModificationDate As Date, ByVal strOutlookEntryID As String, ByVal DateOutlookModTime As Date, ByVal ACT_Contact_ID As String, ByVal ACT_Contact_Name As String, ByVal iSyncCounter As Integer, ByVal bolIncludeInSync As Boolean)
        On Error GoTo Update_Contacts_Sync_Data_Err
        Dim strError_Code As String = "43210A"
        rstContactSyncDB.Seek(ACT_Contact_ID, ADODB.SeekEnum.adSeekFirstEQ)
        If rstContactSyncDB.EOF = True Then
            rstContactSyncDB.AddNew()
        End If
        strError_Code = "43210C"
        rstContactSyncDB.Fields("ACT_Item_Update_Date").Value = ACTModificationDate
        strError_Code = "43210D"
        rstContactSyncDB.Fields("ACT_Contact_ID").Value = ACT_Contact_ID
        strError_Code = "43210D1"
        rstContactSyncDB.Fields("ACT_Item_ID").Value = ACT_Contact_ID
        strError_Code = "43210E"
        rstContactSyncDB.Fields("Outlook_EntryID").Value = strOutlookEntryID
        strError_Code = "43210G"
        rstContactSyncDB.Fields("Outlook_Update_Date").Value = DateOutlookModTime
        strError_Code = "43210H"
        rstContactSyncDB.Fields("Name").Value = ACT_Contact_Name
        rstContactSyncDB.Fields("SyncCounter").Value = iSyncCounter
        rstContactSyncDB.Fields("InSyncScope").Value = bolIncludeInSync
        rstContactSyncDB.Update()
        rstContactSyncDB.Requery()
Update_Contacts_Sync_Data_Exit:
        Exit Sub

Update_Contacts_Sync_Data_Err:
        ' The error text lists the values being written, so a failed save can be matched to its
        ' data in the log. The error is cleared and not passed on to the caller.
        PCRM_Status_Handling_Module("Error" & strError_Code & " update Sync Data. Error: " & Err.Description & vbCrLf & "ACT_Item_Update_Date: " & CStr(ACTModificationDate) & vbCrLf & "ACT_Contact_ID: " & ACT_Contact_ID & vbCrLf & "ACT_Contact_ID Fixed: " & ACT_Contact_ID & vbCrLf & "Outlook Entry ID: " & strOutlookEntryID & vbCrLf & "Outlook Update Date: " & CStr(DateOutlookModTime), True, 0)
        Err.Clear()
        GoTo Update_Contacts_Sync_Data_Exit

    End Sub

    ''' <summary>
    ''' Stamps only SyncCounter on an existing contact row. A missing row is left alone, and errors
    ''' are dropped without logging.
    ''' </summary>
    Public Sub Update_Contacts_Sync_Counter(ByVal ACT_Contact_ID As String, ByVal iSyncCounter As Integer)
        On Error GoTo Update_Contacts_Sync_Counter_Err
        Dim strError_Code As String = "43210A"
        rstContactSyncDB.Seek(ACT_Contact_ID, ADODB.SeekEnum.adSeekFirstEQ)
        If Not rstContactSyncDB.EOF = True Then
            rstContactSyncDB.Fields("SyncCounter").Value = iSyncCounter
            rstContactSyncDB.Update()
        End If
Update_Contacts_Sync_Counter_Exit:
        Exit Sub

Update_Contacts_Sync_Counter_Err:
        Resume Update_Contacts_Sync_Counter_Exit

    End Sub

    ''' <summary>
    ''' Seeks the activity row by ActivityId. If found, it fills the result like Get_Outlook_Record,
    ''' adding ACT_UniqueID and a null-safe ACT_ContactID, and stamps SyncCounter. If not found, it
    ''' inserts a placeholder row: an empty entry ID, ACT date T (now), Outlook date T plus one day,
    ''' an empty Name and the counter. It returns New_Record True with ACT_UniqueID and
    ''' ACT_ContactID unset. ACT_Contact_ID stays null in that row, which Check_For_Null later reads
    ''' as "".
    ''' </summary>
    Public Function Get_Activities_Record(ByRef ContactActivity As Act.Framework.Activities.Activity, ByVal iSyncCounter As Integer) As Outlook_ID_Record
        On Error GoTo Get_Activities_Record_Err
        Dim datCurrentDate As Date
        Dim strActivityOutlookEntryID As String
        Dim strActivityID As String = ContactActivity.ActivityId.ToString

        Get_Activities_Record = Nothing
        rstActivitiesSyncDB.Seek(strActivityID, ADODB.SeekEnum.adSeekFirstEQ)
        If (rstActivitiesSyncDB.EOF = False) Then
            strActivityOutlookEntryID = Trim(CStr(rstActivitiesSyncDB.Fields("Outlook_EntryID").Value))
        Else
            strActivityOutlookEntryID = ""
        End If
        If rstActivitiesSyncDB.EOF = False Then
            Get_Activities_Record.New_Record = False
            Get_Activities_Record.EntryID = Trim(CStr(rstActivitiesSyncDB.Fields("Outlook_EntryID").Value))
            Get_Activities_Record.ACT_ContactID = Check_For_Null(rstActivitiesSyncDB.Fields("ACT_Contact_ID"))
            Get_Activities_Record.ACT_UniqueID = CStr(rstActivitiesSyncDB.Fields("ACT_Item_ID").Value)
            If Not IsDBNull(rstActivitiesSyncDB.Fields("Outlook_Update_Date").Value) Then
                Get_Activities_Record.Outlook_Update_Date = CType(rstActivitiesSyncDB.Fields("Outlook_Update_Date").Value, Date)
            Else
                Get_Activities_Record.Outlook_Update_Date = System.DateTime.Now
                Get_Activities_Record.New_Record = True
            End If
            If Not IsDBNull(rstActivitiesSyncDB.Fields("ACT_Item_Update_Date").Value) Then
                Get_Activities_Record.ACT_Update_Date = CType(rstActivitiesSyncDB.Fields("ACT_Item_Update_Date").Value, Date)
            Else
                Get_Activities_Record.ACT_Update_Date = System.DateTime.Now
                Get_Activities_Record.New_Record = True
            End If
            rstActivitiesSyncDB.Fields("SyncCounter").Value = iSyncCounter
            Get_Activities_Record.ContactName = CStr(rstActivitiesSyncDB.Fields("Name").Value)
            rstActivitiesSyncDB.Update()
        Else
            datCurrentDate = Now()
            ' The Seek above has already ruled out an existing row with this ID, so AddNew cannot
            ' violate the primary key on ACT_Item_ID.
            rstActivitiesSyncDB.AddNew()
            rstActivitiesSyncDB.Fields("ACT_Item_ID").Value = strActivityID
            rstActivitiesSyncDB.Fields("Outlook_EntryID").Value = strActivityOutlookEntryID
            Get_Activities_Record.EntryID = strActivityOutlookEntryID
            rstActivitiesSyncDB.Fields("ACT_Item_Update_Date").Value = datCurrentDate
            rstActivitiesSyncDB.Fields("Outlook_Update_Date").Value = datCurrentDate.AddDays(1)
            rstActivitiesSyncDB.Fields("SyncCounter").Value = iSyncCounter
            rstActivitiesSyncDB.Fields("Name").Value = ""
            Get_Activities_Record.ContactName = ""
            rstActivitiesSyncDB.Update()
            ' Requery makes the new row visible to later Seek and Find calls in this run, and
            ' leaves the cursor on the first row.
            rstActivitiesSyncDB.Requery()
            ' In this branch the entry ID is always "", so a freshly inserted placeholder is
            ' always returned with New_Record True.
            If strActivityOutlookEntryID.Length = 0 Then
                Get_Activities_Record.New_Record = True
            End If
        End If
Get_Activities_Record_Exit:
        Exit Function
Get_Activities_Record_Err:
        PCRM_Status_Handling_Module("Error Get Activities Record. Error: " & Err.Description, True, 0)
        Resume Get_Activities_Record_Exit

    End Function

    ''' <summary>
    ''' Seek only: True when an activities row with this item ID exists. On error the result stays
    ''' at its default False after logging.
    ''' </summary>
    Public Function Does_Activity_Exist(ByVal strActivityID As String) As Boolean
        On Error GoTo Get_Activities_Record_Err

        rstActivitiesSyncDB.Seek(strActivityID, ADODB.SeekEnum.adSeekFirstEQ)
        If rstActivitiesSyncDB.EOF = False Then
            Return True
        Else
            Return False
        End If
Does_Activity_Exist_Exit:
        Exit Function

Get_Activities_Record_Err:
        PCRM_Status_Handling_Module("Error Does Activity Exist. Error: " & Err.Description, True, 0)
        Resume Does_Activity_Exist_Exit

    End Function

    ''' <summary>
    ''' Same lookup as Get_Activities_Record, but on the tasks table, with the key passed in as
    ''' text. A newly inserted placeholder row also stores strContactUniqueID in ACT_Contact_ID.
    ''' Found rows get SyncCounter stamped, and a new row is returned with New_Record True because
    ''' its entry ID is empty.
    ''' </summary>
    Public Function Get_Tasks_Record(ByVal strACT_Unique_ID As String, ByVal strContactUniqueID As String, ByVal iSyncCounter As Integer) As Outlook_ID_Record
        On Error GoTo Get_Tasks_Record_Err
        Dim datCurrentDate As Date
        Dim strTasksOutlookEntryID As String
        Get_Tasks_Record = Nothing

        rstTasksSyncDB.Seek(strACT_Unique_ID, ADODB.SeekEnum.adSeekFirstEQ)

        If rstTasksSyncDB.EOF = False Then
            strTasksOutlookEntryID = Trim(CStr(rstTasksSyncDB.Fields("Outlook_EntryID").Value))
        Else
            strTasksOutlookEntryID = ""
        End If

        If rstTasksSyncDB.EOF = False Then
            Get_Tasks_Record.New_Record = False
            Get_Tasks_Record.EntryID = Trim(CStr(rstTasksSyncDB.Fields("Outlook_EntryID").Value))

            Get_Tasks_Record.ACT_ContactID = Check_For_Null(rstTasksSyncDB.Fields("ACT_Contact_ID"))
            Get_Tasks_Record.ACT_UniqueID = CStr(rstTasksSyncDB.Fields("ACT_Item_ID").Value)
            If Not IsDBNull(rstTasksSyncDB.Fields("Outlook_Update_Date").Value) Then
                Get_Tasks_Record.Outlook_Update_Date = CType(rstTasksSyncDB.Fields("Outlook_Update_Date").Value, Date)
            Else
                Get_Tasks_Record.Outlook_Update_Date = System.DateTime.Now
                Get_Tasks_Record.New_Record = True
            End If
            If Not IsDBNull(rstTasksSyncDB.Fields("ACT_Item_Update_Date").Value) Then
                Get_Tasks_Record.ACT_Update_Date = CType(rstTasksSyncDB.Fields("ACT_Item_Update_Date").Value, Date)
            Else
                Get_Tasks_Record.ACT_Update_Date = System.DateTime.Now
                Get_Tasks_Record.New_Record = True
            End If
            Get_Tasks_Record.ContactName = CStr(rstTasksSyncDB.Fields("Name").Value)
            rstTasksSyncDB.Fields("SyncCounter").Value = iSyncCounter
            rstTasksSyncDB.Update()
        Else
            datCurrentDate = Now()
            rstTasksSyncDB.AddNew()
            rstTasksSyncDB.Fields("ACT_Item_ID").Value = strACT_Unique_ID
            rstTasksSyncDB.Fields("ACT_Contact_ID").Value = strContactUniqueID
            rstTasksSyncDB.Fields("Outlook_EntryID").Value = strTasksOutlookEntryID
            Get_Tasks_Record.EntryID = strTasksOutlookEntryID
            rstTasksSyncDB.Fields("ACT_Item_Update_Date").Value = datCurrentDate
            rstTasksSyncDB.Fields("Outlook_Update_Date").Value = datCurrentDate.AddDays(1)
            rstTasksSyncDB.Fields("Name").Value = ""
            Get_Tasks_Record.ContactName = ""
            rstTasksSyncDB.Fields("SyncCounter").Value = iSyncCounter
            rstTasksSyncDB.Update()
            rstTasksSyncDB.Requery()
            If strTasksOutlookEntryID.Length = 0 Then
                Get_Tasks_Record.New_Record = True
            End If
        End If
Get_Tasks_Record_Exit:
        Exit Function
Get_Tasks_Record_Err:
        PCRM_Status_Handling_Module("Error Get Activities Record. Error: " & Err.Description, True, 0)
        Resume Get_Tasks_Record_Exit

    End Function

    ''' <summary>
    ''' Seek only: True when a tasks row with this item ID exists; errors are logged and give False.
    ''' </summary>
    Public Function Does_Task_Exist(ByVal strACT_Unique_ID As String) As Boolean
        On Error GoTo Does_Task_Exist_Err

        rstTasksSyncDB.Seek(strACT_Unique_ID, ADODB.SeekEnum.adSeekFirstEQ)
        If rstTasksSyncDB.EOF = False Then
            Return True
        Else
            Return False
        End If
Does_Task_Exist_Exit:
        Exit Function

Does_Task_Exist_Err:
        PCRM_Status_Handling_Module("Error Get Activities Record. Error: " & Err.Description, True, 0)
        Resume Does_Task_Exist_Exit

    End Function

    ''' <summary>
    ''' Updates an existing activities row only. It never inserts, so the row must already exist,
    ''' for example from Get_Activities_Record. An empty entry ID is logged as non-fatal with the
    ''' caller's iWhere code, but it is still written. Name is only overwritten when strContactName
    ''' is not empty, so a known name survives a later call that passes "".
    ''' </summary>
    Public Sub Update_Activities_Sync_Data(ByVal ACTModificationDate As Date, ByVal strOutlookEntryID As String, ByVal DateOutlookModTime As Date, ByVal ACT_Contact_ID As String, ByVal strActivityUniqueID As String, ByVal strRegarding As String, ByVal strContactName As String, ByVal iSyncData As Integer, ByVal iWhere As Integer)
        On Error GoTo Update_Activities_Sync_Data_Err

        If strOutlookEntryID.Length = 0 Then
            PCRM_Status_Handling_Module("Non-Fatal Error: Error on Update Activities Sync Data. Outlook Entry ID is empty. Source: " & CStr(iWhere), True, 0)
        End If

        rstActivitiesSyncDB.Seek(strActivityUniqueID)
        If Not rstActivitiesSyncDB.EOF Then
            rstActivitiesSyncDB.Fields("ACT_Item_Update_Date").Value = ACTModificationDate
            rstActivitiesSyncDB.Fields("Outlook_EntryID").Value = strOutlookEntryID
            rstActivitiesSyncDB.Fields("Outlook_Update_Date").Value = DateOutlookModTime
            rstActivitiesSyncDB.Fields("Regarding").Value = strRegarding
            If Len(strContactName) > 0 Then
                rstActivitiesSyncDB.Fields("Name").Value = strContactName
            End If
            rstActivitiesSyncDB.Fields("SyncCounter").Value = iSyncData
            rstActivitiesSyncDB.Update()
            ' Requery refreshes the keyset after the save and moves the cursor to the first row.
            rstActivitiesSyncDB.Requery()
        End If
Update_Activities_Sync_Data_Exit:
        Exit Sub

Update_Activities_Sync_Data_Err:
        PCRM_Status_Handling_Module("Error update Sync Activities Data. Error: " & Err.Description, True, 0)
        Resume Update_Activities_Sync_Data_Exit

    End Sub

    ''' <summary>
    ''' Stamps only SyncCounter on an existing activities row; a missing row is left alone.
    ''' </summary>
    Public Sub Update_Calendar_Sync_Counter(ByVal strActivityUniqueID As String, ByVal iSyncData As Integer)
        On Error GoTo Update_Activities_Sync_Data_Err

        rstActivitiesSyncDB.Seek(strActivityUniqueID)
        If Not rstActivitiesSyncDB.EOF Then
            rstActivitiesSyncDB.Fields("SyncCounter").Value = iSyncData
            rstActivitiesSyncDB.Update()
            rstActivitiesSyncDB.Requery()
        End If
Update_Activities_Sync_Data_Exit:
        Exit Sub

Update_Activities_Sync_Data_Err:
        PCRM_Status_Handling_Module("Error update Sync Activities Data. Error: " & Err.Description, True, 0)
        Resume Update_Activities_Sync_Data_Exit

    End Sub

    ''' <summary>
    ''' Tasks counterpart of Update_Activities_Sync_Data: it updates an existing row only and logs
    ''' an empty entry ID as non-fatal. Unlike the activities version, Name is written every time,
    ''' so an empty strContactName clears the stored name.
    ''' </summary>
    Public Sub Update_Tasks_Sync_Data(ByVal ACTModificationDate As Date, ByVal strOutlookEntryID As String, ByVal DateOutlookModTime As Date, ByVal ACT_Contact_ID As String, ByVal strActivityUniqueID As String, ByVal strRegarding As String, ByVal strContactName As String, ByVal iSyncData As Integer, ByVal iWhereFrom As Integer)
        On Error GoTo Update_Tasks_Sync_Data_Err

        If strOutlookEntryID.Length = 0 Then
            PCRM_Status_Handling_Module("Non-Fatal Error: Error on Update Tasks Sync Data. Outlook Entry ID is empty. Source: " & CStr(iWhereFrom), True, 0)
        End If
        rstTasksSyncDB.Seek(strActivityUniqueID)
        If Not rstTasksSyncDB.EOF Then
            rstTasksSyncDB.Fields("ACT_Item_Update_Date").Value = ACTModificationDate
            rstTasksSyncDB.Fields("Outlook_EntryID").Value = strOutlookEntryID
            rstTasksSyncDB.Fields("Outlook_Update_Date").Value = DateOutlookModTime
            rstTasksSyncDB.Fields("Regarding").Value = strRegarding
            rstTasksSyncDB.Fields("Name").Value = strContactName
            rstTasksSyncDB.Fields("SyncCounter").Value = iSyncData
            rstTasksSyncDB.Update()
            rstTasksSyncDB.Requery()
        End If
Update_Tasks_Sync_Data_Exit:
        Exit Sub

Update_Tasks_Sync_Data_Err:
        PCRM_Status_Handling_Module("Error update Sync Tasks Data. Error: " & Err.Description, True, 0)
        Resume Update_Tasks_Sync_Data_Exit

    End Sub

    ''' <summary>
    ''' Stamps only SyncCounter on an existing tasks row; a missing row is left alone, and errors
    ''' are logged.
    ''' </summary>
    Public Sub Update_Tasks_Sync_Counter(ByVal strActivityUniqueID As String, ByVal iSyncData As Integer)
        On Error GoTo Update_Tasks_Sync_Data_Err

        rstTasksSyncDB.Seek(strActivityUniqueID)
        If Not rstTasksSyncDB.EOF Then
            rstTasksSyncDB.Fields("SyncCounter").Value = iSyncData
            rstTasksSyncDB.Update()
            rstTasksSyncDB.Requery()
        End If
Update_Tasks_Sync_Data_Exit:
        Exit Sub

Update_Tasks_Sync_Data_Err:
        PCRM_Status_Handling_Module("Error update Sync Tasks Counter. Error: " & Err.Description, True, 0)
        Resume Update_Tasks_Sync_Data_Exit

    End Sub

    ''' <summary>
    ''' Resets User_Database_Settings to a single empty slot with a count of 0, then loads the Users
    ''' row whose ACT_Item_ID equals the user ID on the main form. When it is found, the count
    ''' becomes 1 and slot 0 receives the folder entry and store IDs and table names, with nulls
    ''' turned into "". When it is not found, the count stays 0 and a message box is shown. Only one
    ''' user is loaded, so 0 is the only index later routines can use. rstUsers is left open.
    ''' </summary>
    Public Sub Populate_User_Settings_Array_With_Folder_Info_Only()
        On Error GoTo Populate_User_Settings_Array_Err
        Total_User_Database_Settings = 0
        ReDim User_Database_Settings(0)
        If rstUsers Is Nothing Then
            rstUsers = New ADODB.Recordset
        End If
        Call Open_Records("Users", ADODB.CursorLocationEnum.adUseServer, "Process Users", rstUsers)
        With rstUsers
            ' On the Users table the index is named ACT_Item_ID itself, not with the idx prefix
            ' the sync tables use.
            .Index = "ACT_Item_ID"
            .Seek(frmMainInterface.txtCurrentUserID.Text)
            If Not .EOF Then
                Total_User_Database_Settings = Total_User_Database_Settings + 1
                ' With the count at 1, ReDim Preserve keeps the upper bound at 0, so the single
                ' slot created above is the one filled.
                ReDim Preserve User_Database_Settings(Total_User_Database_Settings - 1)
                User_Database_Settings(Total_User_Database_Settings - 1).bolMounted_Folders = False
                User_Database_Settings(Total_User_Database_Settings - 1).strContactFolderEntryID = Check_For_Null(.Fields("Contact_Folder_EntryID"))
                User_Database_Settings(Total_User_Database_Settings - 1).strContactFolderStoreID = Check_For_Null(.Fields("Contact_Folder_StoreID"))
                User_Database_Settings(Total_User_Database_Settings - 1).User_Contacts_Database = Check_For_Null(.Fields("User_Contacts_Database"))
                User_Database_Settings(Total_User_Database_Settings - 1).strMeetingsCallsFolderEntryID = Check_For_Null(.Fields("Calendar_Folder_EntryID"))
                User_Database_Settings(Total_User_Database_Settings - 1).strMeetingsCallsFolderStoreID = Check_For_Null(.Fields("Calendar_Folder_StoreID"))
                User_Database_Settings(Total_User_Database_Settings - 1).strActivitiesDatabaseName = Check_For_Null(.Fields("User_Activities_Database"))
                User_Database_Settings(Total_User_Database_Settings - 1).strTasksFolderEntryID = Check_For_Null(.Fields("Todo_Folder_EntryID"))
                User_Database_Settings(Total_User_Database_Settings - 1).strTasksFolderStoreID = Check_For_Null(.Fields("Todo_Folder_StoreID"))
                User_Database_Settings(Total_User_Database_Settings - 1).strTasksDatabaseName = Check_For_Null(.Fields("User_Tasks_Database"))
            Else
                MsgBox("Error on PopulateUserSettings. No User Settings Found.Contact support.")

            End If
        End With
Populate_User_Settings_Array_Exit:
        Exit Sub

Populate_User_Settings_Array_Err:
        MsgBox("Error:  on Populate_User_Settings_Array_With_Folder_Info_Only. Error: " & Err.Description)
        Resume Populate_User_Settings_Array_Exit

    End Sub

    ''' <summary>
    ''' Parses the user's File-As template into FileAsBuildStructure. Each [name] token becomes one
    ''' entry holding "[name]", the bare name, and the whole enclosing &lt;...&gt; group. For
    ''' example, &lt;[First] &gt;&lt;[Last]&gt; gives "[First]", "First", "&lt;[First] &gt;" and
    ''' then "[Last]", "Last", "&lt;[Last]&gt;", with Total_Build_Items set to 2. A [ with no
    ''' closing ] logs Syntax Error 4 and returns False. A template with no [ returns True with zero
    ''' items.
    ''' </summary>
    Public Function Construct_FileAs_Structure(ByVal iUserIndex As Integer) As Boolean
        Dim iStartLocation As Integer
        Dim iEndLocation As Integer

        Dim iStartBracket As Integer
        Dim iEndBracket As Integer
        Dim strFileAsString As String
        Try
            strFileAsString = User_Database_Settings(iUserIndex).strUserFileasBuildString
            ReDim FileAsBuildStructure(0)
            Total_Build_Items = 0
            iStartLocation = InStr(1, strFileAsString, "[")
            Do Until iStartLocation = 0
                ' The closing ] is searched from the [ itself, so the token runs to the first ]
                ' after it.
                iEndLocation = InStr(iStartLocation, strFileAsString, "]")
                If iEndLocation > 0 Then 'found one
                    iStartBracket = iStartLocation
                    ' This walks left to find the "<" and right to find the ">". A "[" with no "<"
                    ' before it makes Mid raise at position 0, and a "]" with no ">" after it raises
                    ' past the end, so the run ends with Syntax Error 5.
                    Do While Not Mid(strFileAsString, iStartBracket, 1) = "<"
                        iStartBracket = iStartBracket - 1
                    Loop
                    iEndBracket = iEndLocation
                    Do While Not Mid(strFileAsString, iEndBracket, 1) = ">"
                        iEndBracket = iEndBracket + 1
                        If iEndBracket > Len(strFileAsString) Then Throw New ArgumentOutOfRangeException("iEndBracket")
                    Loop

                    Try
                        Total_Build_Items = Total_Build_Items + 1
                        ' The array's upper bound equals the count, so entries occupy indices 0 to
                        ' Total_Build_Items - 1 and one spare slot stays empty at the end.
                        ReDim Preserve FileAsBuildStructure(Total_Build_Items)
                        FileAsBuildStructure(Total_Build_Items - 1).strACTVariableString = Mid(strFileAsString, iStartLocation, iEndLocation - iStartLocation + 1)
                        ' Every [ and ] is stripped, not just the outer pair, so a token like
                        ' [a[b] yields the name ab.
                        FileAsBuildStructure(Total_Build_Items - 1).strACTVariable = Replace(FileAsBuildStructure(Total_Build_Items - 1).strACTVariableString, "[", "")
                        FileAsBuildStructure(Total_Build_Items - 1).strACTVariable = Replace(FileAsBuildStructure(Total_Build_Items - 1).strACTVariable, "]", "")
                        FileAsBuildStructure(Total_Build_Items - 1).strACTFullVariableString = Mid(strFileAsString, iStartBracket, iEndBracket - iStartBracket + 1)
                    Catch e As Exception
                        PCRM_Status_Handling_Module("Syntax Error 3 on creation of variable array.", True, 0)
                        Return False
                    End Try
                Else
                    PCRM_Status_Handling_Module("Syntax Error 4 on creation of variable array.", True, 0)
                    Return False
                End If
                ' The next search starts at the ] just consumed, so tokens are read left to right
                ' without overlap.
                iStartLocation = InStr(iEndLocation, strFileAsString, "[")
            Loop
        Catch e As Exception
            PCRM_Status_Handling_Module("Syntax Error 5 on creation of variable array.", True, 0)
            Return False
        End Try


        Return True
    End Function

    ''' <summary>
    ''' Loads the current user's Users row into slot 0 through
    ''' Copy_User_Record_To_User_Record_Array, replacing whatever the array held. It then sets
    ''' SyncCounter on every row of the contacts, activities and tasks tables to the counters stored
    ''' for the user. For a contacts table T and a stored counter of 7, the statement is UPDATE T
    ''' SET T.SyncCounter = 7. Errors are logged, and the settings recordset is closed.
    ''' </summary>
    Public Sub Set_Counters_The_Same_As_User()
        On Error GoTo Err_Set_Counters_The_Same_As_User
        Dim rstUserSettings As New ADODB.Recordset
        Call Open_Records("Users", ADODB.CursorLocationEnum.adUseServer, "Process Users", rstUserSettings)
        Dim strSearchString As String = frmMainInterface.txtCurrentUserID.Text
        Dim strStrongUpdateSQLQuery As String

        With rstUserSettings
            .Index = "ACT_Item_ID"
            .Seek(strSearchString, ADODB.SeekEnum.adSeekFirstEQ)
        End With
        ' ReDim here gives the array two slots (indices 0 and 1), and only slot 0 is filled.
        ReDim User_Database_Settings(1)
        Call Copy_User_Record_To_User_Record_Array(0, rstUserSettings)
        ' The Users recordset is closed before the UPDATE statements run, so it is not holding the
        ' database while they execute.
        Call Close_Records(rstUserSettings)

        strStrongUpdateSQLQuery = "UPDATE " & User_Database_Settings(0).User_Contacts_Database & " SET " & User_Database_Settings(0).User_Contacts_Database & ".SyncCounter = " & User_Database_Settings(0).iContactSyncCounter
        Call Act_On_Records(strStrongUpdateSQLQuery, "Set Contact Counters to User")

        strStrongUpdateSQLQuery = "UPDATE " & User_Database_Settings(0).strActivitiesDatabaseName & " SET " & User_Database_Settings(0).strActivitiesDatabaseName & ".SyncCounter = " & User_Database_Settings(0).iCalendarSyncCounter
        Call Act_On_Records(strStrongUpdateSQLQuery, "Set Activities Counters to User")

        strStrongUpdateSQLQuery = "UPDATE " & User_Database_Settings(0).strTasksDatabaseName & " SET " & User_Database_Settings(0).strTasksDatabaseName & ".SyncCounter = " & User_Database_Settings(0).iTasksSyncCounter
        Call Act_On_Records(strStrongUpdateSQLQuery, "Set Tasks Counters to User")

Err_Set_Counters_The_Same_As_User_Exit:
        Exit Sub

Err_Set_Counters_The_Same_As_User:
        Call PCRM_Status_Handling_Module("Error: Could not reset the user index counters. Err: " & Err.Description, True, 0)
        Call Close_Records(rstUserSettings)
        GoTo Err_Set_Counters_The_Same_As_User_Exit
    End Sub

    ''' <summary>
    ''' The quoted literal for an ADO Find criterion such as "Outlook_EntryID = " & the result: the
    ''' value in single quotes, with each quote inside it doubled.
    ''' </summary>
    Public Function Search_String_Quote_Fixer(ByVal strSearch As String) As String
        ' Appending "" turns a Nothing argument into an empty string, so Nothing yields the
        ' criterion literal ''.
        Return "'" & Replace(strSearch & "", "'", "''") & "'"
    End Function

    ''' <summary>
    ''' Writes a new updater date to the user's row: with bit 1 of iWhich the contacts date
    ''' (Conversion_Date), with bit 2 the activities date (ActivitiesUpdaterDate). When that user is
    ''' on screen, the form's contacts date follows, so saving the user's settings keeps it.
    ''' </summary>
    Public Sub Update_Conversion_Date_For_User(ByVal strUserID As String, ByVal dNew As Date, ByVal iWhich As Updater_DB_Contacts)
        Dim rstUser As New ADODB.Recordset
        ' If the Users table cannot be opened, the routine exits without changing the database or
        ' the form.
        If Open_Records("Users", ADODB.CursorLocationEnum.adUseServer, "Update Conversion Date For User", rstUser) <> 1 Then Exit Sub
        rstUser.Index = "ACT_Item_ID"
        rstUser.Seek(strUserID, ADODB.SeekEnum.adSeekFirstEQ)
        If Not rstUser.EOF Then
            ' iWhich is tested with bitwise And; with both flags set, both columns receive dNew in
            ' the same Update.
            If iWhich And Updater_DB_Contacts.Update_Contacts_Date Then rstUser.Fields("Conversion_Date").Value = dNew
            If iWhich And Updater_DB_Contacts.Update_Activities_Date Then rstUser.Fields("ActivitiesUpdaterDate").Value = dNew
            rstUser.Update()
        End If
        Close_Records(rstUser)
        ' The on-screen date follows whenever the contacts flag is set and this user is displayed,
        ' whether or not the Seek found the row.
        If (iWhich And Updater_DB_Contacts.Update_Contacts_Date) <> 0 AndAlso frmMainInterface IsNot Nothing AndAlso frmMainInterface.txtCurrentUserID.Text = strUserID Then
            frmMainInterface.dContactUpdaterDate.Value = dNew
        End If
    End Sub

End Module
