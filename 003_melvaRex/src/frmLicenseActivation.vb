Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Class frmLicenseActivation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every outgoing request is encrypted with this keyword before it is sent. Replies are
    ''' decrypted with a different key, the product serial number or license number (see
    ''' Winsock1_DataArrival), so changing this value only affects what the server receives.
    ''' </summary>
    Const Encryption_Key As String = "YOUR_ENCRYPTION_KEY"  'The encryption key for the Serial number and license number.

    ''' <summary>
    ''' Each request loop polls this flag. Only Winsock1_DataArrival and the silent branch of
    ''' Winsock1_Error set it to True, and they can only run while a loop is pumping messages
    ''' through DoEvents or pause_time.
    ''' </summary>
    Private bolReceivedString As Boolean  'A Boolean variable that when set to true will terminate the waiting loop for the license to come from the license server.
    ''' <summary>
    ''' RegisterKey_Click clears this flag before connecting and sends the license request only if
    ''' it is still False afterwards. Error dialogs set it when the user picks manual registration
    ''' or quit.
    ''' </summary>
    Private bolAbortConnection As Boolean 'A Boolean variable that is used to abort the connection to the Webserver.

    ''' <summary>
    ''' Shared by Winsock1_DataArrival, which makes a key code, and Enter_Unlock_Code, which checks
    ''' one. Both set Modulus before using it.
    ''' </summary>
    Private oCDKey As New CDKey    'A Crude Cryptography Key-Management that implements standard object like constructors as defined in SUN's JAVA System.

    ''' <summary>
    ''' This fixed expiry is passed to both MakeKeyCode and Status, so generated and verified key
    ''' codes are tied to the same date.
    ''' </summary>
    Const Date_License_To As String = "1/01/2100"


    ''' <summary>
    ''' Holds the product serial number for the current request. When it is empty,
    ''' Winsock1_DataArrival uses strLicenseNumberOfProduct as the decryption key instead.
    ''' </summary>
    Public strSerialNumberOfProduct As String
    Public strLicenseNumberOfProduct As String
    Public strProductID As String


    ''' <summary>
    ''' Winsock1_DataArrival fills this with the server's reply code, or Winsock1_Error fills it
    ''' with the socket error number. The request functions return it once bolReceivedString turns
    ''' True.
    ''' </summary>
    Private iErrorRegistering As Integer 'An integer used to store the error status from the Webserver

    ''' <summary>
    ''' Counts one-second pauses. Countdown loops start at 120 and give up when the count drops
    ''' below zero, which happens after 121 passes, roughly two minutes.
    ''' </summary>
    Const TimeoutValue As Short = 120    'A variable used to note how many times we wait for a second before we time out.

    Private bolLicenseReset As Boolean 'A little flag to indicate the status licensereset

    Private iWhichProcedureToTime As Integer

    Private bolTimerExpired As Boolean


    ''' <summary>
    ''' Shows a closing notice in the status box, then closes the form without contacting the
    ''' server.
    ''' </summary>
    Private Sub CancelRegistration_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelRegistration.Click
        txtStatusBar.Text = "Closing ..."
        Me.Close()

    End Sub

    ''' <summary>
    ''' Selects the whole license box so typing replaces it. In silent mode the form stays hidden,
    ''' so server replies are handled without showing it; otherwise the form is kept above other
    ''' windows.
    ''' </summary>
    Private Sub frmLicenseActivation_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        txtLicenseNumber.SelectionStart = 0
        txtLicenseNumber.SelectionLength = Len(txtLicenseNumber.Text)
        Timer1.Enabled = False
        If bolSilentMode = True Then
            Me.Hide()
        Else
            StayOnTop(Me)
        End If
    End Sub

    ''' <summary>
    ''' Sends a type-2 status query over a socket that must already be connected. It returns the
    ''' server's reply code, or 0 if the socket is not connected or no reply arrives within the
    ''' countdown.
    ''' </summary>
    Public Function Check_This_License_Status(ByRef ProductID As Object, ByRef License_Number As Object) As Integer

        Dim oCrypto As New CryptoX
        strSerialNumberOfProduct = ""                        '** Initially the SerialNumberOfProduct is nothing
        strLicenseNumberOfProduct = License_Number

        Dim CheckLicenseString As String
        ' Fields are joined by the -:::- delimiter with one before the first field and one after
        ' the last. Field 1 is the request type (2 here), and unused slots hold fixed placeholder
        ' words. With Major 1, Minor 2, Revision 3 the version field reads 1.2.3.
        CheckLicenseString = "-:::-" & 2 & "-:::-" & ProductID & "-:::-" & "NoSerialNumber" & "-:::-" & (License_Number) & "-:::-" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision & "-:::-" & "NoUsername" & "-:::-" & "NoCompany" & "-:::-" & "NoEmailAddress" & "-:::-"                      '** The string to encrypt and send to the serial number server.
        oCrypto.Keyword = Encryption_Key
        CheckLicenseString = oCrypto.Encrypt(CheckLicenseString)  '** Encrypt the string & send to the license server.


        Dim iTimeout As Integer
        iTimeout = TimeoutValue
        iErrorRegistering = 0
        ' State 7 is the Winsock control's connected state. Without a live connection nothing is
        ' sent and the function returns 0.
        If Winsock1.CtlState = 7 Then
            bolReceivedString = False
            Winsock1.SendData(CheckLicenseString)

            bolReceivedString = False

            ' DoEvents and pause_time both pump messages, which is what lets Winsock1_DataArrival
            ' run and end this loop.
            Do Until bolReceivedString = True
                System.Windows.Forms.Application.DoEvents() 'Yield or some other method set the flag bolreceived to true when we have received a legitimate licensenumber (not the same as the oldlicensecode) or goes on forever.

                iTimeout = iTimeout - 1


                pause_time(1)  'Wait for a second

                ' No reply within the countdown gives 0, the same value as a not-connected socket,
                ' so callers cannot tell the two apart.
                If iTimeout < 0 Then
                    Return 0
                End If
            Loop


            ' Whatever code the reply handler stored, for example 1 when the license is accepted.
            Check_This_License_Status = iErrorRegistering

        Else

            Check_This_License_Status = 0
            Err.Clear()
        End If

    End Function


    Private Sub frmLicenseActivation_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.LostFocus

    End Sub




    ''' <summary>
    ''' The license box doubles as a command line: a few keywords, compared after upper-casing and
    ''' removing spaces, switch to other flows, and anything else is treated as a license number for
    ''' online activation.
    ''' </summary>
    Public Sub RegisterKey_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RegisterKey.Click

        Dim strLicenseNumberOfProduct As String


        ' Because spaces are removed, for example "Manual Request" or "manual request" both match
        ' MANUALREQUEST.
        Select Case Replace(UCase(txtLicenseNumber.Text), " ", "")


            Case "MANUALREQUEST"

                Manual_Registration()

            Case "RESUBMIT"


                Resubmit_Manual_Registration()

                Me.Close()


            Case "MANUALENTRY"

                Dim f As New frmLicense()
                f.ShowDialog()
                Me.Close()


            Case "EXTENDEVALUATION"

                ' Registration slot 551 marks a used extension; a value of 1 blocks any further
                ' extension.
                If Val(Get_Registration_Data(551)) = 1 Then
                    MsgBox("This product has been extended already. No more extensions available.", MsgBoxStyle.OkOnly, "Evaluation Extension")
                Else
                    Registration_Routines.Extend_Evaluation_Key()

                    MsgBox("The Evaluation of " & Software_Heading & " has been extended. You must restart for the extension to be active.", MsgBoxStyle.OkOnly, "Evaluation Extension")

                    Me.Close()
                End If


            Case Else


                ' The cleaned license must pass IsNumeric, and name, company and email must all be
                ' non-empty, before any network traffic starts.
                strLicenseNumberOfProduct = clean_up_license(txtLicenseNumber.Text)
                If IsNumeric(strLicenseNumberOfProduct) = False Then MsgBox("The license should only have numbers and dashes. No characters." & vbCrLf & "Please enter again or retrieve the license number from your confirmation email.", MsgBoxStyle.OkOnly, "License Entry") : Exit Sub
                If Len(txtUserName.Text) = 0 Or Len(txtUserCompany.Text) = 0 Or Len(txtUserEmailAddress.Text) = 0 Then MsgBox("Name, Company and Email Address cannot be empty.", MsgBoxStyle.OkOnly, "License Entry") : Exit Sub

                txtStatusBar.Text = "Connecting to Activate..."

                bolAbortConnection = False


                ' Connect_To_License_Server may set bolAbortConnection through its error dialogs.
                ' In that case no request is sent. Note that the raw box text, not the cleaned
                ' value, is what goes to Send_License_Request.
                Connect_To_License_Server()
                If bolAbortConnection = False Then Send_License_Request(txtLicenseNumber.Text)

        End Select


    End Sub
    ''' <summary>
    ''' Lets other code pre-fill the fields, including the serial number that later serves as the
    ''' reply decryption key, and then shows this form modally.
    ''' </summary>
    Public Sub Manual_License_Activation(ByRef strLicenseNumber As Object, ByRef strSerialNumber As Object, ByRef strUsername As Object, ByRef strCompany As Object, ByRef strEmailAddress As Object)

        txtLicenseNumber.Text = strLicenseNumber
        txtUserName.Text = strUsername
        txtUserCompany.Text = strCompany
        txtUserEmailAddress.Text = strEmailAddress
        strSerialNumberOfProduct = strSerialNumber
        StayOnTop(Me)
        Me.ShowDialog()

    End Sub

    ''' <summary>
    ''' Opens the socket to the license server and waits while it is connecting. On a timeout or
    ''' error, frmActivationError lets the user retry, register manually or quit. The function
    ''' returns 1 if the socket did not end in the error state and 0 otherwise, and sets
    ''' bolAbortConnection whenever the user gives up.
    ''' </summary>
    Private Function Connect_To_License_Server() As Integer

        Dim iTimeout As Integer


        Dim iPort As Integer
        Dim strIPaddress As String

        Dim strLocationOfError As String


        ' The CTLS codes mark progress through the method so the error handler can report where a
        ' failure happened.
        strLocationOfError = "CTLS-100"


        ' Closing a socket that was never opened may raise an error, so errors are ignored just
        ' for this Close.
        On Error Resume Next

        strLocationOfError = "CTLS-101"

        Winsock1.Close()
        strLocationOfError = "CTLS-102"

        ' From here on, any error jumps to the handler, which reports the last CTLS code and
        ' offers the retry or give-up choices.
        On Error GoTo Abort_Connect_To_License_Server


ConnectTheLicense:
        strLocationOfError = "CTLS-103"

        txtStatusBar.Text = "Connecting to PersonalCRM License Server..."
        ' An empty host setting falls back to a built-in address, and a zero port setting falls
        ' back to port 80.
        If Len(Common_GLobals.Our_Remote_Host) = 0 Then
            Winsock1.RemoteHost = "203.0.113.10"
            strIPaddress = "203.0.113.10"
        Else
            Winsock1.RemoteHost = Common_GLobals.Our_Remote_Host
            strIPaddress = Common_GLobals.Our_Remote_Host
        End If

        strLocationOfError = "CTLS-104"


        If Common_GLobals.Our_Remote_Port = 0 Then
            Winsock1.RemotePort = 80
            iPort = 80
        Else
            Winsock1.RemotePort = Common_GLobals.Our_Remote_Port
            iPort = Common_GLobals.Our_Remote_Port
        End If

ConnectAreFellows:
        strLocationOfError = "CTLS-105"

        Winsock1.Connect(strIPaddress, iPort)

        strLocationOfError = "CTLS-106"

        iTimeout = 0

        ' Waits one second before first testing the state, so a connect that finishes quickly
        ' skips the loop entirely.
        pause_time(1)

        strLocationOfError = "CTLS-107"

        ' State 6 is the Winsock control's connecting state. The loop counts up from 0 and gives
        ' up once the count passes 120, about two minutes of waiting.
        Do While Winsock1.CtlState = 6

            txtStatusBar.Text = "Connecting ..." & iTimeout

            strLocationOfError = "CTLS-108"


            pause_time(1)
            iTimeout = iTimeout + 1
            If iTimeout > TimeoutValue Then
                Dim fTimeout As New frmActivationError
                fTimeout.ShowDialog()

                ' The modal dialog leaves the user's choice in
                ' Common_GLobals.Activation_Error_Action: 1 retries from the host setup, 2 starts
                ' manual registration, and 3 quits.
                Select Case Common_GLobals.Activation_Error_Action

                    Case 1 ' Try again

                        strLocationOfError = "CTLS-109"

                        iTimeout = 1
                        GoTo ConnectTheLicense

                    Case 2 ' Manualy Register

                        strLocationOfError = "CTLS-110"

                        Manual_Registration()
                        Connect_To_License_Server = 0  'E_CODE_FAIL_CONNECT_TO_LICENSE_SERVER
                        bolAbortConnection = True
                        Exit Do

                    Case 3 ' Ignore and Quit

                        strLocationOfError = "CTLS-111"

                        Connect_To_License_Server = 0  'E_CODE_FAIL_CONNECT_TO_LICENSE_SERVER
                        bolAbortConnection = True
                        Exit Function

                End Select


            End If
        Loop

        strLocationOfError = "CTLS-112"

        txtStatusBar.Text = "Successfull Connect..."


        strLocationOfError = "CTLS-113"

        ' State 9 is the Winsock control's error state. Any other final state returns 1; if the
        ' result is never set it stays 0.
        If Winsock1.CtlState <> 9 Then
            Connect_To_License_Server = 1
        End If

        strLocationOfError = "CTLS-114"

Exit_Connect_To_License_Server:
        Exit Function

' Shows the last CTLS marker and the error text, then offers the same retry, manual and quit
' choices as a timeout.
Abort_Connect_To_License_Server:

        strLocationOfError = "CTLS-115"


        MsgBox("Error at " & strLocationOfError & " on Connect to License Server. Error: " & Err.Description, MsgBoxStyle.OkOnly, vbNullString)


        Dim f As New frmActivationError

        f.ShowDialog()


        Select Case Common_GLobals.Activation_Error_Action

            Case 1 ' Retry Try again connect to license server.
                iTimeout = 1
                GoTo ConnectTheLicense

            Case 2 '       Manualy Register

                Manual_Registration()
                Connect_To_License_Server = 0  'E_CODE_FAIL_CONNECT_TO_LICENSE_SERVER
                bolAbortConnection = True

            Case 3 ' Ignore and Quit
                Connect_To_License_Server = 0  'E_CODE_FAIL_CONNECT_TO_LICENSE_SERVER
                bolAbortConnection = True
                Exit Function

        End Select

        ' Leaves the handler through the normal exit label so the error state is cleared.
        Resume Exit_Connect_To_License_Server
    End Function
    ''' <summary>
    ''' A dialog-free variant used by Reset_Serial_Number_On_Server. It does the same host and port
    ''' fallback and connect wait, but offers no retry. A timeout or error shows one message box and
    ''' returns 0, while reaching any non-error state returns 1.
    ''' </summary>
    Function Connect_To_License_Server_Callable() As Integer

        Dim iTimeout As Integer


        Dim iPort As Integer
        Dim strIPaddress As String


        On Error Resume Next

        Winsock1.Close()


        On Error GoTo Abort_Connect_To_License_Server


        If Len(Common_GLobals.Our_Remote_Host) = 0 Then
            Winsock1.RemoteHost = "203.0.113.10"
            strIPaddress = "203.0.113.10"
        Else
            Winsock1.RemoteHost = Common_GLobals.Our_Remote_Host
            strIPaddress = Common_GLobals.Our_Remote_Host
        End If


        If Common_GLobals.Our_Remote_Port = 0 Then
            Winsock1.RemotePort = 80
            iPort = 80
        Else
            Winsock1.RemotePort = Common_GLobals.Our_Remote_Port
            iPort = Common_GLobals.Our_Remote_Port
        End If

        Winsock1.Connect(strIPaddress, iPort)



        iTimeout = 0

        pause_time(1)

        ' Same wait as the interactive version: one second per pass while connecting, and giving
        ' up once the count passes 120.
        Do While Winsock1.CtlState = 6
            pause_time(1)
            iTimeout = iTimeout + 1
            If iTimeout > TimeoutValue Then
                Dim timeout_response As Integer = MsgBox("The attempt to connect with the PersonalCRM License has timed out." & vbCrLf & "Aborting License Activation.", MsgBoxStyle.OkOnly, vbNullString)
                Connect_To_License_Server_Callable = 0  'E_CODE_FAIL_CONNECT_TO_LICENSE_SERVER
                Exit Function
            End If
        Loop

        If Winsock1.CtlState <> 9 Then
            Connect_To_License_Server_Callable = 1
        End If

        Exit Function

Abort_Connect_To_License_Server:
        Dim Through_away As Integer = MsgBox("Failed to Connect to PersonalCRM License Server2. Error: " & Err.Description & vbCrLf & vbCrLf & "Aborting License Activation.", MsgBoxStyle.OkOnly, vbNullString)
        Connect_To_License_Server_Callable = 0  'E_CODE_FAIL_CONNECT_TO_LICENSE_SERVER

    End Function


    ''' <summary>
    ''' Sends the type-1 activation request built from the form fields and waits for
    ''' Winsock1_DataArrival to process the reply. It returns nothing itself; the outcome is shown
    ''' by the reply handler, or by bolAbortConnection when the user gives up after a timeout.
    ''' </summary>
    Private Sub Send_License_Request(ByRef strLicenseNumber As Object)

        Dim oCrypto As New CryptoX

        Dim strStringToSend As String
        Dim iTimeout As Integer


        '******************** Sending the license number to get the license


        txtStatusBar.Text = "Sending License Request ..."


        ' Stored so Winsock1_DataArrival can use the license number as the decryption key when no
        ' serial number is set.
        strLicenseNumberOfProduct = strLicenseNumber

        ' Field order: type 1, product id, serial, license, version, user name, company, email.
        ' The version field wraps the application version in parentheses after
        ' Our_Product_Version_Number, for example a prefix V followed by (1.2.3).
        strStringToSend = "-:::-" & 1 & "-:::-" & Common_GLobals.Product_Identification_Number & "-:::-" & strSerialNumberOfProduct & "-:::-" & strLicenseNumber & "-:::-" & Our_Product_Version_Number & "(" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision & ")" & "-:::-" & txtUserName.Text & "-:::-" & txtUserCompany.Text & "-:::-" & txtUserEmailAddress.Text & "-:::-"                      '** The string to encrypt and send to the serial number server.
        oCrypto.Keyword = Encryption_Key
        strStringToSend = oCrypto.Encrypt(strStringToSend)


        txtStatusBar.Text = "Awaiting " & strLicenseNumber & " Activation Response"
        ' If the socket is not connected, the method quietly does nothing.
        If Winsock1.CtlState = 7 Then 'Need to test for connection first
' Retry returns here, which resets the flag and the countdown and sends the same encrypted string
' again.
Retry:
            bolReceivedString = False

            iTimeout = TimeoutValue  '*** The timeout value

            Winsock1.SendData(strStringToSend)

            ' pause_time pumps messages each second, so a reply arriving while it waits ends the
            ' loop.
            Do While bolReceivedString = False

                pause_time(1)

                iTimeout = iTimeout - 1

                If iTimeout < 0 Then
                    Dim f As New frmActivationError

                    f.ShowDialog()


                    ' Choice 1 resends, choice 2 opens manual registration and then leaves the
                    ' loop, and choice 3 returns immediately. Each give-up choice sets
                    ' bolAbortConnection.
                    Select Case Common_GLobals.Activation_Error_Action

                        Case 1 ' Retry Try again connect to license server.

                            GoTo Retry

                        Case 2 '       Manualy Register

                            Manual_Registration()
                            bolAbortConnection = True
                            Exit Do

                        Case 3 ' Ignore and Quit
                            bolAbortConnection = True
                            Exit Sub

                    End Select

                    Exit Do

                End If

            Loop
        End If


    End Sub

    ''' <summary>
    ''' Reads the stored license and serial numbers, opens its own connection, and sends a type-3
    ''' request. It returns the server's reply code, or 0 if it cannot connect, the socket is not
    ''' connected, or the countdown runs out.
    ''' </summary>
    Function Reset_Serial_Number_On_Server() As Integer


        Dim oCrypto As New CryptoX

        Dim strStringToSend As String
        Dim iTimeout As Integer


        '******************** Sending the license number to get the license


        strLicenseNumberOfProduct = Get_Registration_Data(1)


        ' Registration slot 500 holds the serial number. It also becomes the reply decryption key
        ' in Winsock1_DataArrival, because strSerialNumberOfProduct is now non-empty.
        strSerialNumberOfProduct = Get_Registration_Data(500)


        If Me.Connect_To_License_Server_Callable() = 1 Then

            ' Unlike the type-1 request, this one puts the license number before the serial
            ' number, and it carries no user fields.
            strStringToSend = "-:::-" & 3 & "-:::-" & Common_GLobals.Product_Identification_Number & "-:::-" & strLicenseNumberOfProduct & "-:::-" & strSerialNumberOfProduct & "-:::-" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision & "-:::-"                      '** The string to encrypt and send to the serial number server.
            oCrypto.Keyword = Encryption_Key
            strStringToSend = oCrypto.Encrypt(strStringToSend)

            iTimeout = TimeoutValue
            iErrorRegistering = 0

            If Winsock1.CtlState = 7 Then 'Need to test for connection first


                bolReceivedString = False

                Winsock1.SendData(strStringToSend)

                bolReceivedString = False


                ' The loop has no DoEvents of its own; message pumping happens only inside
                ' pause_time, which is where the reply handler gets to run.
                Do Until bolReceivedString = True

                    iTimeout = iTimeout - 1

                    Me.pause_time(1)

                    If iTimeout < 0 Then
                        Return 0
                    End If
                Loop


                Reset_Serial_Number_On_Server = iErrorRegistering

            Else

                Reset_Serial_Number_On_Server = 0

                Err.Clear()
            End If

        Else
            Reset_Serial_Number_On_Server = 0
        End If

    End Function

    ''' <summary>
    ''' A non-interactive type-1 request with every field supplied by the caller. It needs an
    ''' already connected socket and returns the server's reply code, or 0 when the socket is not
    ''' connected or no reply comes before the countdown ends.
    ''' </summary>
    Function Send_License_Request_Callable(ByRef strProductNumber As String, ByRef strLicenseNumber As String, ByRef Serial_Number As String, ByRef strUsername As String, ByRef strUserCompany As String, _
                                           ByRef strUserEmailAddress As Object, ByRef bolManualOrNot As Boolean) As Integer


        Dim oCrypto As New CryptoX

        Dim strStringToSend As String
        Dim iTimeout As Integer


        '******************** Sending the license number to get the license


        strSerialNumberOfProduct = Serial_Number
        ' Both fields are set before sending so the reply can be decrypted with the serial number,
        ' or with the license number when the serial is empty.
        strLicenseNumberOfProduct = strLicenseNumber

        ' Same field layout as Send_License_Request, except the version field is only
        ' major.minor.revision with no product prefix.
        strStringToSend = "-:::-" & 1 & "-:::-" & strProductNumber & "-:::-" & Serial_Number & "-:::-" & strLicenseNumber & "-:::-" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision & "-:::-" & strUsername & "-:::-" & strUserCompany & "-:::-" & strUserEmailAddress & "-:::-"                      '** The string to encrypt and send to the serial number server.
        oCrypto.Keyword = Encryption_Key
        strStringToSend = oCrypto.Encrypt(strStringToSend)


        iTimeout = TimeoutValue
        iErrorRegistering = 0

        If Winsock1.CtlState = 7 Then 'Need to test for connection first

            bolReceivedString = False

            Winsock1.SendData(strStringToSend)


            bolReceivedString = False

            Do Until bolReceivedString = True

                iTimeout = iTimeout - 1

                pause_time(1)

                If iTimeout < 0 Then

                    Return 0
                End If
            Loop


            ' For example 1 when the server accepted the license, or a Winsock error number in
            ' silent mode.
            Send_License_Request_Callable = iErrorRegistering
        Else

            Send_License_Request_Callable = 0

            Err.Clear()
        End If

    End Function

    ''' <summary>
    ''' The only place that ends a pause_time wait.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick

        bolTimerExpired = True

    End Sub

    ''' <summary>
    ''' Selecting the whole license text on click lets the user paste or type a replacement without
    ''' clearing the box first.
    ''' </summary>
    Private Sub txtLicenseNumber_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLicenseNumber.Click
        txtLicenseNumber.SelectionStart = 0
        txtLicenseNumber.SelectionLength = Len(txtLicenseNumber.Text)
    End Sub


    Private Sub txtLicenseNumber_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLicenseNumber.DoubleClick
        txtLicenseNumber.SelectionStart = 0
        txtLicenseNumber.SelectionLength = Len(txtLicenseNumber.Text)
    End Sub


    ''' <summary>
    ''' Handles every server reply. It decrypts the data, reads the numeric code into
    ''' iErrorRegistering, acts on it (storing registration data for codes 1 and 300, otherwise
    ''' mostly showing a message unless in silent mode), and finally sets bolReceivedString so
    ''' whichever request loop is waiting can return.
    ''' </summary>
    Private Sub Winsock1_DataArrival(ByVal eventSender As System.Object, ByVal eventArgs As AxMSWinsockLib.DMSWinsockControlEvents_DataArrivalEvent) Handles Winsock1.DataArrival

        Dim NewLicenseNumber As String          '** The License number found on the serial number server.

        Dim strData As String = ""
        Dim strDecryptedData As String

        Dim strDecodedDataString As String = ""
        Dim strSerialNumber As String
        Dim strLicenseNumber As String

        Debug.Print(Winsock1.CtlState)

        ' Reads the pending data as a string, with 100 passed as the maximum length for this read.
        Winsock1.GetData(strData, VariantType.String, 100)

        ' The reply key must match what the server used: the serial number when one is set,
        ' otherwise the license number.
        If Len(strSerialNumberOfProduct) = 0 Then
            strSerialNumber = strLicenseNumberOfProduct
        Else
            strSerialNumber = strSerialNumberOfProduct
        End If

        oCrypto.Keyword = strSerialNumber
        strDecryptedData = oCrypto.Decrypt(strData)                             '** Decrypt using the Serial Number as the key...

        ' Item 1 of the decrypted reply is always the status code. Item 2 is read only for code 20
        ' (the message text) and code 300 (the increment).
        iErrorRegistering = Val(Get_Item_From_Coded_String(strDecryptedData, 1)) '** The Error code from the server. 1=approved. 2=Invalid. 3=Already-Used.

        If Val(iErrorRegistering) = 20 Then '** A display message from the server, if exists its stored into var strDecodedDataString.
            strDecodedDataString = Get_Item_From_Coded_String(strDecryptedData, 2)

        End If

        ' Falls back to a generic word so the messages below never show an empty contact.
        If Len(strSupportEmailAddress) = 0 Then
            strSupportEmailAddress = "Support"
        End If

        Select Case iErrorRegistering
            Case (1) '** 1=Key Acceptable, Store the NewLicenseNumber into the local data file.


                If bolSilentMode = False Then MsgBox("License Code Accepted.", MsgBoxStyle.OkCancel, "License Status")

                ' On acceptance the cleaned license goes into slot 1, and a key code built from
                ' it, the fixed expiry and the serial in slot 500 goes into slot 501.
                ' Enter_Unlock_Code also fills slot 501, there after verifying a key code.
                strLicenseNumber = clean_up_license(txtLicenseNumber.Text)
                Set_Registration_Data(1, strLicenseNumber)


                '' **** Keycode generation
                '' Given:  a username(String) and an expiration date (java.util.Date) return
                ''         a corresponding keycode.

                oCDKey.Modulus = PRIME_GEN
                NewLicenseNumber = oCDKey.MakeKeyCode(strLicenseNumber, CDate(Date_License_To), Get_Registration_Data(500))

                Set_Registration_Data(501, NewLicenseNumber)    'Stores the new NewLicenseNumber.
                bolReceivedString = True


                txtStatusBar.Text = "License Code Accepted. Close and restart application."

            Case (2)    '** License & Serial number got flagged as non existant or doesn't match.

                If bolSilentMode = False Then MsgBox("The license entered is incorrect for the product you are using." & vbCrLf & "Re-enter the license number, make sure that you are using the correct product.", MsgBoxStyle.OkCancel, "License Status")


            Case (3)

                '** This has already been used (Another user, trying to re-use ...).


                If bolSilentMode = False Then MsgBox("The license that you are entering has already been used for another computer." & vbCrLf & "Please enter a different license number.", MsgBoxStyle.OkCancel, "License Status")

            Case (4)
                If bolSilentMode = False Then MsgBox("The license that you are entering has already been used for another computer." & vbCrLf & "Please enter a different license number. Contact " & strSupportEmailAddress & " to resolve this issue.", MsgBoxStyle.OkCancel, "License Status")


            Case (5)


                If bolSilentMode = False Then MsgBox("The license entered has been disabled by the license server. " & vbCrLf & "Contact " & strSupportEmailAddress & " to resolve this issue.", MsgBoxStyle.OkCancel, "License Status")

            Case (6)
                If bolSilentMode = False Then MsgBox("The license entered is not valid." & vbCrLf & "Contact " & strSupportEmailAddress & " to resolve this issue.", MsgBoxStyle.OkCancel, "License Status")


            Case (7) ' Product is specified in wrong.

                If bolSilentMode = False Then MsgBox("Internal Product Error. The product you requested is not valid." & vbCrLf & "Contact PersonalCRM or use manual registration.", MsgBoxStyle.OkCancel, "License Status")


            Case (10) ' Usage expired.

                If bolSilentMode = False Then MsgBox("The usage for this product has expired." & vbCrLf & "If this message reached you in error, contact " & strSupportEmailAddress & ".", MsgBoxStyle.OkCancel, "License Status")

            Case (11) ' Already Activated.
                If bolSilentMode = False Then MsgBox("This product has already been activated for serial number: " & strSerialNumberOfProduct & vbCrLf & "If this message reached you in error, contact " & strSupportEmailAddress & ".", MsgBoxStyle.OkCancel, "License Status")

            Case (12) ' Serial Number Empty.


                If bolSilentMode = False Then MsgBox("Serial Number Processing Failed. Serial Number Empty. " & vbCrLf & "If this message reached you in error, contact " & strSupportEmailAddress & ".", MsgBoxStyle.OkCancel, "License Status")

            Case (20) ' Server message.

                If bolSilentMode = False Then MsgBox("Server Error Message: " & strDecodedDataString & vbCrLf & "If this message reached you in error, contact " & strSupportEmailAddress & ".", MsgBoxStyle.OkCancel, "License Status")

                ' Licensing Only

            Case (100) ' License Blocked.

                If bolSilentMode = False Then MsgBox("License Blocked. " & vbCrLf & "If this message reached you in error, contact " & strSupportEmailAddress & ".", MsgBoxStyle.OkCancel, "License Status")

            Case (101) ' License Active.

                If bolSilentMode = False Then MsgBox("License is Active. ", MsgBoxStyle.OkCancel, "License Status")

            Case (102) ' License Inactive.

                If bolSilentMode = False Then MsgBox("License is Innactive. ", MsgBoxStyle.OkCancel, "License Status")

            Case (103) ' License Expired.

                If bolSilentMode = False Then MsgBox("License is Expired. ", MsgBoxStyle.OkCancel, "License Status")

            Case (200) ' License Not Existant.

                If bolSilentMode = False Then MsgBox("Error: No such license number for the product on the license server.")

            Case (201) ' Product Not Existant.

                If bolSilentMode = False Then MsgBox("Error: No Such Product is defined for the entered license.")


            Case (203) ' Quota Exceeded

                If bolSilentMode = False Then MsgBox("Error: Failed to reactivate license. Yearly Quota exceeded or allowed reactivations exceeded.")


            Case (205) ' Deactivation Succeeded

                If bolSilentMode = False Then MsgBox("License De-Registration succeeded.")


            Case (206) ' Different Computer Serial Number

                If bolSilentMode = False Then MsgBox("Error: Matching Computer Serial number for the license is different.")


            ' Adds the number in item 2 to the running count in registration slot 5. For example,
            ' a stored 10 plus an item of 5 stores 15.
            Case 300 ' Incrementing usage count.
                Dim iAdd As Integer
                Dim iNewTotalCount As Integer
                iAdd = Val(Get_Item_From_Coded_String(strDecryptedData, 2))
                ' An increment of 0 only shows a message; the unchanged total is still written
                ' back.
                If iAdd = 0 Then MsgBox("Error 8903. Did not succeed on increasing value.")
                iNewTotalCount = Val(Get_Registration_Data(5))
                iNewTotalCount = iNewTotalCount + iAdd
                Set_Registration_Data(5, iNewTotalCount)


            ' Unknown codes are shown inside the N74...XE wrapper, so code 42 would appear as
            ' N7442XE.
            Case Else

                If bolSilentMode = False Then MsgBox("Error on processing license. Contact " & Common_GLobals.strSupportEmailAddress & "." & vbCrLf & "Error N74" & Get_Item_From_Coded_String(strDecryptedData, 1) & "XE", MsgBoxStyle.OkCancel, "License Status")


        End Select
        ' Set for every code, including errors, so a waiting loop ends and returns whatever code
        ' was stored.
        bolReceivedString = True

    End Sub

    ''' <summary>
    ''' Maps a socket error onto the same retry, manual and quit choices as the connect path. Only
    ''' the silent branch sets bolReceivedString, so in interactive mode a waiting loop keeps
    ''' running until data arrives or its countdown runs out.
    ''' </summary>
    Private Sub Winsock1_Error(ByVal eventSender As System.Object, ByVal eventArgs As AxMSWinsockLib.DMSWinsockControlEvents_ErrorEvent) Handles Winsock1.Error

        If bolSilentMode = False Then

            Dim f As New frmActivationError

            f.ShowDialog()

            Select Case Common_GLobals.Activation_Error_Action

                Case 1 ' Try again

                    iErrorRegistering = eventArgs.number

                Case 2 ' Manualy Register

                    iErrorRegistering = eventArgs.number
                    Manual_Registration()
                    bolAbortConnection = True

                Case 3 ' Ignore and Quit
                    iErrorRegistering = eventArgs.number
                    bolAbortConnection = True

            End Select
        Else
            ' Without a user to ask, the error number becomes the result, the connection is
            ' abandoned and any waiting loop is released at once.
            iErrorRegistering = eventArgs.number
            bolAbortConnection = True
            bolReceivedString = True

        End If

    End Sub

    ''' <summary>
    ''' A blocking wait that keeps the UI and the socket events alive. It arms Timer1 for the given
    ''' number of seconds and pumps messages until Timer1_Tick sets bolTimerExpired.
    ''' </summary>
    Sub pause_time(ByRef nseconds As Integer)

        Timer1.Enabled = False
        ' The interval is in milliseconds, so a wait of 1 second gives 1000.
        Timer1.Interval = 1000 * nseconds
        Timer1.Enabled = True
        bolTimerExpired = False
        Do Until bolTimerExpired = True
            System.Windows.Forms.Application.DoEvents()

        Loop
        Timer1.Enabled = False

    End Sub

    ''' <summary>
    ''' Saves the cleaned license to slot 1, then opens the registration web page in a modal browser
    ''' with the serial number, product, license and user details in the query string. When the
    ''' browser closes it tells the user to follow the emailed steps and closes this form.
    ''' </summary>
    Private Sub Manual_Registration()

        Dim strManualRegURL As String
        Dim strSN As String = strSerialNumberOfProduct ' 00000 - 0000 - 0000 - 0000
        ' Splits the serial into 5-4-4-4 groups: for example 12345678901234567 becomes
        ' 12345-6789-0123-4567. A shorter serial yields empty trailing groups.
        strSN = Mid(strSN, 1, 5) & "-" & Mid(strSN, 6, 4) & "-" & Mid(strSN, 10, 4) & "-" & Mid(strSN, 14, 4)

        Set_Registration_Data(1, clean_up_license(txtLicenseNumber.Text))

        strManualRegURL = Our_Registration_Page & "?serialnumber=" & strSN & "&product=" & Software_Heading & "&licensenumber=" & txtLicenseNumber.Text & "&fullname=" & txtUserName.Text & "&company=" & txtUserCompany.Text & "&emailaddress=" & txtUserEmailAddress.Text & "&license=" & txtLicenseNumber.Text & "&productid=" & Common_GLobals.Product_Identification_Number
        Dim f As New frmHelpBrowser
        f.WebBrowser1.Navigate(New Uri(strManualRegURL))


        f.ShowDialog()

        MsgBox("Please follow the directions Emailed to you to activate your proudct.", MsgBoxStyle.OkOnly, "Manual Registration Message")


        Me.Close()
    End Sub


    ''' <summary>
    ''' Asks again for the license number and reopens the registration page with only the serial,
    ''' product and license. It then sets registration slot 550 to 1 and tells the user to enter the
    ''' emailed unlock code.
    ''' </summary>
    Private Sub Resubmit_Manual_Registration()

        Dim strSN As String
        Dim strManualRegURL As String
        Dim strLicense As String
        strLicense = InputBox("Please enter your License Number")
        ' A cancelled or empty InputBox returns an empty string, so nothing is stored or opened
        ' and the form stays open.
        If Len(strLicense) > 0 Then
            strSN = Get_Registration_Data(500)
            strSN = Mid(strSN, 1, 5) & "-" & Mid(strSN, 6, 4) & "-" & Mid(strSN, 10, 4) & "-" & Mid(strSN, 14, 4)

            Set_Registration_Data(1, clean_up_license(strLicense))

            Dim f As New frmHelpBrowser
            strManualRegURL = Our_Registration_Page & "?serialnumber=" & strSN & "&product=" & Software_Heading & "&licensenumber=" & strLicense

            f.WebBrowser1.Navigate(New Uri(strManualRegURL))
            f.ShowDialog()

            Set_Registration_Data(550, 1)

            MsgBox("Enter the unlock code from the email sent to you.", MsgBoxStyle.OkOnly, "Unlock Code Entry")

            Me.Close()

        End If
    End Sub


    ''' <summary>
    ''' Verifies an emailed unlock code offline against the cleaned license and serial numbers using
    ''' the fixed expiry. On success it stores the license in slot 1 and the code in slot 501 and
    ''' returns 1. An invalid code, or any error, returns 0 after showing a message.
    ''' </summary>
    Function Enter_Unlock_Code(ByRef strUnlockCode As Object, ByRef strSerialNumber As Object, ByRef strLicenseNumber As Object) As Integer

        On Error GoTo LicenseLoadFailed

        oCDKey.Modulus = PRIME_GEN

        Dim iStatusOfKeyVerification As Short
        Dim strLicenseNumber_Local As String

        Dim strSerialKey_Local As String
        Dim strUnlockCode_local As String

        strLicenseNumber_Local = clean_up_license(strLicenseNumber)

        strUnlockCode_local = clean_up_license(strUnlockCode)

        strSerialKey_Local = clean_up_license(strSerialNumber)
        ' Status returning 0 is the only value treated as valid; any other value rejects the code.
        iStatusOfKeyVerification = oCDKey.Status(strLicenseNumber_Local, strUnlockCode_local, CDate(Date_License_To), strSerialKey_Local)


        If iStatusOfKeyVerification = 0 Then
            Set_Registration_Data(1, strLicenseNumber_Local)
            Set_Registration_Data(501, strUnlockCode_local)
            Enter_Unlock_Code = 1

            MsgBox("Unlock Code Accepted.", MsgBoxStyle.OkOnly, "Unlock Code Acceptance.")

        Else

            MsgBox("Invalid Keycode. Please try again.", MsgBoxStyle.OkOnly, "Unlock Code Acceptance.")
            Enter_Unlock_Code = 0
        End If


Exit_Enter_Unlock_Code:
        Exit Function

' Shows the error text and returns through the normal exit, leaving the result at its default of
' 0.
LicenseLoadFailed:

        MsgBox("Error processing unlock code. Error: " & Err.Description, MsgBoxStyle.OkOnly, 0)
        Resume Exit_Enter_Unlock_Code
    End Function


    Private Sub lblBanner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblBanner.Click

    End Sub
End Class
