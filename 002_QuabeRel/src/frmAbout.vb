''' <summary>
''' An About dialog that shows the reseller name, the running assembly's file version and a dashed
''' serial number. Hidden label clicks toggle global flags or deregister the license. DefInstance
''' creates the shared default instance in m_vb6FormDefInstance on demand. The constructor claims
''' that slot when DefInstance is building it, or when this form's type declares the assembly entry
''' point. Load reads the license manager's serial, fetching it once more if it is missing.
''' </summary>
Friend Class frmAbout
	Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        ' Only the first qualifying construction becomes the default instance; later forms are
        ' left out of the shared slot.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' EntryPoint is Nothing when there is no entry point, so DeclaringType would
                ' throw; the empty Catch lets construction go on without claiming the slot.
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As frmAbout
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmAbout
        Get
            ' A disposed form can't be shown again, so a fresh one replaces it rather than handing
            ' back the dead instance.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' The flag is set only around this construction so the constructor stores itself
                ' without the entry-point test.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmAbout()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmAbout)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    Private Sub frmAbout_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim strSerialNumber As String
        'Initial Load Form Contents.

        'Set Licensing ID encryption and set up registration variables from here.
        Call Set_Registration_And_Encryption_Variables(29)

        ResellerHomePage.Text = "This product is distributed by " & Reseller_Pages.strReseller_Name

        txtVersionNumber.Text = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileVersion

        ' This sets the caption through DefInstance, not Me, so if this form isn't the default
        ' instance the caption goes to that other form, which is created first if needed.
        frmAbout.DefInstance.Text = "About 123 Synchronizer"

        ' If the serial is missing, M1 is called once and the serial is read again. A second miss
        ' only shows a warning, and the form still loads.
        strSerialNumber = Our_License_Manager.varSerialNumber
        If strSerialNumber Is Nothing Then
            Our_License_Manager.M1()
        End If
        strSerialNumber = Our_License_Manager.varSerialNumber
        If strSerialNumber Is Nothing Then
            MsgBox("Failed to retrieve and generate serial number. " & vbNewLine & _
                   "Please disable any anti-virus software running on your system and click on Help->About Again." & _
                   vbNewLine & "If you still get this message, contact product-site.example support.")
        End If

        ' The serial is split as 5-4-4-4 characters; for example "ABCDE1234FGHI5678" shows as
        ' "ABCDE-1234-FGHI-5678", and any characters after the 17th are not shown.
        txtSerialNumber.Text = Mid(strSerialNumber, 1, 5) & "-" & _
                               Mid(strSerialNumber, 6, 4) & "-" & _
                               Mid(strSerialNumber, 10, 4) & "-" & _
                               Mid(strSerialNumber, 14, 4)
    End Sub

    Private Sub Label3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label3.Click

        Call Display_HTML_Page(Replace("http://www.product-site.example", " ", "%20"), True)

    End Sub

    Private Sub Label5_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label5.DoubleClick

        Dim intResponse As Integer

        intResponse = MsgBox("This procedure will de-activate 123 Synchronizer on your computer." & vbCrLf & "Do you want to de-register this product locally and from the server?", vbYesNo, "License deregistration for 123 Synchronizer for ACT! and Outlook.")
        If intResponse = MsgBoxResult.Yes Then

            ' Only a status of exactly 205 counts as success; any other value takes the failure
            ' branch and the program keeps running.
            If Our_License_Manager.M1_With_Status = 205 Then
                'Display Successful Response
                Our_License_Manager.M1()
                MsgBox("License de-registration succeeded.")
                ' The license flag is cleared, then End stops the whole application at once,
                ' without the normal form closing events.
                bolValidLicense = False
                End
            Else
                'Display failure response
                MsgBox("License de-registration failed.")
            End If
        End If
    End Sub

    Private Sub lblHeading_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If bolDebug_Mode = False Then
            bolDebug_Mode = True
            MsgBox("Debugging Level Enabled.")
        Else
            bolDebug_Mode = False
            MsgBox("Debugging Level Disables.")
        End If

    End Sub

    Private Sub ok_button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok_button.Click
        ' Unload the About box.
        Me.Close()

    End Sub

    ''' <summary>
    ''' The reseller link opens the page held in Reseller_Pages, so it follows whatever reseller
    ''' values are loaded.
    ''' </summary>
    Private Sub ResellerHomePage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ResellerHomePage.Click
        Call Display_HTML_Page(Reseller_Pages.strReseller_Home_Page, True)
    End Sub

    Private Sub txtVersionNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVersionNumber.TextChanged

    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

        ' Each click flips the global flag and reports its new state, so two clicks restore the
        ' original setting.
        If bolTestOutlookObjectModel = True Then
            bolTestOutlookObjectModel = False
            MsgBox("Test Outlook Object Module Disabled.")
        Else
            bolTestOutlookObjectModel = True
            MsgBox("Test Outlook Object Module Enabled.")
        End If

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        ' This toggle works like the Label5 one but flips the debug flag shared with the rest of
        ' the program.
        If bolDebug_Mode = False Then
            bolDebug_Mode = True
            MsgBox("Debugging Level Enabled.")
        Else
            bolDebug_Mode = False
            MsgBox("Debugging Level Disabled.")
        End If
    End Sub

    Private Sub txtMaxUsers_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub

    Private Sub txtSerialNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSerialNumber.TextChanged

    End Sub
End Class
