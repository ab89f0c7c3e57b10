Imports System.IO
Imports Microsoft.Win32
Imports QuabeRel

' Starts 002_QuabeRel once for the test run as a new user would: no settings in the registry, no
' licence, an empty index database that the program asks for, and a copy of the sample ACT!
' database. The dialogs of the first start are answered and kept for the tests to read.
Friend Module QuabeRelProgram

    Friend ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "qr-" & Guid.NewGuid().ToString("N"))
    Friend ReadOnly Index_Database As String = Path.Combine(Folder, "2008SyncData.accdb")
    Friend Main As frmMainProfessional
    Friend Start_Dialogs As List(Of String)
    Friend Start_Licence As melvaRex.Melritra54123.licStatus
    Friend Start_Days_Left As Integer
    Friend Const Anna As String = "00000000-0000-0000-0000-000000001000"

    Sub Start()
        If Main IsNot Nothing Then Exit Sub
        Directory.CreateDirectory(Folder)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Folder, "local"))
        For Each strKey As String In {"Software\123Sync4ACTOutlook", "Software\Microsoft\Active Setup\Installed Components"}
            Registry.CurrentUser.DeleteSubKeyTree(strKey, False)
        Next
        Dim sqlite As New ProcessStartInfo("sqlite3", """" & Index_Database & """") With {.RedirectStandardInput = True, .UseShellExecute = False}
        Using p As Process = Process.Start(sqlite)
            p.StandardInput.Write(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "2008SyncData.sql")))
            p.StandardInput.Close()
            p.WaitForExit()
        End Using
        Main = New frmMainProfessional
        Start_Dialogs = Dialogs_Shown(Sub() Main.Show(),
            Sub(f As Form)
                If TypeOf f Is frmWelcomeScreen Then
                    CType(f, frmWelcomeScreen).btnContinue.PerformClick()
                Else
                    Find_Control(f, "2008SyncData.accdb").Text = Index_Database
                    CType(Find_Control(f, "Open"), Button).PerformClick()
                End If
            End Sub)
        Start_Licence = Our_License_Manager.Is_License_Valid()
        Start_Days_Left = Our_License_Manager.Days_Until_Dead
    End Sub

    ' A fresh copy of the sample ACT! database.
    Function Sample_Database() As String
        Dim strCopy As String = Path.Combine(Folder, Guid.NewGuid().ToString("N") & ".pad")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Sample.pad"), strCopy)
        Return strCopy
    End Function

    ' Browse's path with no admin login stored: logs in to a fresh sample database as its
    ' administrator, given in the retry dialog, and sets the program up for it with full
    ' synchronization.
    Function Log_In_To_Sample() As List(Of String)
        ACT_Admin_Username = ""
        ACT_Admin_Password = ""
        Current_Database_Settings.strAdminUsername = ""
        Current_Database_Settings.strAdminPassword = ""
        Pad = Sample_Database()
        Return Dialogs_Shown(Sub() Assert.True(Main.Open_New_ACT_Database_Login_And_Set_All_Fields(Pad, True)), AddressOf Give_Admin_Login)
    End Function

    ' The sample database the program is logged in to.
    Friend Pad As String

    ' A fresh start for a synchronization: a new evaluation with its full counter, as the first
    ' start creates it, logged in to a fresh sample database, the index tables and the Outlook
    ' stand-in's folders empty.
    Sub Fresh_Synchronization()
        Fresh_Evaluation()
        Log_In_To_Sample()
        ' Mapping fields (another test) turns Force Overwrite on; a user starts with it off.
        Main.chkIgnoreUpdateDates.Checked = False
        For Each strTable As String In {"SyncContacts_User1", "User1_Activities", "User1_Tasks"}
            Act_On_Records("Delete * from " & strTable, "test")
        Next
        IO.File.Delete(Path.Combine(Folder, "local", "OutlookStandIn", "Outlook.xml"))
    End Sub

    ' A new evaluation with its full counter, made by the first start's calls.
    Sub Fresh_Evaluation()
        Set_Registration_And_Encryption_Variables(29)
        Registry.CurrentUser.DeleteSubKeyTree("Software\Microsoft\Active Setup\Installed Components", False)
        Our_License_Manager.Create_Hidden_Key()
        Our_License_Manager.UserRegistry5 = Our_License_Manager.VBarEncrypt(495)
    End Sub

    ' Synchronize! on the screen that the Synchronize button opens; the deletion preview, when
    ' it shows, is handed to preview (else closed).
    Function Synchronize(Optional ByVal preview As Action(Of frmPreviewSyncItems) = Nothing) As List(Of String)
        Dim screen As New frmPreConvertScreen
        Synchronize = Dialogs_Shown(Sub()
                                        screen.Show()
                                        screen.Button1.PerformClick()
                                    End Sub,
                                    Sub(f As Form)
                                        If TypeOf f Is frmPreviewSyncItems AndAlso preview IsNot Nothing Then preview(f) Else f.Close()
                                    End Sub)
        screen.Close()
    End Function

    ' Stores a setting of the user's row (or of another settings table), as the main form's controls do.
    Sub Set_User_Setting(ByVal strColumn As String, ByVal Value As Object, Optional ByVal strTable As String = "Users")
        Dim rstUser As New ADODB.Recordset
        Open_Records(strTable, ADODB.CursorLocationEnum.adUseServer, "test", rstUser)
        rstUser.Fields(strColumn).Value = Value
        rstUser.Update()
        Close_Records(rstUser)
    End Sub

    ' The contacts of the sample database by ID, as ACT! holds them now.
    Function ACT_Contacts() As Dictionary(Of String, XElement)
        Return XDocument.Load(Pad).Root.Element("Contacts").Elements("Contact").ToDictionary(Function(c) CStr(c.@id), Function(c) c)
    End Function

    Function ACT_Field(ByVal Contact As XElement, ByVal strField As String) As String
        Return Contact.Elements("Value").Where(Function(v) v.@field = strField).Select(Function(v) v.Value).FirstOrDefault()
    End Function

    ' The items of an Outlook stand-in default folder (10 contacts, 9 calendar, 13 tasks), read
    ' through its object model.
    Function Outlook_Items(ByVal iFolder As Integer) As List(Of Object)
        Dim items As New List(Of Object)
        For Each item As Object In CreateObject("Outlook.Application").GetNamespace("MAPI").GetDefaultFolder(iFolder).Items
            items.Add(item)
        Next
        Return items
    End Function

    ' The Outlook contact of an ACT! contact, by the ID that the synchronization stores with it.
    Function Outlook_Contact(ByVal strACTID As String) As Object
        Return Outlook_Items(10).Single(Function(item) item.BillingInformation = strACTID)
    End Function

    ' Changes a field of a contact in the sample database, as ACT! would, modified at dWhen.
    Sub Change_ACT_Contact(ByVal strID As String, ByVal strField As String, ByVal strValue As String, ByVal dWhen As Date)
        Dim doc As XDocument = XDocument.Load(Pad)
        Dim contact As XElement = doc.Root.Element("Contacts").Elements("Contact").Single(Function(c) c.@id = strID)
        contact.Elements("Value").Single(Function(v) v.@field = strField).Value = strValue
        contact.SetAttributeValue("lastModified", dWhen)
        doc.Save(Pad)
    End Sub

    Sub Give_Admin_Login(ByVal f As Form)
        Dim login As frmValidateUser = f
        login.txtUsername.Text = "Anna Admin"
        login.txtPassword.Text = "admin"
        login.btnOK.PerformClick()
    End Sub

    ' One value of the index database, read with the program's own recordset.
    Function Stored(ByVal strTable As String, ByVal strColumn As String) As Object
        Dim rst As New ADODB.Recordset
        Open_Records(strTable, ADODB.CursorLocationEnum.adUseServer, "test", rst)
        Stored = rst.Fields(strColumn).Value
        Close_Records(rst)
    End Function

End Module
