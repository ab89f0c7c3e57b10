Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports QuabeRel.GlobalVariables
Imports QuabeRel.Database_Access_Routines

Partial Module Outlook_Modules
    ''' <summary>
    ''' Returns True only for a name in the list below. Any other value, including an empty one,
    ''' gives False, and so does any error raised while comparing.
    ''' </summary>
    Function Is_Outlook_Standard_Field(ByRef strOutlookField) As Boolean
        On Error GoTo err_Is_Outlook_Standard_Field

        ' Purpose:  This function will determine if the Outlook Field is considered a
        '           Standard Default Outlook field.
        ' Inputs: strOutlookField - string containing the Outlook Field to be checked.
        ' This is a table of all known Outlook field for Version 8.0
        ' Reason: When converting to String_To_Convert number, if the field is a standard default then
        '         update the AQ000.mdb field type table with the String_To_Convert value.
        Select Case strOutlookField
            ' The first matching Case wins, so listing a name a second time further down has no
            ' effect.
            Case "Account" : Is_Outlook_Standard_Field = True
            Case "Anniversary" : Is_Outlook_Standard_Field = True
            Case "AssistantName" : Is_Outlook_Standard_Field = True
            Case "AssistantTelephoneNumber" : Is_Outlook_Standard_Field = True
            Case "Birthday" : Is_Outlook_Standard_Field = True
            Case "Business2TelephoneNumber" : Is_Outlook_Standard_Field = True
            Case "BusinessAddress" : Is_Outlook_Standard_Field = True
            Case "BusinessAddressCity" : Is_Outlook_Standard_Field = True
            Case "BusinessAddressCountry" : Is_Outlook_Standard_Field = True
            Case "BusinessAddressPostalCode" : Is_Outlook_Standard_Field = True
            Case "BusinessAddressPostOfficeBox" : Is_Outlook_Standard_Field = True
            Case "BusinessAddressState" : Is_Outlook_Standard_Field = True
            Case "BusinessAddressStreet" : Is_Outlook_Standard_Field = True
            Case "BusinessFaxNumber" : Is_Outlook_Standard_Field = True
            Case "BusinessHomePage" : Is_Outlook_Standard_Field = True
            Case "BusinessTelephoneNumber" : Is_Outlook_Standard_Field = True
            Case "Business2TelephoneNumber" : Is_Outlook_Standard_Field = True
            Case "CallbackTelephoneNumber" : Is_Outlook_Standard_Field = True
            Case "CarTelephoneNumber" : Is_Outlook_Standard_Field = True
            Case "Categories" : Is_Outlook_Standard_Field = True
            Case "Children" : Is_Outlook_Standard_Field = True
            Case "Companies" : Is_Outlook_Standard_Field = True
            Case "CompanyMainTelephoneNumber" : Is_Outlook_Standard_Field = True
            Case "CompanyName" : Is_Outlook_Standard_Field = True
            Case "ComputerNetworkName" : Is_Outlook_Standard_Field = True
            Case "CustomerID" : Is_Outlook_Standard_Field = True
            Case "Department" : Is_Outlook_Standard_Field = True
            Case "Email1Address" : Is_Outlook_Standard_Field = True
            Case "Email1AddressType" : Is_Outlook_Standard_Field = True
            Case "Email2Address" : Is_Outlook_Standard_Field = True
            Case "Email2AddressType" : Is_Outlook_Standard_Field = True
            Case "Email3Address" : Is_Outlook_Standard_Field = True
            Case "Email3AddressType" : Is_Outlook_Standard_Field = True
            Case "FileAs" : Is_Outlook_Standard_Field = True
            Case "FirstName" : Is_Outlook_Standard_Field = True
            Case "FTPSite" : Is_Outlook_Standard_Field = True
            Case "FullName" : Is_Outlook_Standard_Field = True
            Case "Gender" : Is_Outlook_Standard_Field = True
            Case "GovernmentIDNumber" : Is_Outlook_Standard_Field = True
            Case "Hobby" : Is_Outlook_Standard_Field = True
            Case "Home2TelephoneNumber" : Is_Outlook_Standard_Field = True
            Case "HomeAddress" : Is_Outlook_Standard_Field = True
            Case "HomeAddressCity" : Is_Outlook_Standard_Field = True
            Case "HomeAddressCountry" : Is_Outlook_Standard_Field = True
            Case "HomeAddressPostalCode" : Is_Outlook_Standard_Field = True
            Case "HomeAddressPostOfficeBox" : Is_Outlook_Standard_Field = True
            Case "HomeAddressState" : Is_Outlook_Standard_Field = True
            Case "HomeAddressStreet" : Is_Outlook_Standard_Field = True
            Case "HomeFaxNumber" : Is_Outlook_Standard_Field = True
            Case "HomeTelephoneNumber" : Is_Outlook_Standard_Field = True
            Case "IMAddress" : Is_Outlook_Standard_Field = True
            Case "Initials" : Is_Outlook_Standard_Field = True
            Case "InternetFreeBusyAddress" : Is_Outlook_Standard_Field = True
            Case "ISDNNumber" : Is_Outlook_Standard_Field = True
            Case "JobTitle" : Is_Outlook_Standard_Field = True
            Case "Journal" : Is_Outlook_Standard_Field = True
            Case "Language" : Is_Outlook_Standard_Field = True
            Case "LastName" : Is_Outlook_Standard_Field = True
            Case "MailingAddress" : Is_Outlook_Standard_Field = True
            Case "MailingAddressCity" : Is_Outlook_Standard_Field = True
            Case "MailingAddressCountry" : Is_Outlook_Standard_Field = True
            Case "MailingAddressPostalCode" : Is_Outlook_Standard_Field = True
            Case "MailingAddressPostOfficeBox" : Is_Outlook_Standard_Field = True
            Case "MailingAddressState" : Is_Outlook_Standard_Field = True
            Case "MailingAddressStreet" : Is_Outlook_Standard_Field = True
            Case "ManagerName" : Is_Outlook_Standard_Field = True
            Case "MiddleName" : Is_Outlook_Standard_Field = True
            Case "Mileage" : Is_Outlook_Standard_Field = True
            Case "MobileTelephoneNumber" : Is_Outlook_Standard_Field = True
            Case "NetMeetingAlias" : Is_Outlook_Standard_Field = True
            Case "NetMeetingServer" : Is_Outlook_Standard_Field = True
            Case "NickName" : Is_Outlook_Standard_Field = True
            Case "OfficeLocation" : Is_Outlook_Standard_Field = True
            Case "OrganizationalIDNumber" : Is_Outlook_Standard_Field = True
            Case "OtherAddress" : Is_Outlook_Standard_Field = True
            Case "OtherAddressCity" : Is_Outlook_Standard_Field = True
            Case "OtherAddressCountry" : Is_Outlook_Standard_Field = True
            Case "OtherAddressPostalCode" : Is_Outlook_Standard_Field = True
            Case "OtherAddressPostOfficeBox" : Is_Outlook_Standard_Field = True
            Case "OtherAddressState" : Is_Outlook_Standard_Field = True
            Case "OtherAddressStreet" : Is_Outlook_Standard_Field = True
            Case "OtherFaxNumber" : Is_Outlook_Standard_Field = True
            Case "OtherTelephoneNumber" : Is_Outlook_Standard_Field = True
            Case "PagerNumber" : Is_Outlook_Standard_Field = True
            Case "PersonalHomePage" : Is_Outlook_Standard_Field = True
            Case "PrimaryTelephoneNumber" : Is_Outlook_Standard_Field = True
            Case "Profession" : Is_Outlook_Standard_Field = True
            Case "RadioTelephoneNumber" : Is_Outlook_Standard_Field = True
            Case "ReferredBy" : Is_Outlook_Standard_Field = True
            Case "Spouse" : Is_Outlook_Standard_Field = True
            Case "Subject" : Is_Outlook_Standard_Field = True
            Case "Suffix" : Is_Outlook_Standard_Field = True
            Case "TelexNumber" : Is_Outlook_Standard_Field = True
            Case "Title" : Is_Outlook_Standard_Field = True
            Case "TTYTDDTelephoneNumber" : Is_Outlook_Standard_Field = True
            Case "User1" : Is_Outlook_Standard_Field = True
            Case "User2" : Is_Outlook_Standard_Field = True
            Case "User3" : Is_Outlook_Standard_Field = True
            Case "User4" : Is_Outlook_Standard_Field = True
            Case "WebPage" : Is_Outlook_Standard_Field = True


            Case Else : Is_Outlook_Standard_Field = False
        End Select
        Exit Function
' The error path leaves the result at its default of False.
err_Is_Outlook_Standard_Field:
        Exit Function
    End Function
    ''' <summary>
    ''' Rebuilds Outlook_Fields_To_Convert from every Field_Match row. Entries fill indexes 0 to
    ''' iNumber_Outlook_Fields - 1, and the array is always one slot longer than the count.
    ''' </summary>
    Sub Setup_Global_Array_Of_Fields_To_Convert()
        Dim strTextMessage As String
        ' Purpose:  This sub routine will setup the known outlook fields based on the
        '           outlook version we are synchronizing. This subroutine will attempt to
        '           find the closest matching Outlook version based on the User Outlook Version.
        ' Reason:   This information is used to convert fields during synchronization.
        ' This is the default conversion code from the field match form.
        Dim rstFieldMatch As New ADODB.Recordset
        On Error GoTo err_Setup_Global_Array_Of_Fields_To_Convert
        ' Define the global array of fields to be converted by setting to the field
        ' match selected for the definition file.

        ' Mark no fields to convert yet in Global Array.
        iNumber_Outlook_Fields = 0
        ' Resets the array to a single empty slot so a rerun never keeps entries from an earlier
        ' load.
        ReDim Outlook_Fields_To_Convert(0)

        Open_Records("Field_Match", ADODB.CursorLocationEnum.adUseClient, "Setup Global Array of Fields to convert", rstFieldMatch)
        Do While Not rstFieldMatch.EOF
            strTextMessage = "CS1016"
            iNumber_Outlook_Fields = iNumber_Outlook_Fields + 1
            ' The array is grown before the new row is written. With 3 rows the upper bound ends
            ' at 3, entries sit at 0 to 2, and slot 3 stays empty.
            ReDim Preserve Outlook_Fields_To_Convert(iNumber_Outlook_Fields)
            Outlook_Fields_To_Convert(iNumber_Outlook_Fields - 1).ACT_Field_ID = rstFieldMatch.Fields("ACT_Field_Number").Value
            Outlook_Fields_To_Convert(iNumber_Outlook_Fields - 1).Outlook_Field_Type = Check_For_Null(rstFieldMatch.Fields("Field_Type"))
            ' Field_Type goes through Check_For_Null, but these remaining columns are assigned
            ' directly from the recordset value.
            Outlook_Fields_To_Convert(iNumber_Outlook_Fields - 1).User_Defined = rstFieldMatch.Fields("Outlook_User_Defined_Field").Value
            Outlook_Fields_To_Convert(iNumber_Outlook_Fields - 1).Outlook_Field_Name = rstFieldMatch.Fields("Outlook_Field_Name").Value
            Outlook_Fields_To_Convert(iNumber_Outlook_Fields - 1).ACT_Field_Name = rstFieldMatch.Fields("ACT_Field_Name").Value
            strTextMessage = "CS1018"
            rstFieldMatch.MoveNext()
        Loop
        Close_Records(rstFieldMatch)
        Exit Sub
' A failing row stops the load after a message box. Entries written before it stay in the array.
err_Setup_Global_Array_Of_Fields_To_Convert:
        MsgBox("Error on Setup Global Array Of Fields To Convert. Error: " & Err.Description)
        Close_Records(rstFieldMatch)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Deletes every item in the folder identified by entry and store ID. An empty entry ID returns
    ''' before any status form is opened.
    ''' </summary>
    Sub Clean_Items_From_Outlook_Folder(ByVal strEntryID As String, ByVal strStoreID As String, ByRef strFormStatusPanel As String)
        Dim APPOutlookToolbar As Object
        Dim APPOutlookFolder As Object
        Dim APPOutlookCollection As Object
        Dim APPOutLookItem As Object
        Dim A As Integer
        Dim lngRecordCount As Integer
        Dim strErrorLocation As String

        ' Purpose:  This sub routine will cleanup the items in Outlook from a previous run.
        ' Inputs:   strEntryID = The EntryID of the Outlook folder to be cleaned.
        '           strStoreID = The StoreID of the Outlook store holding the folder.
        '           strFormStatusPanel = Receives the progress text shown on the status form.
        ' Reason:   This procedure is called to delete all records from the user Outlook clients
        '           list (the Outlook Contacts, Notes, Calendar, Tasks, and Journals. It is also
        '           called during a FULL synchronization when cleaning out ALL account data from
        '           Outlook prior to the synchronization.'
        ' If no folder to process, then exit.
        If Len(strEntryID) = 0 Then Exit Sub
        On Error GoTo err_Clean_Items_From_Outlook_Folder
        ' Only one status form exists at a time. Any earlier one is closed first, and this one
        ' stays open after the sub returns until the next call closes it.
        If Not frmStatusFormDisplay Is Nothing Then frmStatusFormDisplay.Close()
        frmStatusFormDisplay = New frmStatusForm
        frmStatusFormDisplay.Show()
        ' Mount the folder.
        strErrorLocation = "13950 - Error Mounting Folder"
        ' A folder that cannot be found ends the sub quietly, leaving the status form open and no
        ' items touched.
        APPOutlookFolder = gOutlookNamespace.GetFolderFromID(strEntryID, strStoreID)
        If APPOutlookFolder Is Nothing Then
            GoTo exit_Clean_Items_From_Outlook_Folder
        End If
        ' Retrieve the collection of Items from Outlook
        APPOutlookCollection = APPOutlookFolder.Items
        ' The count is read once before deleting, so the loop bounds stay fixed while the
        ' collection shrinks.
        If APPOutlookCollection.Count > 0 Then
            ' Delete each item within the collection.
            lngRecordCount = APPOutlookCollection.Count()
            ' Delete all of the items in this folder. IF we have an error, then
            ' perform the subsequent Deletes with failure.
            On Error Resume Next
            ' Goes from the last index down to 1 so each Delete only shifts items already visited.
            ' Counting upward over the 1-based Outlook Items collection would skip every item that
            ' slides into a just-deleted slot.
            For A = lngRecordCount To 1 Step -1
                ' Progress shows only on every fifth index. With 12 items the panel reads
                ' "Cleaning: 12/10" and then "Cleaning: 12/5", so a folder of fewer than 5 items
                ' shows no count.
                If (A Mod 5 = 0) Then
                    ' The caller's copy of the progress text is updated together with the panel.
                    strFormStatusPanel = "Cleaning: " & lngRecordCount & "/" & A
                    frmStatusFormDisplay.StatusBar1.Panels(1).Text = "Cleaning: " & lngRecordCount & "/" & A
                    ' Lets the status form repaint and stay responsive during a long run of
                    ' deletes.
                    System.Windows.Forms.Application.DoEvents()
                End If
                ' From here, a Delete that fails is cleared and the loop moves on, so one locked
                ' item neither stops the cleaning nor reaches the message box below.
                On Error Resume Next
                If (Err.Number <> 0) Then
                    Err.Clear()
                Else
                    APPOutlookCollection.item(A).Delete()
                    If (Err.Number <> 0) Then
                        Err.Clear()
                    End If
                End If
            Next A
        End If
exit_Clean_Items_From_Outlook_Folder:

        Exit Sub

err_Clean_Items_From_Outlook_Folder:
        MsgBox("Error on Clean Contact Outlook Folder. Error: " & Err.Description)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Empties one of the current profile's default Outlook folders, chosen by olFolderID. It
    ''' follows the same steps and error rules as Clean_Items_From_Outlook_Folder.
    ''' </summary>
    Sub Clean_Items_From_Outlook_Default_Folder(ByVal olFolderID As Integer, ByRef strFormStatusPanel As String)
        Dim APPOutlookToolbar As Object
        Dim APPOutlookFolder As Object
        Dim APPOutlookCollection As Object
        Dim APPOutLookItem As Object
        Dim A As Integer
        Dim lngRecordCount As Integer
        Dim strErrorLocation As String

        ' Purpose:  This sub routine will cleanup the items in Outlook from a previous run.
        ' Inputs:   olFolderID = The Integer value passed to the GetDefaultFolder procedure to
        '                   indicate the type of default folder to open.
        '           strFormStatusPanel = Receives the progress text shown on the status form.
        ' Reason:   This procedure is called to delete all records from the user Outlook clients
        '           list (the Outlook Contacts, Notes, Calendar, Tasks, and Journals. It is also
        '           called during a FULL synchronization when cleaning out ALL account data from
        '           Outlook prior to the synchronization.'
        On Error GoTo err_Clean_Items_From_Outlook_Default_Folder
        If Not frmStatusFormDisplay Is Nothing Then frmStatusFormDisplay.Close()
        frmStatusFormDisplay = New frmStatusForm
        frmStatusFormDisplay.Show()
        ' Mount the folder.
        strErrorLocation = "13950 - Error Mounting Folder"
        ' If no default folder is returned, the sub exits with the status form still shown.
        APPOutlookFolder = gOutlookNamespace.GetDefaultFolder(olFolderID)
        If APPOutlookFolder Is Nothing Then
            GoTo exit_Clean_Items_From_Outlook_Default_Folder
        End If
        ' Retrieve the collection of Items from Outlook
        APPOutlookCollection = APPOutlookFolder.Items
        If APPOutlookCollection.Count > 0 Then
            ' Delete each item within the collection.
            lngRecordCount = APPOutlookCollection.Count()
            ' Delete all of the items in this folder. IF we have an error, then
            ' perform the subsequent Deletes with failure.
            On Error Resume Next
            ' Deletes run from the highest index down so removing an item never shifts one that is
            ' still to be deleted.
            For A = lngRecordCount To 1 Step -1
                If (A Mod 5 = 0) Then
                    strFormStatusPanel = "Cleaning: " & lngRecordCount & "/" & A
                    frmStatusFormDisplay.StatusBar1.Panels(1).Text = "Cleaning: " & lngRecordCount & "/" & A
                    System.Windows.Forms.Application.DoEvents()
                End If
                ' Failed deletes are cleared and skipped. Only errors before the loop reach the
                ' message box.
                On Error Resume Next
                If (Err.Number <> 0) Then
                    Err.Clear()
                Else
                    APPOutlookCollection.item(A).Delete()
                    If (Err.Number <> 0) Then
                        Err.Clear()
                    End If
                End If
            Next A
        End If
exit_Clean_Items_From_Outlook_Default_Folder:
        Exit Sub
err_Clean_Items_From_Outlook_Default_Folder:
        MsgBox("Error on Clean Contact Outlook Folder. Error: " & Err.Description)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Opens the page or link with the machine's default handler. When that fails and
    ''' bolReportError is True, the link goes to the clipboard and the user gets manual steps. When
    ''' bolReportError is False, a failure is silent.
    ''' </summary>
    Sub Display_HTML_Page(ByVal strHTMLPage_To_Display As String, ByVal bolReportError As Boolean)
        ' Purpose:  This subroutine will display or explore version setup information.
        '           This subroutine will perform the work for the Help Toolbar menu item.
        '           This call will be directed to the default html viewer for that machine,
        '           normally Internet Explore application..
        '           If the PC for the user has disabled menu systems, then this application
        '           will place the needed information in the clipboard for the user to access.
        On Error Resume Next
        Err.Clear()
        ' Under On Error Resume Next, a failure here is caught as Err.Number instead of an
        ' exception, which is what the following test relies on.
        Process.Start(strHTMLPage_To_Display)
        If Err.Number Then
            Err.Clear()
            If bolReportError Then
                ' The clipboard is emptied first so the user cannot paste something stale if
                ' setting the text fails. Errors here are also swallowed by Resume Next.
                System.Windows.Forms.Clipboard.Clear()
                System.Windows.Forms.Clipboard.SetText(strHTMLPage_To_Display)
                MsgBox("Your Windows security settings disabled our software from opening the link to the online page requested." & vbNewLine _
                  & "The link has been copied to the Windows clipboard. To access the page, do the following:" & vbNewLine _
                  & "    1. Start your Web Browser" & vbNewLine _
                  & "    2. Position the cursor on the links box." & vbNewLine _
                  & "    3. Type Ctrl-V to paste the link to the web browser." & vbNewLine _
                  & "    4. Press Return to go to the selected page." & vbNewLine _
                  & " " & vbNewLine _
                  & "We apologize for this error. Access our web site directly at http://www.vendor-support.example to contact support if you need to.")
            End If
        End If
    End Sub
End Module
