' Wraps licensing helpers in a class with a COM ProgID, so a host can drive trial, activation and
' registry storage through properties and methods. The write-only and read-write properties copy
' host settings into fields: crypto keyword, product ID, registry roots, evaluation counters,
' server host and port, and web pages. The methods then act on those fields through
' Get_Registration_Data, Set_Registration_Data, frmLicenseActivation and frmHelpBrowser. A host
' should set these properties before calling Is_License_Valid, Register_Product or the encrypt and
' decrypt methods. Each activation entry point that sets bolSilentMode does so before it uses the
' form, choosing between an interactive and a silent flow.
Option Strict Off
Option Explicit On
<System.Runtime.InteropServices.ProgIdAttribute("Melritra54123_NET.Melritra54123")> Public Class Melritra54123
#Region "Public Function and Enums"
	Public Function Create_Hidden_Key() As Boolean
		' Returns the helper's Boolean unchanged, with no checks of its own.
		Create_Hidden_Key = Create_Hidden_Registry_Keys()
	End Function
	Public Sub Enter_License()
		' Cleared before the dialog opens, so the activation form runs interactively even if an
		' earlier silent call left this True.
		bolSilentMode = False
		Dim frmLicense As New frmLicenseActivation
		' Reads slot 500, the same value varSerialNumber returns, and hands it to the form before
		' ShowDialog so the form has it when it opens.
		frmLicense.strSerialNumberOfProduct = Get_Registration_Data(500)
		frmLicense.ShowDialog()
	End Sub
	Public Sub Manual_Enter_License()

		Dim Win_Location As New frmHelpBrowser 'Declare our browser form in memory
		Dim strLicense As String

		bolSilentMode = False

		' The stored serial is read here only for the browser query string; this method never
		' writes it back.
		strLicense = Get_Registration_Data(500)

		'Reformat the serial nymber for the browser window, will not write to the registry at this point!

		strLicense = Mid(strLicense, 1, 5) & "-" & Mid(strLicense, 6, 4) & "-" & Mid(strLicense, 10, 4) & "-" & Mid(strLicense, 14, 4)

		' The serial is regrouped into 5-4-4-4 blocks by Mid: a 17-character "ABCDE12345678WXYZ"
		' becomes "ABCDE-1234-5678-WXYZ". Shorter input gives short or empty blocks rather than an
		' error. New Uri throws if varRegistrationPage is not an absolute URI.
		Win_Location.WebBrowser1.Navigate(New Uri(Our_Registration_Page & "?serialnumber=" & strLicense & "&product=" & Software_Heading))

		' Modal, so this Sub returns only after the user closes the browser window.
		Win_Location.ShowDialog()

	End Sub
	Public Function Decrease_Counter() As Integer
		Decrease_Counter = Decrease_Eval_Contact_By_One()
	End Function

	''' <summary>
	''' Without manual mode, the result is whatever Send_License_Request_Callable returns, or 0 when
	''' the server connection does not return 1. In manual mode nothing is assigned, so the Integer
	''' result is its default of 0. With Option Strict Off, bolManualOrNot is compared to False
	''' through late-bound conversion.
	''' </summary>
	Public Function Register_Product(ByRef ProductID As Object, ByRef ProductRegistrationNumber As Object, ByRef Serial_Number As Object, ByRef strUsername As Object, ByRef strCompany As Object, ByRef strEmailAddress As Object, ByRef bolManualOrNot As Object) As Integer

		Dim frmLicenseRequest As New frmLicenseActivation

		' Serial and license number are copied into the form before either branch, so both the
		' silent and the manual paths see them.
		frmLicenseRequest.strSerialNumberOfProduct = Serial_Number
		frmLicenseRequest.strLicenseNumberOfProduct = ProductRegistrationNumber

		If bolManualOrNot = False Then
			'silent online activation(returns the user entered data as a varible!!!!)

			bolSilentMode = True
			' Only a connect result of exactly 1 counts as success; any other value skips the
			' request.
			If frmLicenseRequest.Connect_To_License_Server_Callable = 1 Then

				Register_Product = frmLicenseRequest.Send_License_Request_Callable(ProductID, ProductRegistrationNumber, Serial_Number, strUsername, strCompany, strEmailAddress, bolManualOrNot)

			Else

				Register_Product = 0
			End If
		Else
			'Manual activation(uses a form and returns the values in an online form to be inserted by the user!
			bolSilentMode = False
			' Its return value, if any, is discarded.
			frmLicenseRequest.Manual_License_Activation(ProductRegistrationNumber, Serial_Number, strUsername, strCompany, strEmailAddress)

		End If

	End Function
	''' <summary>
	''' Always silent: returns the server's status for the product and license, or 0 if the
	''' connection result is not 1.
	''' </summary>
	Public Function Check_License_Status(ByRef ProductID As Object, ByRef License_Number As Object) As Integer

		bolSilentMode = True
		Dim frmLicenseRequest As New frmLicenseActivation

		If frmLicenseRequest.Connect_To_License_Server_Callable = 1 Then

			Check_License_Status = frmLicenseRequest.Check_This_License_Status(ProductID, License_Number)

		Else

			Check_License_Status = 0
		End If


	End Function
	Public Sub M1()
		' Forwards to Reset_Serial_Number and reports nothing back.
		Reset_Serial_Number()
	End Sub
	Public Function M1_With_Status() As Integer

		' Unlike M1, this goes through a new activation form and returns its status. bolSilentMode
		' is left as the last caller set it.
		Dim frmLicenseRequest As New frmLicenseActivation
		M1_With_Status = frmLicenseRequest.Reset_Serial_Number_On_Server
	End Function

	Public Function Is_License_Valid() As licStatus
		' The keyword is pushed into oCrypto on each call, so the check uses the latest
		' varEncryptionKeyword value.
		oCrypto.Keyword = Crypto_Keyword
		Is_License_Valid = Check_For_License_Status()

	End Function
	Public Property varSoftwareHeading() As String
		Get
			varSoftwareHeading = Software_Heading

		End Get
		Set(ByVal strSoftwareHeading As String)
			Software_Heading = strSoftwareHeading
		End Set
	End Property
	Public WriteOnly Property varEncryptionKeyword() As String
		Set(ByVal Keyword As String)
			Crypto_Keyword = Keyword
		End Set
	End Property
	Public WriteOnly Property varEncryptionWordString1() As String
		Set(ByVal strMasterString As String)
			strMaster1 = strMasterString
		End Set
	End Property
	Public WriteOnly Property varEncryptionWordString2() As String
		Set(ByVal strMasterString As String)
			strSubmaster1 = strMasterString
		End Set
	End Property
	''' <summary>
	''' Each of these write-only setters only stores its value; nothing here checks it.
	''' </summary>
	Public WriteOnly Property varLicense_Prime_Number() As Integer
		Set(ByVal My_Prime_Number As Integer)
			PRIME_GEN = My_Prime_Number
		End Set
	End Property
	Public WriteOnly Property varMy_Hidden_Root() As String
		Set(ByVal My_Hidden_Root_To_Use As String)
			Microsoft4 = My_Hidden_Root_To_Use
		End Set
	End Property
	Public WriteOnly Property varMy_Hidden_Register() As String
		Set(ByVal My_Hidden_Register_To_Use As String)
			My_Hidden_Register = My_Hidden_Register_To_Use
		End Set
	End Property
	Public WriteOnly Property varMy_Extension_Register() As String
		Set(ByVal My_Extension_Register_To_Use As String)
			My_Extension_Register = My_Extension_Register_To_Use
		End Set
	End Property
	Public WriteOnly Property varInit_Counter_Value() As Integer
		Set(ByVal iMaximumNumber As Integer)
			Max_Number_Of_Converts = iMaximumNumber
		End Set
	End Property
	Public WriteOnly Property varProductID() As Integer
		Set(ByVal Our_Product_Identification As Integer)
			Product_Identification_Number = Our_Product_Identification
		End Set
	End Property
	Public Property UserRegistry1() As String
		Get
            'UPGRADE_WARNING: Couldn't resolve default property of object Get_Registration_Data. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            UserRegistry1 = Get_Registration_Data(11)

		End Get
		Set(ByVal strNewValue As String)

			Call Set_Registration_Data(11, strNewValue) '11 = UserRegistry1
		End Set

	End Property
	Public Property UserRegistry2() As String
		Get
			UserRegistry2 = Get_Registration_Data(12)

		End Get
		Set(ByVal strNewValue As String)


			Call Set_Registration_Data(12, strNewValue)
		End Set

	End Property
	Public Property UserRegistry3() As String
		Get
			UserRegistry3 = Get_Registration_Data(13)

		End Get
		Set(ByVal strNewValue As String)


			Call Set_Registration_Data(13, strNewValue)
		End Set

	End Property
	Public Property UserRegistry4() As String
		Get
			UserRegistry4 = Get_Registration_Data(14)

		End Get
		Set(ByVal strNewValue As String)


			Call Set_Registration_Data(14, strNewValue)
		End Set

	End Property
	Public Property UserRegistry5() As String
		Get
			UserRegistry5 = Get_Registration_Data(15)

		End Get
		Set(ByVal strNewValue As String)


			Call Set_Registration_Data(15, strNewValue)
		End Set

	End Property
	Public Property UserRegistry6() As String
		Get
			UserRegistry6 = Get_Registration_Data(16)

		End Get
		Set(ByVal strNewValue As String)


			Call Set_Registration_Data(16, strNewValue)
		End Set

	End Property
	Public Property UserRegistry7() As String
		Get
			UserRegistry7 = Get_Registration_Data(17)

		End Get
		Set(ByVal strNewValue As String)


			Call Set_Registration_Data(17, strNewValue)
		End Set

	End Property
	Public Property UserRegistry8() As String
		Get
			UserRegistry8 = Get_Registration_Data(18)

		End Get
		Set(ByVal strNewValue As String)


			Call Set_Registration_Data(18, strNewValue)
		End Set

	End Property
	Public Property UserRegistry9() As String
		Get
			UserRegistry9 = Get_Registration_Data(19)

		End Get
		Set(ByVal strNewValue As String)


			Call Set_Registration_Data(19, strNewValue)
		End Set

	End Property
	Public Property UserRegistry10() As String
		Get
			' Slot 10, not 20, as the other UserRegistry properties would suggest.
			UserRegistry10 = Get_Registration_Data(10)

		End Get
		Set(ByVal strNewValue As String)


			Call Set_Registration_Data(10, strNewValue)
		End Set

	End Property
	Public ReadOnly Property Counter_Remain() As Integer
		Get

			' Val(CStr(...)) turns the count into text and parses its leading number back: 42
			' gives "42", then 42. Text with no leading number gives 0.
			Counter_Remain = Val(CStr(Check_The_Number_Of_Converts()))

		End Get
	End Property
	Public ReadOnly Property Check_If_Software_Already_Installed() As Boolean
		Get

			Check_If_Software_Already_Installed = Query_Hidden_Registry_For_Key()

		End Get
	End Property
	Public ReadOnly Property Days_Until_Dead() As Integer
		Get

			' Returns the helper's day count unchanged.
			Days_Until_Dead = Days_Until_Expiration()

		End Get
	End Property
	Public Property varRegistrationPage() As String
		Get
			varRegistrationPage = Our_Registration_Page

		End Get
		Set(ByVal strNewRegistrationPage As String)
			Our_Registration_Page = strNewRegistrationPage
		End Set
	End Property
	Public Property varProductVersionNumber() As String
		Get
			varProductVersionNumber = Our_Product_Version_Number

		End Get
		Set(ByVal strProductVersionNumber As String)
			Our_Product_Version_Number = strProductVersionNumber
		End Set
	End Property
	Public Property varSupportEmailAddress() As String
		Get
			varSupportEmailAddress = strSupportEmailAddress

		End Get
		Set(ByVal strNewSupportEmailAddress As String)
			strSupportEmailAddress = strNewSupportEmailAddress
		End Set
	End Property

	''' <summary>
	''' Each setter fills both fields of one Counter_Array entry: index 0 is paired with 100, 1 with
	''' 500, 2 with 1000 and 3 with 5000. Only the prime comes from the caller.
	''' </summary>
	Public WriteOnly Property varCounterPrime100() As Integer
		Set(ByVal InputValue As Integer)
			Counter_Array(0).Prime_Number_To_Use = InputValue
			Counter_Array(0).Quantity_Of_Counter = 100
		End Set
	End Property
	Public WriteOnly Property varCounterPrime500() As Integer
		Set(ByVal InputValue As Integer)
			Counter_Array(1).Prime_Number_To_Use = InputValue
			Counter_Array(1).Quantity_Of_Counter = 500
		End Set
	End Property
	Public WriteOnly Property varCounterPrime1000() As Integer
		Set(ByVal InputValue As Integer)
			Counter_Array(2).Prime_Number_To_Use = InputValue
			Counter_Array(2).Quantity_Of_Counter = 1000
		End Set
	End Property
	Public WriteOnly Property varCounterPrime5000() As Integer
		Set(ByVal InputValue As Integer)
			Counter_Array(3).Prime_Number_To_Use = InputValue
			Counter_Array(3).Quantity_Of_Counter = 5000
		End Set
	End Property
	Public ReadOnly Property varSerialNumber() As String
		Get
			' Slot 500, the same value Enter_License and Manual_Enter_License read.
			varSerialNumber = Get_Registration_Data(500)

		End Get
	End Property
	Public ReadOnly Property varLicenseNumber() As String

		'UPGRADE_WARNING: Couldn't resolve default property of object Get_Registration_Data(1). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Get
			' Slot 1; the doubled parentheses pass the same value as plain 1.
			varLicenseNumber = Get_Registration_Data((1))

		End Get
	End Property
	Public Property Purchase_Page() As String
		Get
			Purchase_Page = Our_Purchase_Page

		End Get
		Set(ByVal strNewPurchasePage As String)
			Our_Purchase_Page = strNewPurchasePage
		End Set
	End Property
	Public Property Create_In_Local_Machine() As Boolean
		Get
			Create_In_Local_Machine = bolLocalMachine

		End Get
		Set(ByVal bolNewSampleProperty As Boolean)
			' Read back by the Get above. Every new instance resets it to False, so set it after
			' construction.
			bolLocalMachine = bolNewSampleProperty
		End Set
	End Property
	Public WriteOnly Property bolCheckCounter() As Boolean
		Set(ByVal bolNewSampleProperty As Boolean)
			bolCheckEvaluationCounter = bolNewSampleProperty
		End Set
	End Property

	'**************************************************************
	' For API Connection:

	Public Property PortNumber() As Integer
		Get
			PortNumber = Our_Remote_Port

		End Get
		Set(ByVal NewPort As Integer)
			' Stored only; these fields are used elsewhere by the server connection.
			Our_Remote_Port = NewPort
		End Set
	End Property
	Public Property HostToConnectTo() As String
		Get
			HostToConnectTo = Our_Remote_Host

		End Get
		Set(ByVal NewHost As String)
			Our_Remote_Host = NewHost
		End Set
	End Property
	Public Property EvaluationDays() As Integer
		Get
			EvaluationDays = Number_Of_Evaluation_Days

		End Get
		Set(ByVal NewDayValue As Integer)
			' Val on an Integer converts it to text and back, so the stored number equals the one
			' given.
			Number_Of_Evaluation_Days = Val(NewDayValue)
		End Set
	End Property
	Public Sub Display_Purchase_Page()
		Dim Win_Location As New frmHelpBrowser


		' New Uri throws if Purchase_Page is empty or not an absolute URI.
		Win_Location.WebBrowser1.Navigate(New Uri(Our_Purchase_Page))

		Win_Location.ShowDialog()
	End Sub

	Private Sub Class_Initialize_Renamed()
		' Runs from New, so each instance starts with bolLocalMachine False until
		' Create_In_Local_Machine changes it.
		bolLocalMachine = False
	End Sub
	Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub
	Public Function VBarEncrypt(ByVal strEncryptionString As String) As String
		oCrypto.Keyword = Crypto_Keyword
		' The keyword is set before each call, so a later change through varEncryptionKeyword
		' takes effect on the next encrypt.
		VBarEncrypt = oCrypto.Encrypt(strEncryptionString)
	End Function
	Public Function VBarDecrypt(ByVal strEncryptionString As String) As String
		oCrypto.Keyword = Crypto_Keyword
		' Uses the same keyword as VBarEncrypt, so decrypting only round-trips text encrypted
		' under the current keyword.
		VBarDecrypt = oCrypto.Decrypt(strEncryptionString)
	End Function
	''' <summary>
	''' Is_License_Valid returns one of these; higher values mean a more permissive state, with 0
	''' for expired.
	''' </summary>
	Public Enum licStatus
		licRegistered = 2
		licEval = 1
		licExpired = 0
	End Enum
#End Region

End Class
