' Writes one named property onto a late-bound contact object, choosing the property by matching
' the field name against a fixed list of string cases. Most cases pass the value straight through.
' The date and gender cases check the value first, so unusable input is skipped instead of raising
' an error. Any error during an assignment goes to the handler at the end, which exits quietly, so
' callers cannot tell whether the write succeeded. A name with no matching case shows a message
' box instead.
Option Strict Off
Option Explicit On

Partial Module Outlook_Modules
    
	''' <summary>
	''' All three parameters are ByRef, but none is reassigned here, so the caller's variables come
	''' back unchanged. Every property access on OutlookContactItem is resolved at run time, which
	''' is why Option Strict must stay Off for this file.
	''' </summary>
	Public Sub Set_Outlook_Field(ByRef strOutlookField As Object, ByRef strFieldValue As Object, ByRef OutlookContactItem As Object)
		'DESCRIPTION: Sets a field on OutlookContactItem to strFieldValue.
		On Error GoTo Set_Outlook_Field_Error
		
		'------------------------------------------------------------------------------
		Select Case strOutlookField
			Case "Account" 
				OutlookContactItem.Account = strFieldValue
			Case "Anniversary" 
				' Values that IsDate rejects are silently ignored, and the item keeps its existing
				' anniversary. This also stops CDate from raising on text such as "n/a".
				If IsDate(strFieldValue) Then
					OutlookContactItem.Anniversary = CDate(strFieldValue)
				End If
			Case "AssistantName" 
				OutlookContactItem.AssistantName = strFieldValue
			Case "AssistantTelephoneNumber" 
				OutlookContactItem.AssistantTelephoneNumber = strFieldValue
			Case "Birthday" 
				' Same guard as Anniversary, but the conversion is done with Convert.ToDateTime
				' after the check. A value such as "2/3" passes IsDate and is then interpreted by
				' the current culture's date rules.
				If IsDate(strFieldValue) Then
					Dim dtValue As Date
					dtValue = System.Convert.ToDateTime(strFieldValue)
					OutlookContactItem.Birthday = dtValue
				End If
			Case "Business2TelephoneNumber" 
				OutlookContactItem.Business2TelephoneNumber = strFieldValue
			Case "BusinessAddress" 
				OutlookContactItem.BusinessAddress = strFieldValue
			Case "BusinessAddressCity" 
				OutlookContactItem.BusinessAddressCity = strFieldValue
			Case "BusinessAddressCountry" 
				OutlookContactItem.BusinessAddressCountry = strFieldValue
			Case "BusinessAddressPostalCode" 
				OutlookContactItem.BusinessAddressPostalCode = strFieldValue
			Case "BusinessAddressPostOfficeBox" 
				OutlookContactItem.BusinessAddressPostOfficeBox = strFieldValue
			Case "BusinessAddressState" 
				OutlookContactItem.BusinessAddressState = strFieldValue
			Case "BusinessAddressStreet" 
				OutlookContactItem.BusinessAddressStreet = strFieldValue
			Case "BusinessFaxNumber" 
				OutlookContactItem.BusinessFaxNumber = strFieldValue
			Case "BusinessHomePage" 
				OutlookContactItem.BusinessHomePage = strFieldValue
			Case "BusinessTelephoneNumber" 
				OutlookContactItem.BusinessTelephoneNumber = strFieldValue
			Case "Business2TelephoneNumber" 
				OutlookContactItem.Business2TelephoneNumber = strFieldValue
			Case "CallbackTelephoneNumber" 
				OutlookContactItem.CallbackTelephoneNumber = strFieldValue
			Case "CarTelephoneNumber" 
				OutlookContactItem.CarTelephoneNumber = strFieldValue
			Case "Categories" 
				OutlookContactItem.Categories = strFieldValue
			Case "Children" 
				OutlookContactItem.Children = strFieldValue
			Case "Companies" 
				OutlookContactItem.Companies = strFieldValue
			Case "CompanyMainTelephoneNumber" 
				OutlookContactItem.CompanyMainTelephoneNumber = strFieldValue
			Case "CompanyName" 
				OutlookContactItem.CompanyName = strFieldValue
			Case "ComputerNetworkName" 
				OutlookContactItem.ComputerNetworkName = strFieldValue
			Case "CustomerID" 
				OutlookContactItem.CustomerID = strFieldValue
			Case "Department" 
				OutlookContactItem.Department = strFieldValue
			Case "Email1Address" 
				OutlookContactItem.Email1Address = strFieldValue
			Case "Email1AddressType" 
				OutlookContactItem.Email1AddressType = strFieldValue
			Case "Email2Address" 
				OutlookContactItem.Email2Address = strFieldValue
			Case "Email2AddressType" 
				OutlookContactItem.Email2AddressType = strFieldValue
			Case "Email3Address" 
				OutlookContactItem.Email3Address = strFieldValue
			Case "Email3AddressType" 
				OutlookContactItem.Email3AddressType = strFieldValue
			Case "FileAs" 
				OutlookContactItem.FileAs = strFieldValue
			Case "FirstName" 
				OutlookContactItem.FirstName = strFieldValue
			Case "FTPSite" 
				OutlookContactItem.FTPSite = strFieldValue
			Case "FullName" 
				OutlookContactItem.FullName = strFieldValue
			Case "Gender" 
				' Only numeric input is written, and it is passed through unconverted, so a string
				' such as "1" relies on late binding to coerce it to the property's numeric type.
				' A non-numeric value such as "Male" leaves Gender untouched.
				If IsNumeric(strFieldValue) Then
					OutlookContactItem.Gender = strFieldValue
				End If
			Case "GovernmentIDNumber" 
				OutlookContactItem.GovernmentIDNumber = strFieldValue
			Case "Hobby" 
				OutlookContactItem.Hobby = strFieldValue
			Case "Home2TelephoneNumber" 
				OutlookContactItem.Home2TelephoneNumber = strFieldValue
			' The key "HomeAddress" writes HomeAddressStreet rather than a whole-address property.
			' By contrast, BusinessAddress, MailingAddress and OtherAddress each write their own
			' combined-address property.
			Case "HomeAddress" 
				OutlookContactItem.HomeAddressStreet = strFieldValue
			Case "HomeAddressCity" 
				OutlookContactItem.HomeAddressCity = strFieldValue
			Case "HomeAddressCountry" 
				OutlookContactItem.HomeAddressCountry = strFieldValue
			Case "HomeAddressPostalCode" 
				OutlookContactItem.HomeAddressPostalCode = strFieldValue
			Case "HomeAddressPostOfficeBox" 
				OutlookContactItem.HomeAddressPostOfficeBox = strFieldValue
			Case "HomeAddressState" 
				OutlookContactItem.HomeAddressState = strFieldValue
			Case "HomeAddressStreet" 
				OutlookContactItem.HomeAddressStreet = strFieldValue
			Case "HomeFaxNumber" 
				OutlookContactItem.HomeFaxNumber = strFieldValue
			Case "HomeTelephoneNumber" 
				OutlookContactItem.HomeTelephoneNumber = strFieldValue
			Case "Initials" 
				OutlookContactItem.Initials = strFieldValue
			Case "InternetFreeBusyAddress" 
				OutlookContactItem.InternetFreeBusyAddress = strFieldValue
			Case "ISDNNumber" 
				OutlookContactItem.ISDNNumber = strFieldValue
			Case "IMAddress" 
				OutlookContactItem.IMAddress = strFieldValue
			Case "JobTitle" 
				OutlookContactItem.JobTitle = strFieldValue
			Case "Journal" 
				OutlookContactItem.Journal = strFieldValue
			Case "Language" 
				OutlookContactItem.Language = strFieldValue
			Case "LastName" 
				OutlookContactItem.LastName = strFieldValue
			Case "MailingAddress" 
				OutlookContactItem.MailingAddress = strFieldValue
			Case "MailingAddressCity" 
				OutlookContactItem.MailingAddressCity = strFieldValue
			Case "MailingAddressCountry" 
				OutlookContactItem.MailingAddressCountry = strFieldValue
			Case "MailingAddressPostalCode" 
				OutlookContactItem.MailingAddressPostalCode = strFieldValue
			Case "MailingAddressPostOfficeBox" 
				OutlookContactItem.MailingAddressPostOfficeBox = strFieldValue
			Case "MailingAddressState" 
				OutlookContactItem.MailingAddressState = strFieldValue
			Case "MailingAddressStreet" 
				OutlookContactItem.MailingAddressStreet = strFieldValue
			Case "ManagerName" 
				OutlookContactItem.ManagerName = strFieldValue
			Case "MiddleName" 
				OutlookContactItem.MiddleName = strFieldValue
			' Properties whose type is not a string depend on run-time conversion of
			' strFieldValue; a value that cannot be converted raises an error that the handler
			' absorbs.
			Case "Mileage" 
				OutlookContactItem.Mileage = strFieldValue
			Case "MobileTelephoneNumber" 
				OutlookContactItem.MobileTelephoneNumber = strFieldValue
			Case "NetMeetingAlias" 
				OutlookContactItem.NetMeetingAlias = strFieldValue
			Case "NetMeetingServer" 
				OutlookContactItem.NetMeetingServer = strFieldValue
			Case "NickName" 
				OutlookContactItem.NickName = strFieldValue
			Case "OfficeLocation" 
				OutlookContactItem.OfficeLocation = strFieldValue
			Case "OrganizationalIDNumber" 
				OutlookContactItem.OrganizationalIDNumber = strFieldValue
			Case "OtherAddress" 
				OutlookContactItem.OtherAddress = strFieldValue
			Case "OtherAddressCity" 
				OutlookContactItem.OtherAddressCity = strFieldValue
			Case "OtherAddressCountry" 
				OutlookContactItem.OtherAddressCountry = strFieldValue
			Case "OtherAddressPostalCode" 
				OutlookContactItem.OtherAddressPostalCode = strFieldValue
			Case "OtherAddressPostOfficeBox" 
				OutlookContactItem.OtherAddressPostOfficeBox = strFieldValue
			Case "OtherAddressState" 
				OutlookContactItem.OtherAddressState = strFieldValue
			Case "OtherAddressStreet" 
				OutlookContactItem.OtherAddressStreet = strFieldValue
			Case "OtherFaxNumber" 
				OutlookContactItem.OtherFaxNumber = strFieldValue
			Case "OtherTelephoneNumber" 
				OutlookContactItem.OtherTelephoneNumber = strFieldValue
			Case "PagerNumber" 
				OutlookContactItem.PagerNumber = strFieldValue
			Case "PersonalHomePage" 
				OutlookContactItem.PersonalHomePage = strFieldValue
			Case "PrimaryTelephoneNumber" 
				OutlookContactItem.PrimaryTelephoneNumber = strFieldValue
			Case "Profession" 
				OutlookContactItem.Profession = strFieldValue
			Case "RadioTelephoneNumber" 
				OutlookContactItem.RadioTelephoneNumber = strFieldValue
			Case "ReferredBy" 
				OutlookContactItem.ReferredBy = strFieldValue
			Case "Spouse" 
				OutlookContactItem.Spouse = strFieldValue
			Case "Subject" 
				OutlookContactItem.Subject = strFieldValue
			Case "Suffix" 
				OutlookContactItem.Suffix = strFieldValue
			Case "TelexNumber" 
				OutlookContactItem.TelexNumber = strFieldValue
			Case "Title" 
				OutlookContactItem.Title = strFieldValue
			Case "TTYTDDTelephoneNumber" 
				OutlookContactItem.TTYTDDTelephoneNumber = strFieldValue
			' User1 through User4 are generic user-defined text slots on the contact, each mapped
			' one-to-one with no validation.
			Case "User1" 
				OutlookContactItem.User1 = strFieldValue
			Case "User2" 
				OutlookContactItem.User2 = strFieldValue
			Case "User3" 
				OutlookContactItem.User3 = strFieldValue
			Case "User4" 
				OutlookContactItem.User4 = strFieldValue
			Case "WebPage" 
				OutlookContactItem.WebPage = strFieldValue
			' Unknown field names do not raise an error. Instead, a modal message box names the
			' missing key and blocks until it is dismissed, so a mapping table with many unknown
			' names produces one dialog per call.
			Case Else
				MsgBox("Field missing in map: " & strOutlookField)
		End Select
		
' Normal completion and the error path both leave through this label, so nothing after the Select
' Case runs on either path.
Set_Outlook_Field_Exit: 
		
		Exit Sub
		
' Resume jumps to the exit label and clears the pending error, so the error is neither reported
' nor re-raised. The item may then be left with only some of a caller's successive field writes
' applied.
Set_Outlook_Field_Error: 
		
		Resume Set_Outlook_Field_Exit
		
	End Sub
	
End Module
