Option Strict Off
Option Explicit On

Imports Act.Framework.ActInterfaces
Imports Act.Framework.Contacts
Imports Act.Framework.Notes
Imports Act.Framework.Opportunities
Imports System.Globalization

Partial Module Outlook_Modules

#Region "Outlook Contacts Functions"

    '----------This adds a new Outlook Contact to the ACT Database
    Private Sub Add_Outlook_Contact_To_ACT_Database(ByVal strOutlookEntryID As String, ByVal iUserIndex As Integer)
        'Was getting locking problems this tries to fix?
        On Error Resume Next
        Dim TempContact As Object
        Dim ACTContact As Act.Framework.Contacts.Contact
        ' A failed lookup exits quietly before anything is created in ACT, so a missing or
        ' unreachable Outlook item leaves both sides untouched.
        TempContact = gOutlookNamespace.GetItemFromID(strOutlookEntryID)
        If (Err.Number <> 0) Then
            Err.Clear()
            Exit Sub
        End If
        On Error GoTo Add_Outlook_Contact_To_ACT_Database_Error
        ' The wrapper is created once and kept in outContact, so later calls only point it at a
        ' new item.
        If outContact Is Nothing Then
            outContact = CreateObject("PCRM44.PCRM44ContactItem")
        End If
        outContact.item = TempContact
        '' THIS WORKS
        ACTContact = ACTFM.Contacts.CreateContact
        ' The new ACT contact is saved empty first; its ID is read afterwards for the Outlook item
        ' and the sync record.
        ACTContact.Update()
        Process_Contact_From_Outlook_To_ACT(ACTContact, TempContact, iUserIndex)
#Region "Insert ACT Contact Unique ID from 123 Sync table into Outlook Contact"
        ' Writing the ACT ID into BillingInformation lets the Outlook item carry its pairing to
        ' the ACT contact.
        outContact.BillingInformation = ACTContact.ID.ToString
        ' Saving before the sync record is written means the recorded Outlook modification time is
        ' the one after this write.
        outContact.save()
#End Region

        If User_Database_Settings(iUserIndex).iFilteringType = ContactFilterType.ConvertGroupsOnly Then
            Add_ACT_Contact_To_Group(ACTContact, User_Database_Settings(iUserIndex).strGroupID)
        End If

#Region "Insert New Outlook Contact ID Into User Specific Contacts DB"
        ' Both sides' modification times are stored with the pairing, as they stand right after
        ' this add.
        Update_Contacts_Sync_Data(ACTContact.LastModified, outContact.EntryID, outContact.LastModificationTime, ACTContact.ID.ToString, outContact.Fileas, User_Database_Settings(iUserIndex).iContactSyncCounter, User_Database_Settings(iUserIndex).bolSyncContacts)
#End Region

Add_Outlook_Contact_To_ACT_Database_Exit:
        Exit Sub
' Any error after this point is reported, and the ACT contact created above is removed again, so
' the Outlook contact stays unpaired and is added at the next run instead of leaving a duplicate.
Add_Outlook_Contact_To_ACT_Database_Error:
        PCRM_Status_Handling_Module("Error on adding Outlook contact to ACT!. Error: " & Err.Description, True, 0)
        If ACTContact IsNot Nothing Then ACTContact.Delete()
        Resume Add_Outlook_Contact_To_ACT_Database_Exit
    End Sub

#End Region

#Region "Get Outlook Default Folders"
    Public Sub Get_Outlook_Default_Folders()
        On Error GoTo lblErrorHandler

        If Start_Outlook("", "") = False Then
            MsgBox("Cannot start Outlook. Exiting...")
            Exit Sub
        End If

        Dim tmpDefaultUser As Object
        Dim Get_Default_Folder_Step As String
        ' The step code is shown in the error message at the handler, so it tells which lookup
        ' failed.
        Get_Default_Folder_Step = "90005"
        ' Errors are ignored here so a failed default-folder lookup falls through to the
        ' shared-folder attempt instead of the handler.
        On Error Resume Next
        Err.Clear()

        'First try to obtain the default Contacts folder
        '----Calendar is olFolderCalendar or 9
        '----Contacts is olFolderContacts or 10
        '----tasks is olFolderTasks or 13
        Dim tmpFolder As Object
        tmpFolder = gOutlookNamespace.GetDefaultFolder(olFolderContacts)
        Get_Default_Folder_Step = "90006"

        ' Folder type 10 is Contacts; the second attempt asks for the current user's shared
        ' default folder.
        If tmpFolder Is Nothing Then
            Err.Clear()
            ' We didn't get it the easy way, so we must have a shared account

            ' First, we need to know the username of the account owner
            Get_Default_Folder_Step = "90007"
            tmpDefaultUser = gOutlookNamespace.CurrentUser
            Get_Default_Folder_Step = "90008"
            tmpDefaultUser.Resolve()
            ' Now use the method designed for this purpose...
            tmpFolder = gOutlookNamespace.GetSharedDefaultFolder(tmpDefaultUser, 10)
            Get_Default_Folder_Step = "90009"
        End If
        Get_Default_Folder_Step = "900010"

        ' Both attempts failed, so the method stops before the Users row is written.
        If tmpFolder Is Nothing Then
            Err.Clear()
            MsgBox("Failed to setup default contacts folder! Contact 123 Synchronizer Support.")
            Exit Sub
        End If

        ' Errors are handled by the handler again once a usable folder is held.
        On Error GoTo lblErrorHandler

        Get_Default_Folder_Step = "900012"
        ' Got it?
        'Now set Outlook Contact folder path to store to read ACT database from folder
        Dim Outlook_Contacts_Folder_EntryID As String
        Dim Outlook_Contacts_Folder_StoreID As String
        Outlook_Contacts_Folder_EntryID = tmpFolder.EntryID
        Outlook_Contacts_Folder_StoreID = tmpFolder.StoreID
        Get_Default_Folder_Step = "900015"

        'Now do the same for Tasks
        On Error Resume Next
        Err.Clear()

        ' A failed lookup leaves Nothing here, not the folder found before.
        tmpFolder = Nothing
        tmpFolder = gOutlookNamespace.GetDefaultFolder(olFolderTasks)
        Get_Default_Folder_Step = "900016"

        If tmpFolder Is Nothing Then
            Err.Clear()
            ' We didn't get it the easy way, so we must have a shared account

            ' First, we need to know the username of the account owner
            Get_Default_Folder_Step = "900017"
            tmpDefaultUser = gOutlookNamespace.CurrentUser
            Get_Default_Folder_Step = "900018"
            tmpDefaultUser.Resolve()
            ' Now use the method designed for this purpose...
            tmpFolder = gOutlookNamespace.GetSharedDefaultFolder(tmpDefaultUser, 13)
            Get_Default_Folder_Step = "900019"
        End If
        Get_Default_Folder_Step = "900020"

        If tmpFolder Is Nothing Then
            Err.Clear()
            MsgBox("Failed to setup tasks folder! Contact 123 Synchronizer Support.")
            Exit Sub
        End If

        On Error GoTo lblErrorHandler

        Get_Default_Folder_Step = "900022"
        ' Got it?
        'Now set Outlook Task folder path to store to read ACT database from folder
        Dim Outlook_Tasks_Folder_EntryID As String
        Dim Outlook_Tasks_Folder_StoreID As String
        Outlook_Tasks_Folder_EntryID = tmpFolder.EntryID
        Outlook_Tasks_Folder_StoreID = tmpFolder.StoreID
        Get_Default_Folder_Step = "900025"

        'Now do the same for Calendar
        On Error Resume Next
        Err.Clear()

        ' A failed lookup leaves Nothing here, not the folder found before.
        tmpFolder = Nothing
        tmpFolder = gOutlookNamespace.GetDefaultFolder(olFolderCalendar)
        Get_Default_Folder_Step = "900026"

        If tmpFolder Is Nothing Then
            Err.Clear()
            ' We didn't get it the easy way, so we must have a shared account

            ' First, we need to know the username of the account owner
            Get_Default_Folder_Step = "900027"
            tmpDefaultUser = gOutlookNamespace.CurrentUser
            Get_Default_Folder_Step = "900028"
            tmpDefaultUser.Resolve()
            ' Now use the method designed for this purpose...
            tmpFolder = gOutlookNamespace.GetSharedDefaultFolder(tmpDefaultUser, 9)
            Get_Default_Folder_Step = "900029"
        End If
        Get_Default_Folder_Step = "900030"

        If tmpFolder Is Nothing Then
            Err.Clear()
            MsgBox("Failed to setup Calendar folder! Contact 123 Synchronizer Support.")
            Exit Sub
        End If

        On Error GoTo lblErrorHandler

        Get_Default_Folder_Step = "900032"
        ' Got it?
        'Now set Outlook Calendar folder path to store to read ACT database from folder
        Dim Outlook_Calendar_Folder_EntryID As String
        Dim Outlook_Calendar_Folder_StoreID As String
        Outlook_Calendar_Folder_EntryID = tmpFolder.EntryID
        Outlook_Calendar_Folder_StoreID = tmpFolder.StoreID
        'Now save the three items into the Users table
        Get_Default_Folder_Step = "900035-32"

        Dim rstUsers As ADODB.Recordset
        rstUsers = New ADODB.Recordset
        ' A server-side cursor is opened because ADO's Index and Seek need one.
        Open_Records("Users", ADODB.CursorLocationEnum.adUseServer, "Set Outlook Default Folders", rstUsers)
        With rstUsers
            .Index = "ACT_Item_ID"

            .Seek(frmMainInterface.txtCurrentUserID.Text)
            ' If no Users row matches the current user ID, nothing is saved and no message is
            ' shown.
            If (.EOF = False) Then
                ' All three folders go into one Update, so this write never holds only some of
                ' them.
                .Fields("Contact_Folder_EntryID").Value = Outlook_Contacts_Folder_EntryID
                .Fields("Contact_Folder_StoreID").Value = Outlook_Contacts_Folder_StoreID
                'User_Contacts_Database
                .Fields("User_Contacts_Database").Value = "SyncContacts_User1"

                .Fields("Todo_Folder_EntryID").Value = Outlook_Tasks_Folder_EntryID
                .Fields("Todo_Folder_StoreID").Value = Outlook_Tasks_Folder_StoreID
                'User_Tasks_Database
                .Fields("User_Tasks_Database").Value = "User1_Tasks"

                .Fields("Calendar_Folder_EntryID").Value = Outlook_Calendar_Folder_EntryID
                .Fields("Calendar_Folder_StoreID").Value = Outlook_Calendar_Folder_StoreID
                'User_Activities_Database
                .Fields("User_Activities_Database").Value = "User1_Activities"

                .Update()
                .Requery()
            End If

        End With

        Close_Records(rstUsers)
lblExitHere:
        Exit Sub

lblErrorHandler:
        MsgBox("Error: " & Get_Default_Folder_Step & " on Get_And_Set_Default_Outlook_Folders. Error: " & Err.Description)
        Close_Records(rstUsers)
        Resume lblExitHere

    End Sub

    Public Function Does_Task_Exist_By_EntryID(ByVal strEntryID As String) As Boolean
        On Error GoTo Does_Task_Exist_By_EntryID_Error

        Dim rstMySQL As Object
        Dim myFilterString As String
        '---Filter the table based on the passed item
        myFilterString = "Outlook_EntryID = " & Search_String_Quote_Fixer(Trim(strEntryID))

        ' This is the shared tasks recordset, so Find moves its current record for every other
        ' user of it.
        rstMySQL = rstTasksSyncDB
        With rstMySQL
            ' Find searches forward from the current record, so it starts at the first row to
            ' cover the whole table; an empty recordset is already at BOF.
            If .bof = False Then
                .movefirst()
            End If
            .Find(myFilterString)
            ' Find leaves the recordset at EOF when no row matches.
            If .EOF = False Then
                Does_Task_Exist_By_EntryID = True
            Else
                Does_Task_Exist_By_EntryID = False
            End If
        End With
        rstMySQL = Nothing
Does_Task_Exist_By_EntryID_Exit:
        Exit Function
Does_Task_Exist_By_EntryID_Error:
        ' The error path returns False, so a failed search reads the same as "not synced".
        PCRM_Status_Handling_Module("Error on Does_Task_Exist_By_EntryID. Error: " & Err.Description, True, 0)
        Resume Does_Task_Exist_By_EntryID_Exit

    End Function

    Public Function Does_Calendar_Exist_By_EntryID(ByVal strEntryID As String) As Boolean
        On Error GoTo Does_Task_Exist_By_EntryID_Error

        Dim rstMySQL As Object
        Dim myFilterString As String
        '---Filter the table based on the passed item
        myFilterString = "Outlook_EntryID = " & Search_String_Quote_Fixer(Trim(strEntryID))

        ' This is the shared activities recordset; its current record moves in the same way.
        rstMySQL = rstActivitiesSyncDB
        With rstMySQL
            If .bof = False Then
                .movefirst()
            End If
            .Find(myFilterString)
            If .EOF = False Then
                Does_Calendar_Exist_By_EntryID = True
            Else
                Does_Calendar_Exist_By_EntryID = False
            End If
        End With
        rstMySQL = Nothing
Does_Task_Exist_By_EntryID_Exit:

        Exit Function
Does_Task_Exist_By_EntryID_Error:
        PCRM_Status_Handling_Module("Error on Does_Task_Exist_By_EntryID. Error: " & Err.Description, True, 0)
        Resume Does_Task_Exist_By_EntryID_Exit

    End Function

#End Region


End Module
