' Empties a contact item by assigning an empty string to each of its standard text fields, then
' deletes its user-defined properties, and reports any failure in a message box. The parameter is
' an untyped Object, so each property name is resolved at run time. The steps run strictly in
' order, and any error jumps straight to the handler. A failure partway therefore leaves the
' earlier fields blank and the later fields, along with the user properties, unchanged. Nothing in
' this routine saves the item, so the changes stay in memory until the caller persists them.
Partial Module Outlook_Modules

#Region "Outlook - Clear fields"

    ''' <summary>
    ''' The item is modified in place. A name the object does not expose, or a field that refuses an
    ''' empty string, raises an error at run time rather than at compile time.
    ''' </summary>
    Public Sub Clear_Outlook_Fields(ByRef OutlookContactItem)
        Dim etext As String
        ' From here on, any failure transfers control to Err_, so the remaining assignments and
        ' the user-property removal are skipped.
        On Error GoTo Err_

        OutlookContactItem.Account = ""
        OutlookContactItem.AssistantName = ""
        OutlookContactItem.AssistantTelephoneNumber = ""
        OutlookContactItem.Business2TelephoneNumber = ""
        OutlookContactItem.BusinessAddress = ""
        OutlookContactItem.BusinessAddressCity = ""
        OutlookContactItem.BusinessAddressCountry = ""
        OutlookContactItem.BusinessAddressPostalCode = ""
        OutlookContactItem.BusinessAddressPostOfficeBox = ""
        OutlookContactItem.BusinessAddressState = ""
        OutlookContactItem.BusinessAddressStreet = ""
        OutlookContactItem.BusinessFaxNumber = ""
        OutlookContactItem.BusinessHomePage = ""
        OutlookContactItem.BusinessTelephoneNumber = ""
        OutlookContactItem.Business2TelephoneNumber = ""
        OutlookContactItem.CallbackTelephoneNumber = ""
        OutlookContactItem.CarTelephoneNumber = ""
        OutlookContactItem.Categories = ""
        OutlookContactItem.Children = ""
        OutlookContactItem.Companies = ""
        OutlookContactItem.CompanyMainTelephoneNumber = ""
        OutlookContactItem.CompanyName = ""
        OutlookContactItem.ComputerNetworkName = ""
        OutlookContactItem.CustomerID = ""
        OutlookContactItem.Department = ""
        OutlookContactItem.Email1Address = ""
        OutlookContactItem.Email1AddressType = ""
        OutlookContactItem.Email2Address = ""
        OutlookContactItem.Email2AddressType = ""
        OutlookContactItem.Email3Address = ""
        OutlookContactItem.Email3AddressType = ""
        OutlookContactItem.FileAs = ""
        OutlookContactItem.FirstName = ""
        OutlookContactItem.FTPSite = ""
        OutlookContactItem.FullName = ""
        OutlookContactItem.GovernmentIDNumber = ""
        OutlookContactItem.Hobby = ""
        OutlookContactItem.Home2TelephoneNumber = ""
        OutlookContactItem.HomeAddressStreet = ""
        OutlookContactItem.HomeAddressCity = ""
        OutlookContactItem.HomeAddressCountry = ""
        OutlookContactItem.HomeAddressPostalCode = ""
        OutlookContactItem.HomeAddressPostOfficeBox = ""
        OutlookContactItem.HomeAddressState = ""
        OutlookContactItem.HomeAddressStreet = ""
        OutlookContactItem.HomeFaxNumber = ""
        OutlookContactItem.HomeTelephoneNumber = ""
        OutlookContactItem.Initials = ""
        OutlookContactItem.InternetFreeBusyAddress = ""
        OutlookContactItem.ISDNNumber = ""
        OutlookContactItem.IMAddress = ""
        OutlookContactItem.JobTitle = ""
        OutlookContactItem.Language = ""
        OutlookContactItem.LastName = ""
        OutlookContactItem.MailingAddress = ""
        OutlookContactItem.MailingAddressCity = ""
        OutlookContactItem.MailingAddressCountry = ""
        OutlookContactItem.MailingAddressPostalCode = ""
        OutlookContactItem.MailingAddressPostOfficeBox = ""
        OutlookContactItem.MailingAddressState = ""
        OutlookContactItem.MailingAddressStreet = ""
        OutlookContactItem.ManagerName = ""
        OutlookContactItem.MiddleName = ""
        OutlookContactItem.Mileage = ""
        OutlookContactItem.MobileTelephoneNumber = ""
        OutlookContactItem.NetMeetingAlias = ""
        OutlookContactItem.NetMeetingServer = ""
        OutlookContactItem.NickName = ""
        OutlookContactItem.OfficeLocation = ""
        OutlookContactItem.OrganizationalIDNumber = ""
        OutlookContactItem.OtherAddress = ""
        OutlookContactItem.OtherAddressCity = ""
        OutlookContactItem.OtherAddressCountry = ""
        OutlookContactItem.OtherAddressPostalCode = ""
        OutlookContactItem.OtherAddressPostOfficeBox = ""
        OutlookContactItem.OtherAddressState = ""
        OutlookContactItem.OtherAddressStreet = ""
        OutlookContactItem.OtherTelephoneNumber = ""
        OutlookContactItem.OtherFaxNumber = ""
        OutlookContactItem.PagerNumber = ""
        OutlookContactItem.PersonalHomePage = ""
        OutlookContactItem.PrimaryTelephoneNumber = ""
        OutlookContactItem.Profession = ""
        OutlookContactItem.RadioTelephoneNumber = ""
        OutlookContactItem.ReferredBy = ""
        OutlookContactItem.Spouse = ""
        OutlookContactItem.Subject = ""
        OutlookContactItem.Suffix = ""
        OutlookContactItem.TelexNumber = ""
        OutlookContactItem.Title = ""
        OutlookContactItem.TTYTDDTelephoneNumber = ""
        OutlookContactItem.User1 = ""
        OutlookContactItem.User2 = ""
        OutlookContactItem.User3 = ""
        OutlookContactItem.User4 = ""
        OutlookContactItem.WebPage = ""

        ' UPCount only counts passes through the loop. It is never used as an index.
        Dim MyUP As Object, UPCount As Integer
        MyUP = OutlookContactItem.UserProperties
        ' The upper bound MyUP.Count is read once, when the loop starts. Each pass removes the
        ' first item, and the rest shift down, so the loop clears exactly the properties that
        ' existed at the start. For example, with 3 properties the count drops 3→2→1→0. With 0
        ' properties the body never runs.
        For UPCount = 1 To MyUP.Count
            MyUP.Remove(1)
        Next UPCount


' The normal path and the error path both leave through this label.
Exit_:
        Exit Sub

Err_:


        MsgBox("Error " & etext & " " & Err.Description)
        ' Resume clears the pending error before jumping to Exit_, so the routine ends normally
        ' after the message and the caller sees no raised error.
        Resume Exit_
    End Sub


#End Region

End Module
