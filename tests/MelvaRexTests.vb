Imports melvaRex
Imports Microsoft.Win32

' 003_melvaRex: evaluation, activation and licence entry, through Melritra54123 and its forms with
' the parameters that 002_QuabeRel sets (Set_Licensing_Parameters.vb). The licence server is
' pointed at a port of this machine where nothing listens, so it always refuses.
Public Class MelvaRexTests

    ''' <summary>
    ''' Hidden_Root is both the path New deletes under and the value handed to the manager as
    ''' varMy_Hidden_Root, so the cleanup and the manager name the same registry path.
    ''' </summary>
    Private Const Hidden_Root As String = "Software\Microsoft\Active Setup\Installed Components"
    ''' <summary>
    ''' Both key names go to the manager and are deleted under Hidden_Root in New, so each test
    ''' starts with no evaluation stored.
    ''' </summary>
    Private Const Hidden_Register As String = "{DJI0932J90S-921HJSAD98-DNUSAI89830-JASD1087FDFAS}"
    Private Const Extension_Register As String = "{309JKLSADJ09-CAIOUENW0SDN-0912JKDSAF832-NASDKJ98320AS)"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test has its own manager, but all of them
    ''' share the current user's registry, which New clears first.
    ''' </summary>
    Private ReadOnly Manager As New Melritra54123

    Public Sub New()
        ' With False, DeleteSubKeyTree does not throw when the key is absent, so a first run and
        ' later runs clean up alike; without this, Check_If_Software_Already_Installed would see
        ' an earlier test's evaluation.
        Registry.CurrentUser.DeleteSubKeyTree(Hidden_Root & "\" & Hidden_Register, False)
        Registry.CurrentUser.DeleteSubKeyTree(Hidden_Root & "\" & Extension_Register, False)
        Manager.varMy_Hidden_Root = Hidden_Root
        Manager.HostToConnectTo = "127.0.0.1"
        ' A port that was free a moment ago; the server tests rely on the connection to it being
        ' refused.
        Manager.PortNumber = Refusing_Port()
        Manager.varProductVersionNumber = "1.0.0"
        Manager.Create_In_Local_Machine = False
        Manager.varMy_Hidden_Register = Hidden_Register
        Manager.varMy_Extension_Register = Extension_Register
        Manager.varEncryptionKeyword = "YOUR_ENCRYPTION_KEYWORD"
        Manager.varEncryptionWordString1 = "YOUR_ENCRYPTION_WORD_STRING_1"
        Manager.varEncryptionWordString2 = "YOUR_ENCRYPTION_WORD_STRING_2"
        Manager.varLicense_Prime_Number = 277
        Manager.varInit_Counter_Value = 100
        Manager.varRegistrationPage = "http://www.registration-site.example/manual-registration-form.htm"
        Manager.varSoftwareHeading = "123 Synchronizer"
        Manager.varProductID = 3012
        ' With EvaluationDays at 0 the first test still expects 15 days left; the expired test
        ' sets it to -1 instead.
        Manager.EvaluationDays = 0
    End Sub

    ' A port on this machine that was free a moment ago, so a connection to it is refused.
    Private Shared Function Refusing_Port() As Integer
        ' Port 0 makes the system choose a free port; the listener stops before returning, so
        ' nothing listens there when the manager connects.
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim iPort As Integer = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
        listener.Stop()
        Return iPort
    End Function

    <Fact>
    Public Sub First_start_creates_a_15_day_evaluation_with_its_counter_and_only_once()
        ' Nothing is installed yet, because New deleted both keys.
        Assert.False(Manager.Check_If_Software_Already_Installed)

        Assert.True(Manager.Create_Hidden_Key())

        Assert.True(Manager.Check_If_Software_Already_Installed)
        Assert.Equal(Melritra54123.licStatus.licEval, Manager.Is_License_Valid())
        Assert.Equal(15, Manager.Days_Until_Dead)
        Assert.Equal(100, Manager.Counter_Remain)
        ' Decrease_Counter returns the new value, 100 becoming 99, and Counter_Remain then reads
        ' the same stored 99.
        Assert.Equal(99, Manager.Decrease_Counter())
        Assert.Equal(99, Manager.Counter_Remain)
        ' The serial is 17 capital letters or digits; the M1 test expects the same form after
        ' renewal.
        Assert.Matches("^[A-Z0-9]{17}$", Manager.varSerialNumber)
        ' Once the key exists, a second Create_Hidden_Key returns False, so the evaluation is made
        ' only once.
        Assert.False(Manager.Create_Hidden_Key())
    End Sub

    <Fact>
    Public Sub An_evaluation_past_its_date_is_expired()
        ' -1 puts the end of the evaluation before today, so the status is expired and the days
        ' left read 0.
        Manager.EvaluationDays = -1
        Manager.Create_Hidden_Key()

        Assert.Equal(Melritra54123.licStatus.licExpired, Manager.Is_License_Valid())
        Assert.Equal(0, Manager.Days_Until_Dead)
    End Sub

    <Fact>
    Public Sub EXTENDEVALUATION_starts_a_new_evaluation_once()
        Manager.Create_Hidden_Key()
        ' The counter goes down to 99 first, so reading 100 after the extension shows that a new
        ' evaluation started.
        Manager.Decrease_Counter()
        Dim first As New frmLicenseActivation
        first.txtLicenseNumber.Text = "EXTENDEVALUATION"

        ' The Click handler is called directly, so the form need not be shown; the message carries
        ' varSoftwareHeading.
        Assert.Equal({"The Evaluation of 123 Synchronizer has been extended. You must restart for the extension to be active."},
                     Dialogs_Shown(Sub() first.RegisterKey_Click(Nothing, EventArgs.Empty)))
        ' Extending removes the installed keys, so Create_Hidden_Key succeeds again and starts a
        ' full counter.
        Assert.False(Manager.Check_If_Software_Already_Installed)
        Assert.True(Manager.Create_Hidden_Key())
        Assert.Equal(100, Manager.Counter_Remain)

        Dim second As New frmLicenseActivation
        second.txtLicenseNumber.Text = "EXTENDEVALUATION"
        ' A second extension is refused and leaves the new evaluation installed.
        Assert.Equal({"This product has been extended already. No more extensions available."},
                     Dialogs_Shown(Sub() second.RegisterKey_Click(Nothing, EventArgs.Empty)))
        Assert.True(Manager.Check_If_Software_Already_Installed)
    End Sub

    <Fact>
    Public Sub A_wrong_unlock_code_or_one_made_for_another_modulus_is_rejected_and_not_stored()
        Manager.Create_Hidden_Key()
        ' Modulus 278 is one more than varLicense_Prime_Number 277, so this code is made for the
        ' right licence number and serial but must still fail the check.
        Dim other As New CDKey With {.Modulus = 278}
        Dim strOtherModulusCode As String = other.MakeKeyCode(Manager.varLicenseNumber, #1/1/2100#, Manager.varSerialNumber)

        ' One malformed code and one well-formed code for the wrong modulus; both must give the
        ' same message.
        For Each strCode As String In {"ABCDE-FGHJ-KLMN-PQRS", strOtherModulusCode}
            Dim form As New frmLicense
            ' The form is shown because PerformClick does nothing on a button that can't be
            ' selected, and a hidden form's buttons can't be.
            form.Show()
            form.txtUnlockCode.Text = strCode
            Assert.Equal({"Invalid Keycode. Please try again."}, Dialogs_Shown(Sub() form.SaveData.PerformClick()))
            form.Close()
        Next

        Assert.Equal(Melritra54123.licStatus.licEval, Manager.Is_License_Valid())
        ' Get_Registration_Data(501) stays empty, so neither rejected code was stored.
        Assert.Equal("", Get_Registration_Data(501))
    End Sub

    <Fact>
    Public Sub The_refusing_licence_server_gives_the_callers_their_failure_value()
        Manager.Create_Hidden_Key()
        Dim strLicense As String = Manager.varLicenseNumber

        ' With the port refusing, each server call returns 0 instead of throwing.
        Assert.Equal(0, Manager.Register_Product(3012, "123456", Manager.varSerialNumber, "User", "Company", "user@example.com", False))
        Assert.Equal(0, Manager.Check_License_Status(3012, "123456"))
        Assert.Equal(0, Manager.M1_With_Status())

        ' The failed calls leave the licence number and the evaluation status as they were.
        Assert.Equal(strLicense, Manager.varLicenseNumber)
        Assert.Equal(Melritra54123.licStatus.licEval, Manager.Is_License_Valid())
    End Sub

    <Fact>
    Public Sub Activation_from_the_form_shows_the_refusal_to_the_user()
        Manager.Create_Hidden_Key()
        Dim strLicense As String = Manager.varLicenseNumber

        ' Enter_License opens the activation form; the handler fills it in and clicks Register,
        ' which opens the error form, and Ignore closes that one.
        Dim shown = Dialogs_Shown(Sub() Manager.Enter_License(),
            Sub(f As Form)
                If TypeOf f Is frmLicenseActivation Then
                    Dim activation As frmLicenseActivation = f
                    activation.txtLicenseNumber.Text = "1234-5678"
                    activation.txtUserName.Text = "User"
                    activation.txtUserCompany.Text = "Company"
                    activation.txtUserEmailAddress.Text = "user@example.com"
                    activation.RegisterKey.PerformClick()
                    activation.Close()
                Else
                    ' Any form other than the activation form is cast as the error form; the cast
                    ' throws, failing the test, if something else appears.
                    CType(f, frmActivationError).btnIgnore.PerformClick()
                End If
            End Sub)

        ' Exactly two forms appear, in this order, and no message box.
        Assert.Equal({"frmLicenseActivation", "frmActivationError"}, shown)
        Assert.Equal(strLicense, Manager.varLicenseNumber)
        Assert.Equal(Melritra54123.licStatus.licEval, Manager.Is_License_Valid())
    End Sub

    <Fact>
    Public Sub Local_services_encrypt_keep_user_values_and_renew_the_serial()
        Manager.Create_Hidden_Key()

        ' A non-ASCII letter checks that decrypting gives back the text exactly.
        Dim strCipher As String = Manager.VBarEncrypt("admin pässword")
        Assert.NotEqual("admin pässword", strCipher)
        Assert.Equal("admin pässword", Manager.VBarDecrypt(strCipher))

        ' Two numbered user values are written and read back; writing the tenth leaves the first
        ' as it was.
        Manager.UserRegistry1 = "one"
        Manager.UserRegistry10 = "ten"
        Assert.Equal("one", Manager.UserRegistry1)
        Assert.Equal("ten", Manager.UserRegistry10)

        Dim strSerial As String = Manager.varSerialNumber
        ' M1 makes a different serial, still 17 capital letters or digits.
        Manager.M1()
        Assert.Matches("^[A-Z0-9]{17}$", Manager.varSerialNumber)
        Assert.NotEqual(strSerial, Manager.varSerialNumber)
    End Sub

    <Fact>
    Public Sub MANUALREQUEST_opens_the_registration_page()
        ' MANUALREQUEST opens frmHelpBrowser and then shows the message; the list records both, in
        ' that order.
        Manager.Create_Hidden_Key()
        Dim form As New frmLicenseActivation
        form.txtLicenseNumber.Text = "MANUALREQUEST"

        Assert.Equal({"frmHelpBrowser", "Please follow the directions Emailed to you to activate your proudct."},
                     Dialogs_Shown(Sub() form.RegisterKey_Click(Nothing, EventArgs.Empty)))
    End Sub

End Class
