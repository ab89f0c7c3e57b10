''' <summary>
''' Loads the shared Our_License_Manager with the registry root and key names, the license server
''' host from the LicenseServerHost app setting, port, version text, encryption words and product
''' details. Section_ID is updated before each group of assignments so that the error handler can
''' report which group failed. On any error it shows a message box and returns, so fields set before
''' the failure keep their values and later ones stay unset.
''' </summary>
Module Set_Licensing_Parameters
    Public Sub Set_Registration_And_Encryption_Variables(ByRef iCalled_From)
        ' Sends any runtime error below to User_Error, so no exception leaves this sub.
        On Error GoTo User_Error
        Dim Section_ID As String = "0001"
        Our_License_Manager.varMy_Hidden_Root = "Software\Microsoft\Active Setup\Installed Components"
        '''''''' Section to put the ThinClient Variables into the License Manager 

        Section_ID = "0002"
        ' If the key is absent, AppSettings returns Nothing and the host becomes Nothing without
        ' raising an error.
        Our_License_Manager.HostToConnectTo = System.Configuration.ConfigurationManager.AppSettings("LicenseServerHost")

        Section_ID = "0003"
        Our_License_Manager.PortNumber = 80

        Section_ID = "0004"
        ' Joins three values of the running assembly's file version with dots: the major part, the
        ' minor part and the full FileVersion text.
        Our_License_Manager.varProductVersionNumber = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMajorPart & "." & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMinorPart & "." & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileVersion

        Section_ID = "0005"
        Our_License_Manager.Create_In_Local_Machine = False
        Our_License_Manager.varMy_Hidden_Register = "{DJI0932J90S-921HJSAD98-DNUSAI89830-JASD1087FDFAS}"
        Our_License_Manager.varMy_Extension_Register = "{309JKLSADJ09-CAIOUENW0SDN-0912JKDSAF832-NASDKJ98320AS)"

        Our_License_Manager.varEncryptionKeyword = "YOUR_ENCRYPTION_KEYWORD"
        Our_License_Manager.varEncryptionWordString1 = "YOUR_ENCRYPTION_WORD_STRING_1"
        Our_License_Manager.varEncryptionWordString2 = "YOUR_ENCRYPTION_WORD_STRING_2"

        Software_Heading = "123 Synchronizer"
        Our_License_Manager.varLicense_Prime_Number = 277
        Our_License_Manager.varInit_Counter_Value = 100
        Reseller_Page_Name = "link-123Sync.dat"
        Our_License_Manager.varRegistrationPage = "http://www.registration-site.example/manual-registration-form.htm"
        ' Copies the heading set above, so the module variable and the manager hold the same text.
        Our_License_Manager.varSoftwareHeading = Software_Heading
        Our_License_Manager.varProductID = 3012

Exit_Proc:
        Exit Sub
User_Error:
        MsgBox("Error " & Section_ID & " on license procedure. Err: " & Err.Description)
        ' Clears the error so the caller does not see it in Err after this sub returns.
        Err.Clear()
        GoTo Exit_Proc
    End Sub
End Module
