' Shows the stored serial number and license as dash-grouped text and checks an entered license
' and unlock code with a CDKey object. Saving first tries the global prime as modulus. If that
' fails, it retries with each counter entry's prime, and a match adds that entry's quantity to a
' stored counter instead of saving the license.
Option Strict Off
Option Explicit On
Friend Class frmLicense
	Inherits System.Windows.Forms.Form
	Private oCDKey As New CDKey
    ''' <summary>
    ''' Passed unchanged as the date argument of every Status call.
    ''' </summary>
    Private Const Date_License_To As String = "1/01/2100"

	Private Sub CancelData_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelData.Click
		Me.Close()
	End Sub
	
	Private Sub frmLicense_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim strSerialNumber, temp As String

		strSerialNumber = Get_Registration_Data(500)
		' Splits the stored value into groups of 5, 4, 4 and 4 characters, so 17 characters become
		' three dashes between four groups; shorter values leave empty groups but keep the dashes.
		Me.txtSerialNumber.Text = Mid(strSerialNumber, 1, 5) & "-" & Mid(strSerialNumber, 6, 4) & "-" & Mid(strSerialNumber, 10, 4) & "-" & Mid(strSerialNumber, 14, 4)

        temp = Get_Registration_Data(1)
        ' With nothing stored, the box stays empty instead of showing bare dashes.
        If Len(temp) > 0 Then
            txtLicense.Text = Mid(temp, 1, 5) & "-" & Mid(temp, 6, 4) & "-" & Mid(temp, 10, 4) & "-" & Mid(temp, 14, 4)
        End If
	End Sub
	
	Private Sub SaveData_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SaveData.Click
		On Error GoTo ErrHandler
		Dim strLicense, strUnlockCode, strSerialNumber As String
		Dim nStatus As Short
		Dim current_counter As Integer
		Dim ctr_idx As Integer

		oCDKey.Modulus = Common_GLobals.PRIME_GEN

        ' The serial box holds the dashes added at load, so each value passes through
        ' clean_up_license before Status sees it.
        strLicense = clean_up_license(Me.txtLicense.Text)
		strUnlockCode = clean_up_license(Me.txtUnlockCode.Text)
		strSerialNumber = clean_up_license(Me.txtSerialNumber.Text)

		nStatus = oCDKey.Status(strLicense, strUnlockCode, Date_License_To, strSerialNumber)
		' Only a zero status counts as acceptance; anything else falls through to the counter
		' primes.
		If nStatus = 0 Then
			MsgBox("Unlock Code Accepted.", MsgBoxStyle.OkOnly, "Unlock Code Acceptance")
            Set_Registration_Data(1, strLicense)
            Set_Registration_Data(501, strUnlockCode)
			Me.Close()
		Else
            ' Entries with a prime of zero or less are skipped, and the first entry that accepts
            ' the codes ends the handler.
            For ctr_idx = 0 To 3
                If Counter_Array(ctr_idx).Prime_Number_To_Use > 0 Then
                    oCDKey.Modulus = Counter_Array(ctr_idx).Prime_Number_To_Use
                    nStatus = oCDKey.Status(strLicense, strUnlockCode, Date_License_To, strSerialNumber)
                    If nStatus = 0 Then
                        MsgBox("Counter Value Increased by " & Counter_Array(ctr_idx).Quantity_Of_Counter)
                        ' Val gives 0 for an empty stored value, so a first top-up of 10 stores
                        ' 10.
                        current_counter = Val(Get_Registration_Data(5)) + Counter_Array(ctr_idx).Quantity_Of_Counter
                        Set_Registration_Data(5, current_counter)
                        Me.Close()
                        Exit Sub
                    End If
                End If
            Next

			MsgBox("Invalid Keycode. Please try again.", MsgBoxStyle.OkOnly, "Unlock Code Acceptance")
		End If

ExitHandler:
		Exit Sub
		
ErrHandler: 
		' The form stays open after an error.
		MsgBox("Error processing license. Error: " & Err.Description, MsgBoxStyle.OkOnly, "Save License Error")
		Resume ExitHandler
	End Sub
	
	Private Sub txtLicense_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLicense.Click
		Me.txtLicense.SelectionStart = 0
		Me.txtLicense.SelectionLength = Len(Me.txtLicense.Text)
	End Sub
	
	Private Sub txtSerialNumber_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSerialNumber.Click
		Me.txtSerialNumber.SelectionStart = 0
		Me.txtSerialNumber.SelectionLength = Len(Me.txtSerialNumber.Text)
	End Sub
	
	Private Sub txtUnlockCode_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtUnlockCode.TextChanged
		Me.txtLicense.SelectionStart = 0
		Me.txtLicense.SelectionLength = Len(Me.txtLicense.Text)
	End Sub
End Class
