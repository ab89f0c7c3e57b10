' Runs the main form's start-up sequence and lets other code reach one shared instance of the
' form. The load handler parses the command line, creates the ADODB recordsets, resolves the
' install and working folders from the registry, and loads reseller settings from a file or from
' built-in values. It then checks that the settings database exists and runs the activation and
' license checks, which set bolValidLicense and bolTemporary_License for the rest of the program.
' Next it loads the fields of the chosen database and restores menu states from the registry. When
' bolBackgroundProcessing is set, the form stays hidden, processes the enabled users and closes
' itself.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.Runtime.InteropServices.Marshal
Imports System.Windows.Forms
Imports ADODB
Imports Microsoft.Win32
Imports System.IO

Partial Friend Class frmMainProfessional

    ''' <summary>
    ''' Returns the shared form and builds a new one when none exists or the last one was disposed.
    ''' m_InitializingDefInstance is True only while the constructor runs inside this getter.
    ''' </summary>
    Public Shared Property DefInstance() As frmMainProfessional
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmMainProfessional()
                m_InitializingDefInstance = False
            End If
            Return m_vb6FormDefInstance
        End Get
        Set(ByVal value As frmMainProfessional)
            ' Assigning Nothing or a disposed form here makes the next Get build a fresh instance.
            m_vb6FormDefInstance = value
        End Set
    End Property

    Private Sub BrowseForDatabase_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BrowseForDatabase.Click

        ' Any error in this handler, including one from the dialog, goes to Err_Handler, which
        ' resumes at Exit_Handler, so the click ends without a message.
        On Error GoTo Err_Handler
        ' Asks only when a database path is already set. Only Yes continues.
        If Len(txtDatabase.Text) > 0 Then
            Dim response As MsgBoxResult = MsgBox("Reloading a different database will erase all user specific data. Do you want to continue?", MsgBoxStyle.YesNoCancel)
            ' Only Yes goes on to the dialog. No and Cancel both leave before the dialog's
            ' settings are changed.
            If response = MsgBoxResult.No Or response = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If

        ' The dialog's filter limits the choice to .pad files.
        OpenFileDialog1.DefaultExt = "pad"
        OpenFileDialog1.Filter = "ACT Database Files (*.pad)|*.pad"
        OpenFileDialog1.ShowDialog()
Exit_Handler:
        Exit Sub
Err_Handler:
        ' Resume clears the error state and leaves through Exit_Handler.
        Resume Exit_Handler
    End Sub

	Private Sub Cancel_Click()
		' Close runs the form's closing events, then End stops the whole process, so nothing after
		' this call runs.
		Me.Close()
        End
	End Sub

    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Err_Handler reports strMain_Error_Name, so each step below first sets a new breadcrumb
        ' value.
        On Error GoTo Err_Handler
        Dim response As Integer
        Dim Trial_Activation As Integer
        Dim strReseller_Page_Path As String
        Dim strCodeString As String
        Dim strUsername As String
        Dim strLicenseKey As String

        ' Breadcrumb for the error message at Err_Handler. Keep it updated before each step so a
        ' failure names the step it happened in.
        Dim strMain_Error_Name As String
        strMain_Error_Name = "frmMain 10001"
        ' Runs before bolDebug_Mode and bolBackgroundProcessing are first tested below.
        Parse_The_Command_Line()

        If bolDebug_Mode Then MsgBox("Form Load 1")
        frmMainInterface = Me

        On Error GoTo Err_Handler
        If bolDebug_Mode Then MsgBox("Form Load 2")
        ' In background mode the form is not shown here. A start line goes to the status log
        ' instead.
        If bolBackgroundProcessing = False Then
            Me.Show()
        Else

            PCRM_Status_Handling_Module(Now & ": Background processing Started." & vbCrLf & "------------------------------------------" & vbCrLf, True, 0)
        End If
        strMain_Error_Name = "frmMain 10003"
        If bolDebug_Mode Then MsgBox("Form Load 3")

        ' Lets the newly shown form paint before the long setup that follows.
        System.Windows.Forms.Application.DoEvents()
        StatusBar1.Panels(0).Text = "Setting Up Lists and Properties"
        strMain_Error_Name = "frmMain 10004"

        frmMainInterface = Me
        frmSelectContactsInterface = frmSelectContacts

        If bolDebug_Mode Then MsgBox("Form Load 4")
        ' Every later license call in this method goes through this object, so it must exist
        ' before the first activation check.
        Our_License_Manager = New melvaRex.Melritra54123
        If bolDebug_Mode Then MsgBox("Form Load 4-1")
        ViewButton.Image = CommandsImages.Images.Item(1)

        Set_Registration_And_Encryption_Variables(29)

        strMain_Error_Name = "frmMain 10005"

        If bolDebug_Mode Then MsgBox("Form Load 5")

        If bolDebug_Mode Then MsgBox("Form Load 5-3")

        strMain_Error_Name = "frmMain 10005-1"
        ' Creating the first ADODB object is the probe for a working database layer. A failure
        ' here shows the setup message and ends the process instead of reaching Err_Handler.
        On Error Resume Next
        Err.Clear()
        rstContactSyncDB = New ADODB.Recordset
        ' atempt to create rst object
        If Err.Number <> 0 Then
            ' oops, pop message
            MsgBox("An error has been encountered with Microsoft's Database Interface!." & vbCrLf & vbCrLf & "This error occurs for 2 reasons:" & vbCrLf & "   1. You do not have the Access 2007 Runtime installed." & vbCrLf & "      Solution: Download the software from solriTro.com that includes the Access 2007 Runtime and install it." & vbCrLf & vbCrLf & "   2. The Microsoft Data Management Libraries have not been registered. " & vbCrLf & "      Solution: Register the file C:\Program Files\Common Files\System\ado\msado15.dll using C:\Windows\System32\regsvr32.exe ." & vbCrLf & "                For a graphical explanation on how to register a Windows library (.dll), go to the link below." & vbCrLf & "                         http://www.pelvadex.com/Registering_A_Dll.htm" & vbCrLf & vbCrLf & "      We apologize for any inconvenience. " & vbCrLf & vbCrLf & "      The software will now terminate!") ' tell user
            End
        End If

        ' From here on, a failure to create a recordset is reported through Err_Handler with the
        ' current breadcrumb.
        On Error GoTo Err_Handler
        strMain_Error_Name = "frmMain 10005-12"
        rstActivitiesSyncDB = New ADODB.Recordset
        strMain_Error_Name = "frmMain 10005-13"
        rstTasksSyncDB = New ADODB.Recordset
        strMain_Error_Name = "frmMain 10005-16"
        rstOpportunitiesSyncDB = New ADODB.Recordset

        strMain_Error_Name = "frmMain 10005-17"

        If bolDebug_Mode Then MsgBox("Form Load 5-4")
        rstUsers = New ADODB.Recordset

        strMain_Error_Name = "frmMain 10005-2"
        StatusBar1.Panels(1).Text = "Retrieving Distributor Settings"

        If bolDebug_Mode Then MsgBox("Retrieving Installation Directory")
        Installation_Directory = Get_Application_Registry_Data(7)
        ' HomeDir is what an installer writes; where it is empty, this program's own folder is stored.
        If Len(Installation_Directory) = 0 Then
            Installation_Directory = My.Application.Info.DirectoryPath & "\"
            Set_Registry_Data(7, Installation_Directory)
        End If
        ' A trailing backslash is added so that file names can be appended directly. For example,
        ' C:\App becomes C:\App\, and the help file becomes C:\App\123Sync2008help.chm.
        If Strings.Right(Installation_Directory, 1) <> "\" Then
            Installation_Directory = Installation_Directory & "\"
        End If

        If bolDebug_Mode Then MsgBox("Retrieving Working Directory")
        ' This value gets no fallback. If the registry value is empty, Working_Directory becomes
        ' "\" and MainSyncDBPath becomes \2008SyncData.accdb on the current drive.
        Working_Directory = Get_Application_Registry_Data(1)
        If Strings.Right(Working_Directory, 1) <> "\" Then
            Working_Directory = Working_Directory & "\"
        End If

        strMain_Error_Name = "frmMain 10005-3"

        If bolDebug_Mode Then MsgBox("Installation_Directory: " & Installation_Directory)
        If bolDebug_Mode Then MsgBox("Working_Directory: " & Working_Directory)
        MainSyncDBPath = Working_Directory & "2008SyncData.accdb"

        If bolDebug_Mode Then MsgBox("MainSYncDBPath: " & MainSyncDBPath)

        HelpProvider1.HelpNamespace = Installation_Directory & "123Sync2008help.chm"

        strMain_Error_Name = "1000053"
        strReseller_Page_Path = Installation_Directory & Reseller_Page_Name

        strMain_Error_Name = "1000053a"

        ' Only the first line of the reseller file is read. Positions 1 to 7 of that coded string
        ' fill the seven reseller fields in order.
        If My.Computer.FileSystem.FileExists(strReseller_Page_Path) Then
            FileOpen(1, strReseller_Page_Path, OpenMode.Input)
            strCodeString = LineInput(1)
            FileClose(1)

            Reseller_Pages.strReseller_Name = Get_Item_From_Coded_String(strCodeString, 1)
            Reseller_Pages.strReseller_Home_Page = Get_Item_From_Coded_String(strCodeString, 2)
            Reseller_Pages.strReseller_Product_Page = Get_Item_From_Coded_String(strCodeString, 3)
            Reseller_Pages.strReseller_Purchase_Page_1_Users = Get_Item_From_Coded_String(strCodeString, 4)
            Reseller_Pages.strReseller_Purchase_Page_5_Users = Get_Item_From_Coded_String(strCodeString, 5)
            Reseller_Pages.strReseller_Purchase_Page_10_Users = Get_Item_From_Coded_String(strCodeString, 6)
            Reseller_Pages.strReseller_Purchase_Page_25_Users = Get_Item_From_Coded_String(strCodeString, 7)

        Else
            ' Without the file, fixed built-in values fill every reseller field.
            Reseller_Pages.strReseller_Name = "solriTro.com Inc."
            Reseller_Pages.strReseller_Home_Page = "http://www.solriTro.com"
            Reseller_Pages.strReseller_Product_Page = "http://www.solriTro.com"
            Reseller_Pages.strReseller_Purchase_Page_1_Users = "http://www.solritro.com/purchase-solritro.htm"
            Reseller_Pages.strReseller_Purchase_Page_5_Users = "http://www.solriTro.com"
            Reseller_Pages.strReseller_Purchase_Page_10_Users = "http://www.solriTro.com"
            Reseller_Pages.strReseller_Purchase_Page_25_Users = "http://www.solriTro.com"
        End If

        strMain_Error_Name = "1000054"
        bolFolderLimitationEnabled = False

        strMain_Error_Name = "1000050"
        StatusBar1.Panels(1).Text = "Retrieving Database Settings"

        ' A missing settings database needs an answer from the user, so background mode is
        ' switched off and the form is shown. Answering No ends the process.
        If My.Computer.FileSystem.FileExists(MainSyncDBPath) = False Then
            bolBackgroundProcessing = False
            Me.Show()
            response = MsgBox("Failed to find the Index and Settings database. Contact support." & vbCrLf & "Do you want to select the index database?", MsgBoxStyle.YesNo)
            If response = MsgBoxResult.Yes Then
                OpenFileDialog1.DefaultExt = "accdb"
                OpenFileDialog1.FileName = "2008SyncData.accdb"
                OpenFileDialog1.Filter = "123 Synchronizer (*.accdb)|*.accdb"
                OpenFileDialog1.Multiselect = False
                OpenFileDialog1.ShowDialog()
            Else
                End
            End If
        End If

        StatusBar1.Panels(1).Text = "Checking Activation Status"

        ' First-run path: it opens the trial page, creates the hidden key and the temporary
        ' registry keys, and stores an encrypted value in UserRegistry5. That value is read back
        ' and decrypted further down.
        If Our_License_Manager.Check_If_Software_Already_Installed = False Then

            MsgBox("123 Synchronizer will start your web browser to register this trial" & vbCrLf & "Registering your evaluation anables you to receive FREE email support for the time of the evaluation.")
            strCodeString = "http://www.solriTro.com/trial-activation.htm"

            Display_HTML_Page(strCodeString, False)
            Our_License_Manager.Create_Hidden_Key()
            Create_Temporary_Registry_Keys()

            strCodeString = Our_License_Manager.VBarEncrypt(495)

            Our_License_Manager.UserRegistry5 = strCodeString
        End If
        ' The history types to synchronize: key0 to key102, 1 when enabled.
        For iHistoryType As Integer = 0 To 102
            ' An entry is True only when its stored value equals 1. For example, key5 = 1 sets
            ' index 5 to True. The array has 103 entries, indexed 0 to 102.
            History_Enabled_Array(iHistoryType) = (Get_Activities_Data("key" & iHistoryType) = 1)
        Next
        strMain_Error_Name = "1000051"

        ' The running-copy check happens only in interactive mode. When registry item 8 is 1, OK
        ' resets it to 0 and continues, and Cancel closes the form and ends the process.
        If bolBackgroundProcessing = True Then
            Me.Hide()
        Else
            If Val(Get_Application_Registry_Data(8)) = 1 Then
                response = MsgBox("A copy of 123 Synchronizer is either running or terminated abruptly." & vbCrLf & "Do you want to continue?", vbOKCancel, "Copy of 123 Synchronizer already running.")
                If response = MsgBoxResult.Ok Then
                    Set_Registry_Data(8, 0)
                Else
                    Me.Close()
                    End
                End If
            End If
        End If

        strMain_Error_Name = "1000051-1"

        ' The value stored by the license object is decrypted into Trial_Activation.
        strLicenseKey = Our_License_Manager.UserRegistry5

        strMain_Error_Name = "1000051-12"

        Trial_Activation = Our_License_Manager.VBarDecrypt(strLicenseKey)

        strMain_Error_Name = "1000051-21"

        StatusBar1.Panels(1).Text = "Retrieving Overall Database Settings"

        strMain_Error_Name = "1000051-22"

        Set_Registration_And_Encryption_Variables(29)

        strMain_Error_Name = "1000051-23"
        ' Loads the overall database settings after the registration variables are set again with
        ' the same argument.
        Retrieve_Overall_Database_Settings()

        strMain_Error_Name = "1000051-24"

        ' Maps the license state to the two flags: 0 means no license, 1 means a valid temporary
        ' license, and 2 means a valid full license. Any other value leaves both flags as they
        ' were.
        Select Case (Our_License_Manager.Is_License_Valid)
            Case 0
                bolTemporary_License = False
                bolValidLicense = False
            Case 1
                bolTemporary_License = True
                bolValidLicense = True
            Case 2
                bolTemporary_License = False
                bolValidLicense = True
        End Select

        strMain_Error_Name = "1000051-25"

        ' A temporary license with no days left is downgraded. For example, with Days_Until_Dead =
        ' 0 both flags become False, so the expired-license screen is shown below.
        If bolTemporary_License = True Then
            If Our_License_Manager.Days_Until_Dead <= 0 Then
                bolValidLicense = False
                bolTemporary_License = False
            End If
        End If

        strMain_Error_Name = "1000051-26"

        StatusBar1.Panels(1).Text = "Activation Check"

        ' Three outcomes. A temporary license shows the days-left screen, in interactive mode
        ' only. An invalid license shows the expired screen, whether or not background mode is on.
        ' A full license hides the registration menu.
        If bolTemporary_License = True Then
            If bolBackgroundProcessing = False Then
                Dim frmWelcomeScreen1 As frmWelcomeScreen
                frmWelcomeScreen1 = New frmWelcomeScreen
                frmWelcomeScreen1.txtExpirationMessage.Text = "Your Temporary License Expires In " & Our_License_Manager.Days_Until_Dead & " Days!"
                frmWelcomeScreen1.ShowDialog()
                Me.Show()
                System.Windows.Forms.Application.DoEvents()
                strMain_Error_Name = "1000057A"

            End If
        Else
            If bolValidLicense = False Then
                Dim frmWelcomeScreen1 As frmWelcomeScreen
                frmWelcomeScreen1 = New frmWelcomeScreen
                frmWelcomeScreen1.txtExpirationMessage.Text = "Your license has expired!"

                frmWelcomeScreen1.ShowDialog()
            Else
                bolValidLicense = True
                bolTemporary_License = False
                mnuRegistration.Visible = False
            End If
        End If

        strMain_Error_Name = "1000051-27"
        If bolBackgroundProcessing = False Then
            Me.Show()
        End If
        strMain_Error_Name = "1000051-28"

        System.Windows.Forms.Application.DoEvents()
        ' Gives the form a moment to repaint before the database fields are loaded.
        pause_time(1)
        strMain_Error_Name = "1000060"
        StatusBar1.Panels(1).Text = "Retrieving ACT! Database Settings"

        ' The database path comes from txtDatabase. Its fields are loaded first, and the lookup
        ' combo is then filled from ListFieldsToConvert.
        If My.Computer.FileSystem.FileExists(txtDatabase.Text) Then
            If bolDebug_Mode Then MsgBox("Database Exists. Path: " + txtDatabase.Text)
            strMain_Error_Name = "1000051-29"

            actLOGIN.Initialize_Database_Fields()
            strMain_Error_Name = "1000051-30"

            Copy_Fields_To_Lookup_Combo_Boxes()

            strMain_Error_Name = "1000061B"

            ' An empty field list is treated as a failed login. Background mode is switched off
            ' and the code jumps to End_Load, which skips the user display and the menu settings
            ' below.
            If ListFieldsToConvert.Items.Count = 0 Then
                bolBackgroundProcessing = False
                Me.Show()
                MsgBox("Failed to login to the database. No conversions will be allowed!")
                GoTo End_Load
            End If

            strMain_Error_Name = "1000061B-2"

            Display_User_Information(txtCurrentUserID.Text, txtAdminUsername.Text)
        Else
            ' Without a database file the form is shown and only a prompt is given. The rest of
            ' the load continues.
            Me.Show()
            MsgBox("Please select ACT! database using the browse button on the main screen.")
        End If

        strMain_Error_Name = "1000062"
        ' Val turns an empty or non-numeric registry value into 0.
        Check_Background_Process(Val(Get_Application_Registry_Data(30)))

        ' An empty value means unchecked. Otherwise the text is converted to Boolean, and text
        ' that cannot be converted jumps to Err_Handler.
        If Get_Application_Registry_Data(31) = "" Then
            MenuItem74.Checked = False
        Else
            MenuItem74.Checked = Get_Application_Registry_Data(31)
        End If

        If Get_Application_Registry_Data(32) = "" Then
            MenuItem75.Checked = False
        Else
            MenuItem75.Checked = Get_Application_Registry_Data(32)
        End If

        ' Only a value of exactly 1 shows Enabled. An empty or any other value shows Disabled.
        If Val(Get_Application_Registry_Data(36)) = 1 Then
            MenuItem79.Text = "Background Processor Enabled"
        Else
            MenuItem79.Text = "Background Processor Disabled"

        End If

        StatusBar1.Panels(1).Text = "Done"
End_Load:
        ' Reached both at the normal end of loading and from the failed-login jump. It clears the
        ' status panels and drops TopMost in both cases.
        bolFirstTimeUp = False
        StatusBar1.Panels(0).Text = ""
        StatusBar1.Panels(1).Text = ""

        TopMost = False


        strMain_Error_Name = "1000062-1"

        ' Unattended run. The MAPI helper is created by its registered ProgID, so a missing
        ' registration ends in Err_Handler. After the enabled users are processed, the tray form
        ' and this form are closed.
        If bolBackgroundProcessing = True Then
            strMain_Error_Name = "1000062-2"
            Dim frmSystemTray1 As frmSystemTray
            frmSystemTray1 = New frmSystemTray

            SafeUtil = CreateObject("PCRM44.PCRM44MapiUtils")
            SafeUtil.Cleanup

            ' Runs to completion before the finished line is logged and both forms are closed.
            Process_Enabled_Users()
            strMain_Error_Name = "1000062-3"
            PCRM_Status_Handling_Module(Now & ": Background Processing Finished.", True, 0)
            frmSystemTray1.Close()
            Me.Close()
        End If

        Exit Sub
Err_Handler:
        ' Any trapped error clears bolValidLicense and shows the last breadcrumb. The method then
        ' ends, so every load step after the failure is skipped.
        bolValidLicense = False
        MsgBox("Error " & strMain_Error_Name & " on Form Load. Error: " & Err.Description)


    End Sub

	''' <summary>
	''' Adds the text of each field in ListFieldsToConvert to ComboLookupField and then sorts the
	''' combo. Existing combo items are kept, so each call appends to them, and an empty list leaves
	''' the combo unchanged.
	''' </summary>
	Private Sub Copy_Fields_To_Lookup_Combo_Boxes()
        Dim MyListItem As ListViewItem

        If ListFieldsToConvert.Items.Count > 0 Then
            For Each MyListItem In ListFieldsToConvert.Items
                ComboLookupField.Items.Add(MyListItem.Text)
            Next
            ComboLookupField.Sorted = True
        End If
    End Sub

End Class
