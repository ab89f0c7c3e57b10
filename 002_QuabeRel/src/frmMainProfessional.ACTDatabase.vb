' Connects the form to an ACT! database picked in an open-file dialog and rebuilds the local
' settings for it. When a .pad file is chosen, OpenFileDialog1_FileOk asks whether full
' synchronization is wanted and passes the answer to
' Open_New_ACT_Database_Login_And_Set_All_Fields. That function logs in and saves the database
' path, the encrypted admin credentials and the current user's ACT ID in Database_Setting. It then
' empties Users and Field_Match and calls Add_ACT_Users_To_User_Database and
' Initialize_Database_Fields in that order. Choosing an .accdb file only records its folder and
' path. The txtCurrentUserID box is shared state: it must be filled from ACTFM's own record before
' the user table is rebuilt, because only the matching contact gets a row.
Partial Friend Class frmMainProfessional

    ''' <summary>
    ''' Returns True only when the login succeeds, ACTFM reports an open session and no error
    ''' reaches this function's handler. Each Err_Location assignment marks the step reached, so the
    ''' logged error message names where a failure happened.
    ''' </summary>
    Public Function Open_New_ACT_Database_Login_And_Set_All_Fields(ByVal strNewACTDatabase As String, ByVal bolSetSyncOption As Boolean) As Boolean
        ' Defaults the result to False, so a failed session check, a declined retry and the error
        ' path all report failure without setting it again.
        Open_New_ACT_Database_Login_And_Set_All_Fields = False
        On Error GoTo Err_Handler
        Dim Err_Location As String = "DBG:20000: Open_New_ACT_Database. Filename= " & strNewACTDatabase
        ' When bolDebug_Mode is on, each checkpoint is also shown in a message box that blocks
        ' until it is dismissed; the same pattern repeats through the rest of this function.
        If bolDebug_Mode = True Then
            MsgBox("DBG:20000: Open_New_ACT_Database. Filename= " & strNewACTDatabase)
        End If
        Dim p_Login As Login_Record
        Dim Dyn_Set As ADODB.Recordset
        Dim ACTUserName As String
        Dim ACTUserPassword As String
        ACTUserName = ""
        ACTUserPassword = ""
        Err_Location = "DBG:20000-a: Open_New_ACT_Database. Filename= " & strNewACTDatabase
        If bolDebug_Mode = True Then
            MsgBox("DBG:20000-a: Open_New_ACT_Database. Filename= " & strNewACTDatabase)
        End If
        Dyn_Set = New ADODB.Recordset
        Err_Location = "DBG:20000-b: Open_New_ACT_Database. Filename= " & strNewACTDatabase
        If bolDebug_Mode = True Then
            MsgBox("DBG:20000-b: Open_New_ACT_Database. Filename= " & strNewACTDatabase)
        End If
        Err_Location = "DBG:20001: Open_New_ACT_Database. Filename= " & strNewACTDatabase
        If bolDebug_Mode = True Then
            MsgBox("DBG:20001: Open_New_ACT_Database. Filename= " & strNewACTDatabase)
        End If
        ' A nonempty stored admin username selects the stored username and password pair. With no
        ' stored username, both values stay empty and are passed to the login routine as they are.
        If Len(ACT_Admin_Username) > 0 Then
            'Set the username to logon as.
            ACTUserName = ACT_Admin_Username
            ACTUserPassword = ACT_Admin_Password
        Else
            ACTUserName = ""
            ACTUserPassword = ""
        End If
        Err_Location = "DBG:20002: Open_New_ACT_Database: Username: " & ACTUserName
        If bolDebug_Mode = True Then
            MsgBox("DBG:20002: Open_New_ACT_Database: Username: " & ACTUserName)
        End If
' This is the retry target. Answering Yes in the failure dialog jumps back here and calls the
' login again with the same ACTUserName and ACTUserPassword, since neither variable is changed on
' the failure path.
nIndex:
        p_Login = ACT_Login_With_Username_And_Password(ACTUserName, ACTUserPassword, strNewACTDatabase)
        Err_Location = "OFL:2004" 'Another common place to screw up

        If p_Login.bolLoginSuccess = True Then
            ' Credentials given in the retry dialog become the admin login that is saved below.
            If p_Login.bolLoginPasswordChanged Then
                ACT_Admin_Username = p_Login.strUsername
                ACT_Admin_Password = p_Login.strPassword
            End If
            ' A successful login record is not enough on its own; the ACTFM session must also be
            ' open. Otherwise the function leaves with the False set at the start, before any
            ' table is touched.
            If ACTFM.IsLoggedOn = False Then
                'The login failed.
                Exit Function
            End If
            Err_Location = "Open_New_ACT_Database 3"
            If bolDebug_Mode = True Then
                MsgBox("Open_New_ACT_Database 3")
            End If

            ' Database_Setting is kept as a single-row table. An empty table gets a new row;
            ' otherwise the current row after opening is overwritten, so switching databases
            ' replaces the stored path and credentials rather than adding another row.
            Open_Records("Database_Setting", ADODB.CursorLocationEnum.adUseServer, "Browse File OK: 2", Dyn_Set)
            Err_Location = "Open_New_ACT_Database 8"
            If bolDebug_Mode = True Then
                MsgBox("Open_New_ACT_Database 8")
            End If
            If Dyn_Set.RecordCount = 0 Then
                Dyn_Set.AddNew()
            End If
            Err_Location = "Open_New_ACT_Database 9"
            Dyn_Set.Fields("Database").Value = strNewACTDatabase
            ' The username and password are stored only after passing through
            ' Our_License_Manager.VBarEncrypt, while the text boxes below receive the plain
            ' values.
            Dyn_Set.Fields("Username").Value = Our_License_Manager.VBarEncrypt(ACT_Admin_Username)
            Dyn_Set.Fields("Password").Value = Our_License_Manager.VBarEncrypt(ACT_Admin_Password)
            txtAdminUsername.Text = ACT_Admin_Username
            txtAdminPassword.Text = ACT_Admin_Password
            Dim ACT_Current_User As Act.Framework.Contacts.Contact
            ' GetMyRecord gives the contact record of the logged-on user. Its ID is saved as ACTID
            ' and copied into txtCurrentUserID, which Add_ACT_Users_To_User_Database compares
            ' against each user contact, so this must happen before that call.
            ACT_Current_User = ACTFM.Contacts.GetMyRecord
            Dyn_Set.Fields("ACTID").Value = ACT_Current_User.ID.ToString
            txtCurrentUserID.Text = ACT_Current_User.ID.ToString
            Err_Location = "Open_New_ACT_Database 10"
            ' Update commits the pending field values; it has to come before Close_Records,
            ' because until then the edits exist only in the recordset.
            Dyn_Set.Update()
            Err_Location = "Open_New_ACT_Database 11"
            Close_Records(Dyn_Set)
            txtDatabase.Text = strNewACTDatabase
            Err_Location = "Open_New_ACT_Database 12"
            If bolDebug_Mode = True Then
                MsgBox("Open_New_ACT_Database 12")
            End If
            ' Users and Field_Match are emptied because their rows describe the database being
            ' replaced. Users is then refilled by Add_ACT_Users_To_User_Database, which only adds
            ' rows and never clears them itself.
            Delete_All_Records_In_Recordset("Users")
            Err_Location = "Open_New_ACT_Database 13"
            If bolDebug_Mode = True Then
                MsgBox("Open_New_ACT_Database 13")
            End If
            Err_Location = "Open_New_ACT_Database 14"
            Delete_All_Records_In_Recordset("Field_Match")
            If bolDebug_Mode = True Then
                MsgBox("Open_New_ACT_Database 14")
            End If
            Err_Location = "Open_New_ACT_Database 15"
            ' bolSetSyncOption comes from the dialog answer in OpenFileDialog1_FileOk and decides
            ' whether the new user row gets its synchronization switches on or off. Errors inside
            ' that routine are handled there and do not reach this handler, so the result can
            ' still become True.
            Add_ACT_Users_To_User_Database(bolSetSyncOption)
            If bolDebug_Mode = True Then
                MsgBox("Open_New_ACT_Database 15")
            End If
            Err_Location = "Open_New_ACT_Database 16"
            If bolDebug_Mode = True Then
                MsgBox("Open_New_ACT_Database 16")
            End If
            Err_Location = "Open_New_ACT_Database 17"
            ' Initialize_Database_Fields runs last, after the settings row and the user table
            ' already describe the new database.
            Initialize_Database_Fields()
            If bolDebug_Mode = True Then
                MsgBox("Open_New_ACT_Database 17")
            End If
            Err_Location = "Open_New_ACT_Database 18"
            Open_New_ACT_Database_Login_And_Set_All_Fields = True
        Else
            ' A failed login offers a retry. Any answer other than Yes ends with False, and
            ' control then falls through to ExitProc.
            Select Case MsgBox("The login to the ACT! database failed. Do you want to try again?", MsgBoxStyle.YesNo)
                Case MsgBoxResult.Yes
                    GoTo nIndex
                Case Else
                    Open_New_ACT_Database_Login_And_Set_All_Fields = False
            End Select
        End If
        Err_Location = "Open_New_ACT_Database 19"
        If bolDebug_Mode = True Then
            MsgBox("Open_New_ACT_Database 19")
        End If
' The normal path and the error handler both end here, so the recordset is closed on every exit
' through this label; on the success path it was already closed once after Update.
ExitProc:
        Err_Location = "Open_New_ACT_Database 20"
        Close_Records(Dyn_Set)
        Exit Function
Err_Handler:
        ' Errors are logged through PCRM_Status_Handling_Module with the last Err_Location, then
        ' Resume ExitProc clears the error. The function keeps whatever value was last assigned,
        ' which is False unless the error came after the result was set to True.
        PCRM_Status_Handling_Module("Error " & Err_Location & " on Open New ACT Database Login And set all fields. Error: " & Err.Description, True, 0)
        Resume ExitProc
    End Function


    ''' <summary>
    ''' Runs after the user confirms a file. Which branch runs depends on the dialog's DefaultExt
    ''' property, not on the extension of the selected file, and any other DefaultExt value changes
    ''' nothing.
    ''' </summary>
    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        'Here we need to set the main database to the new database, or at least we will want to set the current connection to this database.
        'Then, we will want to close the database down, open a new connection and get the information.
        Dim mbResult As MsgBoxResult
        Dim Err_Location As String
        Err_Location = "OpnF1001"
        Dim bolResult As Boolean

        Err_Location = "OpnF1002"
        Dim Dyn_Set As New ADODB.Recordset
        On Error GoTo Err_Handler
        If bolDebug_Mode = True Then
            MsgBox("DBG1000: Got the open file command. Filename= " & OpenFileDialog1.FileName)
        End If
        ' A cancelled dialog exits before any database or path work.
        If e.Cancel Then
            Exit Sub
        End If
        Dim strFileName As String
        Dim p_Working_Directory As String
        Select Case OpenFileDialog1.DefaultExt
            Case "pad"
                Err_Location = "OpnF1003"
                strFileName = OpenFileDialog1.FileName.ToString
                If bolDebug_Mode = True Then
                    MsgBox("DBG1002: Got the Pad File. Filename= " & strFileName)
                End If
                Err_Location = "OpnF1004"
                ' The Yes or No answer is passed straight through as bolSetSyncOption. Both
                ' branches otherwise do the same thing: report success or failure in a message box
                ' and, on success, refresh the user display through Display_Selected_User(True).
                mbResult = MsgBox("Do you want to enable full synchronization between ACT! and Outlook?" & vbCrLf & "(You can disable these options on the user synchronization tab.)", MsgBoxStyle.YesNo)
                If mbResult = MsgBoxResult.Yes Then
                    bolResult = Open_New_ACT_Database_Login_And_Set_All_Fields(strFileName, True)
                    If bolResult Then
                        MsgBox("123 Synchronizer has succeeded to login and setup the database.")
                        Display_Selected_User(True)
                    Else
                        MsgBox("123 Synchronizer has failed to login and setup the database.")
                    End If
                Else
                    bolResult = Open_New_ACT_Database_Login_And_Set_All_Fields(strFileName, False)
                    If bolResult Then
                        MsgBox("123 Synchronizer has succeeded to login and setup the database.")
                        Display_Selected_User(True)
                    Else
                        MsgBox("123 Synchronizer has failed to login and setup the database.")
                    End If
                End If
            ' For an .accdb file only the paths are recorded; no database is opened here.
            Case "accdb"
                p_Working_Directory = OpenFileDialog1.FileName
                p_Working_Directory = IO.Path.GetDirectoryName(p_Working_Directory)
                ' Makes sure the folder ends with a backslash. For example, C:\Data\sync.accdb
                ' gives C:\Data from GetDirectoryName and then C:\Data\, while a root such as D:\
                ' already ends with one and is left alone.
                If Not Microsoft.VisualBasic.Strings.Right(p_Working_Directory, 1) = "\" Then
                    p_Working_Directory = p_Working_Directory & "\"
                End If
                ' The folder is saved with Set_Registry_Data before Working_Directory and
                ' MainSyncDBPath are updated, so an error there leaves both in-memory values
                ' unchanged.
                Call Set_Registry_Data(1, p_Working_Directory)
                Working_Directory = p_Working_Directory
                MainSyncDBPath = OpenFileDialog1.FileName
        End Select
        If bolDebug_Mode = True Then
            MsgBox("DBG1003: Got the Pad File. Filename= " & OpenFileDialog1.FileName)
        End If
ExitProc:
        Exit Sub
Err_Handler:
        ' Errors are both logged and shown in a message box, then Resume ExitProc clears them and
        ' the sub ends.
        PCRM_Status_Handling_Module("Error at " & Err_Location & " on Open File Dialog. Error: " & Err.Description, True, 0)
        MsgBox("Error on " & Err_Location & " Open File Dialog. Error: " & Err.Description)
        Resume ExitProc
    End Sub
    ''' <summary>
    ''' Adds a row to the Users table for the ACT user contact whose ID equals
    ''' txtCurrentUserID.Text, filled with fixed starting settings; other user contacts are read but
    ''' skipped. Nothing is written when ACTFM is not logged on or the user list is empty.
    ''' bolSyncOptions sets the synchronization switches of the new row on or off.
    ''' </summary>
    Private Sub Add_ACT_Users_To_User_Database(ByVal bolSyncOptions As Boolean)
        Dim Dyn_Set As New ADODB.Recordset
        On Error GoTo Err_Handler
        If ACTFM.IsLoggedOn = True Then
            Dim objContacts As Act.Framework.Contacts.ContactList
            objContacts = ACTFM.Contacts.GetContactsUsers(Nothing)
            ' The recordset is opened only when there is at least one user, so an empty list
            ' leaves Users untouched.
            If objContacts.Count > 0 Then
                Open_Records("Users", ADODB.CursorLocationEnum.adUseServer, "Add ACT users for user database: 5", Dyn_Set)
                Dim objContact As Act.Framework.Contacts.Contact
                Dim STRUserName_ACT As String
                'Loop thru the list of users....
                For Each objContact In objContacts
                    ' Contacts without a FullName are skipped, since the name fills the UserName
                    ' column.
                    If Not (objContact.FullName Is Nothing) Then
                        STRUserName_ACT = objContact.FullName
                        With Dyn_Set
                            'Add this user to our internal database.
                            If txtCurrentUserID.Text = objContact.ID.ToString Then
                                Dyn_Set.AddNew()
                                Dyn_Set.Fields("UserName").Value = STRUserName_ACT
                                Dim STRACTUserName_ID As String
                                STRACTUserName_ID = objContact.ID.ToString
                                Dyn_Set.Fields("ACT_Item_ID").Value = STRACTUserName_ID
                                ' Each per-user setting column gets a fixed starting value. The
                                ' contact, activity and task store names are the same constants on
                                ' every run.
                                Dyn_Set.Fields("User_Contacts_Database").Value = "SyncContacts_User1"
                                Dyn_Set.Fields("User_Activities_Database").Value = "User1_Activities"
                                Dyn_Set.Fields("User_Tasks_Database").Value = "User1_Tasks"
                                Dyn_Set.Fields("Conversion_Type").Value = 0
                                Dyn_Set.Fields("Contact_Updater_Enabled").Value = True
                                Dyn_Set.Fields("ActivitiesUpdaterEnabled").Value = False
                                ' Both dates start at d_ACT_BeginDate, while ActivitiesDateFilter
                                ' below takes the current time; that filter itself starts
                                ' disabled.
                                Dyn_Set.Fields("ActivitiesUpdaterDate").Value = d_ACT_BeginDate
                                Dyn_Set.Fields("Conversion_Date").Value = d_ACT_BeginDate
                                Dyn_Set.Fields("Add_Name_To_Subject_Line").Value = True
                                Dyn_Set.Fields("Include_Private_Activities").Value = True
                                Dyn_Set.Fields("Add_Phone_Number_To_Activity").Value = True
                                Dyn_Set.Fields("Add_Date_To_Subject_Line").Value = True
                                Dyn_Set.Fields("Add_Company_Name_To_Subject_Line").Value = True
                                Dyn_Set.Fields("Add_Owner").Value = False
                                Dyn_Set.Fields("Convert_Private_Contacts").Value = True
                                Dyn_Set.Fields("Calls_Where_To_Go").Value = 0
                                Dyn_Set.Fields("Convert_Todos").Value = True
                                Dyn_Set.Fields("Convert_Calls").Value = True
                                Dyn_Set.Fields("Convert_Meetings").Value = True
                                Dyn_Set.Fields("Convert_Alarms").Value = False
                                Dyn_Set.Fields("Convert_Cleared_Activities").Value = False
                                Dyn_Set.Fields("Exclude_MyRecord_Activity_Modifications").Value = True
                                Dyn_Set.Fields("Tag_Calls").Value = True
                                Dyn_Set.Fields("Tag_Calls_Text").Value = "Call: "
                                Dyn_Set.Fields("Tag_Meetings").Value = True
                                Dyn_Set.Fields("Tag_Meetings_Text").Value = "Mtng: "
                                Dyn_Set.Fields("Tag_Todos").Value = False
                                Dyn_Set.Fields("Tag_Todos_Text").Value = "Todo: "
                                Dyn_Set.Fields("Tag_Opportunities").Value = True
                                Dyn_Set.Fields("Tag_Opportunities_Text").Value = "Opport: "
                                Dyn_Set.Fields("ActivitiesDateFilterEnabled").Value = False
                                Dyn_Set.Fields("ActivitiesDateFilter").Value = Now
                                Dyn_Set.Fields("Companies_Conversion_Selection").Value = 0
                                Dyn_Set.Fields("Journal_Conversion_Selection").Value = 1
                                Dyn_Set.Fields("Opportunities_To_Tasks_Enabled").Value = False
                                ' These five form names are first set to Default and later
                                ' overwritten with the IPM message classes, so the IPM values are
                                ' the ones that Update saves.
                                Dyn_Set.Fields("Contact_Form").Value = "Default"
                                Dyn_Set.Fields("Calendar_Form").Value = "Default"
                                Dyn_Set.Fields("Tasks_Form").Value = "Default"
                                Dyn_Set.Fields("Companies_Form").Value = "Default"
                                Dyn_Set.Fields("Journal_Form").Value = "Default"
                                Dyn_Set.Fields("iMaxSizeOfBodyText").Value = 32
                                Dyn_Set.Fields("Attachments_Destination_Folder").Value = ""
                                Dyn_Set.Fields("Attachments_Source_Folder").Value = ""
                                Dyn_Set.Fields("bolNotesHistoryToJournal").Value = False
                                Dyn_Set.Fields("Journal_Add_Type_To_Subject_String").Value = False
                                Dyn_Set.Fields("Journal_Add_Date_To_Subject").Value = False
                                Dyn_Set.Fields("Journal_Add_Owner_To_Subject").Value = False
                                Dyn_Set.Fields("Journal_Embedd_Attachment").Value = False
                                Dyn_Set.Fields("bolNotesHistoryToBodyText").Value = True
                                ' Owner names are added to notes and history only when the
                                ' database has more than one user. For example, 3 user contacts
                                ' give True and a single user gives False.
                                If objContacts.Count > 1 Then
                                    Dyn_Set.Fields("bolNotesHistoryAddOwnerName").Value = True
                                Else
                                    Dyn_Set.Fields("bolNotesHistoryAddOwnerName").Value = False
                                End If
                                Dyn_Set.Fields("bolNotesHistoryEmbedAttachments").Value = False
                                Dyn_Set.Fields("Exclude_MyRecord_Activity_Modifications").Value = True
                                Dyn_Set.Fields("FileAsUserOption").Value = 5
                                Dyn_Set.Fields("Modify_Calendar_Subject").Value = True
                                Dyn_Set.Fields("Modify_Tasks_Subject").Value = False
                                Dyn_Set.Fields("Contact_Form").Value = "IPM.Contact"
                                Dyn_Set.Fields("Calendar_Form").Value = "IPM.Appointment"
                                Dyn_Set.Fields("Tasks_Form").Value = "IPM.Task"
                                Dyn_Set.Fields("Companies_Form").Value = "IPM.Contact"
                                Dyn_Set.Fields("Journal_Form").Value = "IPM.Activity"
                                Dyn_Set.Fields("SyncDominantDatabase").Value = 0
                                ' With bolSyncOptions True, every contact, calendar, task and
                                ' company switch is turned on. The False branch does not assign
                                ' SynUpdateACTContactsFromOutlook,
                                ' SynUpdateACTActivitiesFromOutlook or the four SyncTasks
                                ' sub-options, so those columns keep whatever value the new row
                                ' starts with.
                                If bolSyncOptions = True Then
                                    Dyn_Set.Fields("SyncContacts").Value = True 'Syncronize the contacts - This filed was added on 1/20/2006
                                    Dyn_Set.Fields("SyncAddNewOutlookContactsToAct").Value = True 'SyncAddNewOutlookContactsToAct (True/False)
                                    Dyn_Set.Fields("SynUpdateACTContactsFromOutlook").Value = True 'Update Outlook Contacts (True/False)
                                    Dyn_Set.Fields("SyncRemoveActContactWhenRemovedInOutlook").Value = True 'SyncRemoveActContactWhenRemovedInOutlook (True/False) -
                                    Dyn_Set.Fields("SyncRemoveOutlookContactWhenRemovedInACT").Value = True 'SyncRemoveOutlookContactWhenRemovedInACT (True/False) - 
                                    Dyn_Set.Fields("SyncNewContactSetFieldValue").Value = 0
                                    Dyn_Set.Fields("SyncNewContactSetFieldValue_Field").Value = ""
                                    Dyn_Set.Fields("SyncNewContactSetFieldValue_Value").Value = ""
                                    Dyn_Set.Fields("SyncNewContactSetGroup").Value = False
                                    Dyn_Set.Fields("SyncNewContactSetGroup_Name").Value = ""
                                    Dyn_Set.Fields("SyncNewContactSetGroup_ID").Value = ""
                                    Dyn_Set.Fields("SyncCalendar").Value = True  'Syncronize the activities - This field was added on 1/20/2006
                                    Dyn_Set.Fields("SyncAddNewOutlookActivitiesToACT").Value = True 'SyncAddNewOutlookActivitiesToACT (True/False)
                                    Dyn_Set.Fields("SynUpdateACTActivitiesFromOutlook").Value = True 'Update Outlook Activities (True/False)
                                    Dyn_Set.Fields("SyncRemoveACTActivitiesWhenDelInOutlook").Value = True 'SyncRemoveACTActivitiesWhenDelInOutlook (True/False) - 
                                    Dyn_Set.Fields("SyncRemoveOutlookActivitiesWhenDeletedInACT").Value = True 'SyncRemoveOutlookActivitiesWhenDeletedInACT (True/False) - 
                                    ' The field-value, group and independent-activity options get
                                    ' the same neutral values in both branches; only the on/off
                                    ' switches differ.
                                    Dyn_Set.Fields("SyncActivitiesIndependentAction").Value = 0 'No Change
                                    Dyn_Set.Fields("SyncActivitiesIndependentContact_Name").Value = ""
                                    Dyn_Set.Fields("SyncActivitiesIndependentContact_ID").Value = ""
                                    Dyn_Set.Fields("SyncTasks").Value = True 'Syncronize the tasks - This field was added on 1/20/2006
                                    Dyn_Set.Fields("SyncTasksUpdateACTFromOutlook").Value = True 'When using advanced synchronization, this tells us if we are to update existing ACT tasks with modifications to their matching Outlook tasks.
                                    Dyn_Set.Fields("SyncTasksRemoveInACTWhenRemInOutlook").Value = True 'When using advanced synchronization, this tells if we are to remove a task in ACT when its matching task in Outlook is removed.
                                    Dyn_Set.Fields("SyncTasksRemoveInOutlookWhenRemInACT").Value = True 'When using advanced synchronization, this tells if we are to remove a task in Outlook when its matching task in ACT is removed.
                                    Dyn_Set.Fields("SyncTasksAddFromOutlook").Value = True 'When using advanced synchronization, this tells if we are to add tasks just in Outlook to ACT.
                                    Dyn_Set.Fields("SyncCompanies").Value = True 'Syncronize the companies - This field was added on 1/20/2006
                                    Dyn_Set.Fields("SyncCompaniesAddNewOutlookCompanies").Value = True 'SyncCompaniesAddNewOutlookCompanies (True/False) - Takes the place of the old Conversion_Type field
                                    Dyn_Set.Fields("SyncCompaniesRemoveFromACT").Value = True 'SyncCompaniesRemoveFromACT (True/False)
                                    Dyn_Set.Fields("SyncCompaniesRemoveFromOutlook").Value = True 'SyncCompaniesRemoveFromOutlook (True/False)
                                Else
                                    Dyn_Set.Fields("SyncContacts").Value = False 'Syncronize the contacts - This filed was added on 1/20/2006
                                    Dyn_Set.Fields("SyncCalendar").Value = False 'This field can be automatically update base on the 'Convert_Meetings' and 'Convert_Todos' fields - ACT! User Level - This field was added on 1/20/2006
                                    Dyn_Set.Fields("SyncTasks").Value = False
                                    Dyn_Set.Fields("SyncAddNewOutlookContactsToAct").Value = False 'SyncAddNewOutlookContactsToAct (True/False)
                                    Dyn_Set.Fields("SyncRemoveActContactWhenRemovedInOutlook").Value = False
                                    Dyn_Set.Fields("SyncRemoveOutlookContactWhenRemovedInACT").Value = False
                                    Dyn_Set.Fields("SyncNewContactSetFieldValue").Value = 0
                                    Dyn_Set.Fields("SyncNewContactSetFieldValue_Field").Value = ""
                                    Dyn_Set.Fields("SyncNewContactSetFieldValue_Value").Value = ""
                                    Dyn_Set.Fields("SyncNewContactSetGroup").Value = False
                                    Dyn_Set.Fields("SyncNewContactSetGroup_Name").Value = ""
                                    Dyn_Set.Fields("SyncNewContactSetGroup_ID").Value = ""
                                    Dyn_Set.Fields("SyncAddNewOutlookActivitiesToACT").Value = False 'SyncAddNewOutlookActivitiesToACT (True/False)
                                    Dyn_Set.Fields("SyncRemoveACTActivitiesWhenDelInOutlook").Value = False
                                    Dyn_Set.Fields("SyncRemoveOutlookActivitiesWhenDeletedInACT").Value = False
                                    Dyn_Set.Fields("SyncCompanies").Value = False 'Syncronize the companies - This field was added on 1/20/2006
                                    Dyn_Set.Fields("SyncCompaniesAddNewOutlookCompanies").Value = False 'SyncCompaniesAddNewOutlookCompanies (True/False) - Takes the place of the old Conversion_Type field
                                    Dyn_Set.Fields("SyncCompaniesRemoveFromACT").Value = False 'SyncCompaniesRemoveFromACT (True/False)
                                    Dyn_Set.Fields("SyncCompaniesRemoveFromOutlook").Value = False 'SyncCompaniesRemoveFromOutlook (True/False)
                                    Dyn_Set.Fields("SyncActivitiesIndependentAction").Value = 0 'No Change
                                    Dyn_Set.Fields("SyncActivitiesIndependentContact_Name").Value = ""
                                    Dyn_Set.Fields("SyncActivitiesIndependentContact_ID").Value = ""
                                End If
                                ' All sync counters start at zero for the new row.
                                Dyn_Set.Fields("ContactsSyncCounter").Value = 0
                                Dyn_Set.Fields("CalendarSyncCounter").Value = 0
                                Dyn_Set.Fields("TasksSyncCounter").Value = 0
                                Dyn_Set.Fields("CompaniesSyncCounter").Value = 0
                                Dyn_Set.Fields("SyncJournalSyncCounter").Value = 0
                                ' Update commits the new row, and Requery reloads the recordset so
                                ' that any later AddNew in this loop works on the refreshed set of
                                ' rows.
                                Dyn_Set.Update()
                                Dyn_Set.Requery()
                            End If
                        End With
                    End If
                Next objContact
            End If
        End If
        ' On the normal path the recordset is closed here. The handler closes it itself before
        ' resuming, because ExitProc does not.
        Close_Records(Dyn_Set)
ExitProc:
        Exit Sub
Err_Handler:
        ' Errors are shown in a message box only and are not passed to the caller, so the setup in
        ' Open_New_ACT_Database_Login_And_Set_All_Fields continues after a failure here.
        MsgBox("Error on Add ACT Users To User Database. Error: " & Err.Description)
        Close_Records(Dyn_Set)
        Resume ExitProc
    End Sub
    ''' <summary>
    ''' Empty handler with no Handles clause; it performs no action.
    ''' </summary>
    Private Sub TabControl2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Empty handler with no Handles clause; it performs no action.
    ''' </summary>
    Private Sub ACT_Field_Menu_Popup(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Keeps a single highlighted entry. The previous Current_Field_To_Convert is reset to black on
    ''' white, then the first selected item becomes current and is drawn white on blue.
    ''' </summary>
    Private Sub ListFieldsToConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListFieldsToConvert.Click
        On Error GoTo Err_Handler
        If Not (Current_Field_To_Convert Is Nothing) Then
            Current_Field_To_Convert.ForeColor = Color.Black
            Current_Field_To_Convert.BackColor = Color.White

        End If
        ' With no item selected, SelectedItems(0) raises an error and the handler resumes at
        ' ExitProc silently. The previous item then stays current but has already lost its
        ' highlight.
        Current_Field_To_Convert = ListFieldsToConvert.SelectedItems(0)

        Current_Field_To_Convert.ForeColor = System.Drawing.Color.White
        Current_Field_To_Convert.BackColor = System.Drawing.Color.Blue


ExitProc:
        Exit Sub
Err_Handler:
        Resume ExitProc
    End Sub
End Class
