Option Strict Off
Option Explicit On

Partial Module Outlook_Modules

#Region "Synchronization"

    ''' <summary>
    ''' Synchronizes every user loaded into User_Database_Settings: logs in to ACT!, loads the field
    ''' map and the FileAs structure, starts Outlook when it isn't running and converts the ACT!
    ''' contacts that the user's filter selects. Stop (bolCancelConversion) ends the run between
    ''' items; a run that was not stopped, took all the user's contacts (no -F or -GUID) and was
    ''' refused no contact by the evaluation counter moves the user's updater dates to its start.
    ''' </summary>
    Public Sub Process_User_Contacts()

        Dim iUserIndex As Integer
        Dim dRunStart As Date = Now

        For iUserIndex = 0 To Total_User_Database_Settings - 1
            If bolCancelConversion Then Exit For
            If Set_Up_User_Synchronization(iUserIndex) Then
                Total_Records_To_Be_Deleted = 0
                bolEvalConvertRefused = False
                Contacts_In_Scope = New Dictionary(Of Guid, Act.Framework.Contacts.Contact)
                If User_Database_Settings(iUserIndex).bolSyncContacts And User_Database_Settings(iUserIndex).iFilteringType <> ContactFilterType.DonotConvert Then
                    Synchronize_Contacts(iUserIndex)
                End If
                If Not bolCancelConversion Then Synchronize_Activities(iUserIndex)
                If Not bolCancelConversion Then Preview_Records_To_Be_Deleted(iUserIndex)
                Close_Contact_Index()
                Close_Activity_Synchronization_Database()
                Close_Tasks_Synchronization_Database()
                Report_Statistics(iUserIndex)
                If Not (bolCancelConversion Or bolBackgroundConvertFromFile Or bolBackgroundGUIDProcessing Or bolEvalConvertRefused) Then
                    Update_Conversion_Date_For_User(User_Database_Settings(iUserIndex).strACTUniqueID, dRunStart, Updater_DB_Contacts.Update_Contacts_And_Activities_Date)
                End If
            End If
        Next
        If bolCancelConversion Then PCRM_Status_Handling_Module("Synchronization stopped.", True, 0)

    End Sub

    ' Logs in to ACT! as the user's login, starts Outlook when it isn't running, and loads the
    ' field map and the FileAs structure. False when the run can't go on for this user.
    Private Function Set_Up_User_Synchronization(ByVal iUserIndex As Integer) As Boolean

        Dim Login As Login_Record

        With User_Database_Settings(iUserIndex)
            PCRM_Status_Handling_Module("Synchronizing " & .strACTUsername, False, 0)
            Login = ACT_Login_With_Username_And_Password(.strACTUsernameLogin, .strACTUserPassword, frmMainInterface.txtDatabase.Text)
            If Not Login.bolLoginSuccess Then
                PCRM_Status_Handling_Module("Failed to log in to the ACT! database " & frmMainInterface.txtDatabase.Text & " for " & .strACTUsername & ".", True, 0)
                Return False
            End If
            If gOutlookNamespace Is Nothing Then
                If Not Start_Outlook("", "") Then Return False
            End If
            Setup_Global_Array_Of_Fields_To_Convert()
            If .iUserFileAsCustomSetting = 0 Then Construct_FileAs_Structure(iUserIndex)
            ' The command line's choices: -F converts the contacts of a file, with its file
            ' action (-FN/-FR/-FD); -F and -FS are full runs, which pass no updater date.
            If bolBackgroundConvertFromFile Then
                .iFilteringType = ContactFilterType.ConvertFromFile
                .strFilenameAsContactInput = strBackgroundFilename
                .iFilenamePostProcessing = iBackgroundFilenameFullSyncFileAction
            End If
            If bolBackgroundConvertFromFile Or bolBackgroundFilenameFullSync Then
                .bolContactsUpdaterEnabled = False
                .bolActivityUpdaterEnabled = False
            End If
        End With
        Current_Database_Settings.bolIgnoreUpdateDates = frmMainInterface.chkIgnoreUpdateDates.Checked
        Return True

    End Function

    ' The contacts passes over the index table and the Outlook contacts folder: ACT! to Outlook,
    ' then new Outlook contacts to ACT!, then the contacts to delete on either side.
    Private Sub Synchronize_Contacts(ByVal iUserIndex As Integer)

        Dim ACTContact As Act.Framework.Contacts.Contact

        If Not Open_Contact_Index(iUserIndex) Then Exit Sub
        If Not Mount_Outlook_Contact_Folder(iUserIndex) Then
            PCRM_Status_Handling_Module("The Outlook contacts folder of " & User_Database_Settings(iUserIndex).strACTUsername & " could not be opened.", True, 0)
            Close_Contact_Index()
            Exit Sub
        End If
        With User_Database_Settings(iUserIndex)
            .Statistics.dContactConversionBegin = Now
            For Each ACTContact In Select_In_Scope(iUserIndex)
                System.Windows.Forms.Application.DoEvents()
                If bolCancelConversion Then Exit For
                .Statistics.iACTContactsNumberChecked += 1
                PCRM_Status_Handling_Module("Contact: " & ACTContact.FullName, False, 1)
                Synchronize_ACT_Contact(ACTContact, iUserIndex)
            Next
            If Not bolCancelConversion And .bolSyncContactsAddNewOutlookToACT Then Add_New_Outlook_Contacts_To_ACT(iUserIndex)
            If Not bolCancelConversion Then Find_Contacts_To_Be_Deleted(iUserIndex)
            ' A contacts file is renamed (1) or deleted (2) once it has been converted.
            If Not bolCancelConversion And .iFilteringType = ContactFilterType.ConvertFromFile Then
                Select Case .iFilenamePostProcessing
                    Case 1 : Rename(.strFilenameAsContactInput, .strFilenameAsContactInput & "." & Format(Now, "yyyyMMddHHmmss"))
                    Case 2 : Kill(.strFilenameAsContactInput)
                End Select
            End If
            .Statistics.dContactConversionEnd = Now
        End With

    End Sub

    ' The contacts the run takes (the user's filter), which the activities follow too.
    Private Contacts_In_Scope As Dictionary(Of Guid, Act.Framework.Contacts.Contact)

    Private Function Select_In_Scope(ByVal iUserIndex As Integer) As List(Of Act.Framework.Contacts.Contact)
        Dim Selected As List(Of Act.Framework.Contacts.Contact)
        With User_Database_Settings(iUserIndex)
            If .iFilteringType = ContactFilterType.ConvertCalendarOnly Or .iFilteringType = ContactFilterType.ConvertOnlyCalendarAndTodos Then
                Create_Calendar_Conversion_Array(.strACTUniqueID, .bolIncludePrivateActivities, .bolIncludePrivateContacts, .bolMatchManagerField)
            End If
            Selected = Select_ACT_Contacts(.iFilteringType, .strGroupID, .bolIncludeSubgroups, .strLookupACTFieldID, .iLookupComparer, .strLookupFieldValue, .strLookupACTFieldType, .bolIncludePrivateContacts, .strFilenameAsContactInput)
        End With
        ' -GUID on the command line takes one contact.
        If bolBackgroundGUIDProcessing Then Selected.RemoveAll(Function(c) Not String.Equals(c.ID.ToString, strBackgroundGUIDToProcess, StringComparison.OrdinalIgnoreCase))
        Contacts_In_Scope = Selected.ToDictionary(Function(c) c.ID)
        Return Selected
    End Function

    ''' <summary>
    ''' One ACT! contact. A new one becomes an Outlook contact. For a paired one, an ACT! change (or
    ''' any, with Force Overwrite; none before the updater's date) is written to Outlook and an
    ''' Outlook change to ACT! when chosen; when both changed, the dominant database wins. One whose
    ''' Outlook contact is gone is offered for deletion in ACT! when chosen, else made again. The
    ''' index row keeps both sides' modification times.
    ''' </summary>
    Private Sub Synchronize_ACT_Contact(ByVal ACTContact As Act.Framework.Contacts.Contact, ByVal iUserIndex As Integer)

        Dim strID As String = ACTContact.ID.ToString
        Dim OutlookRecord As Outlook_ID_Record
        Dim OutlookItem As Object = Nothing
        Dim bolACTChanged, bolOutlookChanged As Boolean

        On Error GoTo Error_Handler
        With User_Database_Settings(iUserIndex)
            OutlookRecord = Get_Outlook_Record(strID, .iContactSyncCounter)
            If bolCancelConversion Then Exit Sub
            If OutlookRecord.EntryID <> "" Then
                On Error Resume Next
                OutlookItem = gOutlookNamespace.GetItemFromID(OutlookRecord.EntryID)
                Err.Clear()
                On Error GoTo Error_Handler
                If OutlookItem Is Nothing And .bolSyncContactsRemoveACTWhenRemovedInOutlook Then
                    Add_Record_To_Be_Deleted(strID, ItemsToAddOrDelete.ACTContact_Delete, ACTContact.FullName, "", OutlookRecord.EntryID)
                    Exit Sub
                End If
            End If
            If OutlookItem Is Nothing Then
                If Not Take_Evaluation_Convert() Then Exit Sub
                OutlookItem = oContacts.Items.Add(olContactItem)
                Write_ACT_Contact_To_Outlook(ACTContact, OutlookItem, iUserIndex)
                OutlookItem.Save()
                .Statistics.iOutlookContactsAdded += 1
            Else
                bolACTChanged = Current_Database_Settings.bolIgnoreUpdateDates OrElse (Changed_Since(ACTContact.LastModified, OutlookRecord.ACT_Update_Date) _
                                AndAlso Not (.bolContactsUpdaterEnabled AndAlso ACTContact.LastModified <= CDate(.dContacts_Updater_Date)))
                bolOutlookChanged = .bolSyncContactsUpdateACTFromOutlook And Not Current_Database_Settings.bolIgnoreUpdateDates _
                                    AndAlso Changed_Since(OutlookItem.LastModificationTime, OutlookRecord.Outlook_Update_Date)
                If bolACTChanged And bolOutlookChanged Then
                    If .iSyncDominantDatabase = 1 Then bolACTChanged = False Else bolOutlookChanged = False
                End If
                If bolACTChanged Then
                    If Not Take_Evaluation_Convert() Then Exit Sub
                    If Current_Database_Settings.bolClearRecordBeforeUpdate Then Clear_Outlook_Fields(OutlookItem)
                    Write_ACT_Contact_To_Outlook(ACTContact, OutlookItem, iUserIndex)
                    OutlookItem.Save()
                    .Statistics.iOutlookContactsUpdated += 1
                ElseIf bolOutlookChanged Then
                    Process_Contact_From_Outlook_To_ACT(ACTContact, OutlookItem, iUserIndex)
                    .Statistics.iACTContactsUpdated += 1
                Else
                    Exit Sub
                End If
            End If
            Update_Contacts_Sync_Data(ACTContact.LastModified, OutlookItem.EntryID, OutlookItem.LastModificationTime, strID, OutlookItem.FileAs, .iContactSyncCounter, True)
        End With
        Exit Sub

Error_Handler:
        PCRM_Status_Handling_Module("Error on synchronizing contact " & ACTContact.FullName & ". Error: " & Err.Description, True, 0)

    End Sub

    ' Under an evaluation licence each contact converted to Outlook takes one off the licence
    ' manager's counter; with none left, no more are converted, and the run keeps the updater date.
    Private bolEvalConvertRefused As Boolean

    Private Function Take_Evaluation_Convert() As Boolean
        If Not bolTemporary_License Then Return True
        If Our_License_Manager.Counter_Remain <= 0 Then bolEvalConvertRefused = True : Return False
        Our_License_Manager.Decrease_Counter()
        Return True
    End Function

    ' The Outlook contacts that the index doesn't hold become ACT! contacts.
    Private Sub Add_New_Outlook_Contacts_To_ACT(ByVal iUserIndex As Integer)

        Dim OutlookItem As Object
        Dim NewItems As New List(Of String)

        For Each OutlookItem In oContacts.Items
            If Not Does_Outlook_Contact_Exist(OutlookItem.EntryID, iUserIndex) Then NewItems.Add(OutlookItem.EntryID)
        Next
        For Each strEntryID As String In NewItems
            System.Windows.Forms.Application.DoEvents()
            If bolCancelConversion Then Exit For
            Add_Outlook_Contact_To_ACT_Database(strEntryID, iUserIndex)
            User_Database_Settings(iUserIndex).Statistics.iACTContactsAdded += 1
        Next

    End Sub

    ''' <summary>
    ''' Copies each mapped field of an Outlook contact into its ACT! contact (the reverse of
    ''' Write_ACT_Contact_To_Outlook; an evaluation copy copies no phone numbers or e-mail
    ''' addresses), takes the text written above the note marker in the body as a new ACT! note,
    ''' and saves both.
    ''' </summary>
    Public Sub Process_Contact_From_Outlook_To_ACT(ByVal ACTContact As Act.Framework.Contacts.Contact, ByVal OutlookItem As Object, ByVal iUserIndex As Integer)

        Dim iField As Integer
        Dim Value As Object
        Dim strLines() As String
        Dim strBody As String
        Dim iMarker As Integer

        For iField = 0 To iNumber_Outlook_Fields - 1
            With Outlook_Fields_To_Convert(iField)
                If bolTemporary_License And (Is_Phone_Field(.Outlook_Field_Name) Or .Outlook_Field_Name Like "Email#Address") Then Continue For
                If .User_Defined Then
                    Value = Get_Outlook_User_Field(.Outlook_Field_Name, OutlookItem)
                Else
                    Value = CallByName(OutlookItem, .Outlook_Field_Name, CallType.Get)
                End If
                If TypeOf Value Is Date Then Value = If(CDate(Value) = Date.MinValue, "", CDate(Value).ToShortDateString())
                If Current_Database_Settings.bolMergeAddressLines And (.ACT_Field_ID = "TBL_CONTACT.BUSINESS_LINE1" Or .ACT_Field_ID = "TBL_CONTACT.HOME_LINE1") Then
                    strLines = Split(CStr(Value) & vbCrLf & vbCrLf, vbCrLf, 3)
                    For iLine As Integer = 0 To 2
                        ACTContact.Fields(Replace(.ACT_Field_ID, "_LINE1", "_LINE" & (iLine + 1))) = Trim(strLines(iLine).Replace(vbCrLf, " "))
                    Next
                Else
                    ACTContact.Fields(.ACT_Field_ID) = CStr(Value)
                End If
            End With
        Next
        strBody = OutlookItem.Body & ""
        iMarker = InStr(strBody, strNoteMarker)
        If iMarker > 1 AndAlso Trim(Left(strBody, iMarker - 1)).Length > 0 Then
            ACTContact.AddNote(Trim(Left(strBody, iMarker - 1)))
            OutlookItem.Body = Mid(strBody, iMarker)
            OutlookItem.Save()
        End If
        ACTContact.Update()

    End Sub

    ' Keeps a contact that came from Outlook in the group being synchronized.
    Public Sub Add_ACT_Contact_To_Group(ByVal ACTContact As Act.Framework.Contacts.Contact, ByVal strGroupID As String)
        For Each actGroup As Act.Framework.Groups.Group In ACTFM.Groups.GetGroups(Nothing)
            If String.Equals(actGroup.ID.ToString, strGroupID, StringComparison.OrdinalIgnoreCase) Then actGroup.AddContact(ACTContact)
        Next
    End Sub

    ''' <summary>
    ''' The index rows this run did not reach: a contact deleted in ACT! is offered for deletion in
    ''' Outlook when chosen; one that left the group, file or lookup is when the filter's own
    ''' removal option is on, and then only items that carry their ACT! ID when that option says so.
    ''' </summary>
    Private Sub Find_Contacts_To_Be_Deleted(ByVal iUserIndex As Integer)

        Dim ACTContacts As New Dictionary(Of String, Act.Framework.Contacts.Contact)(StringComparer.OrdinalIgnoreCase)
        Dim bolOutOfScope, bolOnlyTagged As Boolean
        Dim strID, strEntryID As String
        Dim OutlookItem As Object

        For Each ACTContact As Act.Framework.Contacts.Contact In ACTFM.Contacts.GetContacts(Nothing)
            ACTContacts(ACTContact.ID.ToString) = ACTContact
        Next
        With User_Database_Settings(iUserIndex)
            Select Case .iFilteringType
                Case ContactFilterType.ConvertGroupsOnly
                    bolOutOfScope = .bolGroupMatchToOutlook
                    bolOnlyTagged = .bolGroupRemoveOnlyA2OCreatedItems
                Case ContactFilterType.ConvertFromFile
                    bolOutOfScope = .bolFilenameMatchToOutlook
                    bolOnlyTagged = .bolFilenameRemoveOnlyA2OCreatedItems
                Case ContactFilterType.ConvertFromLookup
                    bolOutOfScope = .bolLookupMatchToOutlook
                    bolOnlyTagged = .bolLookupRemoveOnlyA2OCreatedItems
            End Select
            If rstContactSyncDB.BOF = False Then rstContactSyncDB.MoveFirst()
            Do Until rstContactSyncDB.EOF
                If rstContactSyncDB.Fields("SyncCounter").Value <> .iContactSyncCounter Then
                    strID = rstContactSyncDB.Fields("ACT_Item_ID").Value
                    strEntryID = Trim(rstContactSyncDB.Fields("Outlook_EntryID").Value & "")
                    If Not ACTContacts.ContainsKey(strID) Then
                        If .bolSyncContactsRemoveOutlookWhenRemovedInACT Then Add_Record_To_Be_Deleted(strID, ItemsToAddOrDelete.OutlookContact_Delete, rstContactSyncDB.Fields("Name").Value & "", "", strEntryID)
                    ElseIf bolOutOfScope Then
                        OutlookItem = Nothing
                        On Error Resume Next
                        OutlookItem = gOutlookNamespace.GetItemFromID(strEntryID)
                        Err.Clear()
                        On Error GoTo 0
                        If OutlookItem IsNot Nothing AndAlso (Not bolOnlyTagged OrElse OutlookItem.BillingInformation = strID) Then
                            Add_Record_To_Be_Deleted(strID, ItemsToAddOrDelete.OutlookContact_Delete, ACTContacts(strID).FullName, "", strEntryID)
                        End If
                    End If
                End If
                rstContactSyncDB.MoveNext()
            Loop
        End With

    End Sub

    Friend Sub Add_Record_To_Be_Deleted(ByVal strACTID As String, ByVal iType As ItemsToAddOrDelete, ByVal strName As String, ByVal strRegarding As String, ByVal strOutlookEntryID As String)
        ReDim Preserve Records_To_Be_Deleted(Total_Records_To_Be_Deleted)
        With Records_To_Be_Deleted(Total_Records_To_Be_Deleted)
            .strACTID = strACTID
            .iACTType = iType
            .strContactName = strName
            .ACTRegarding = strRegarding
            .strOutlookEntryID = strOutlookEntryID
        End With
        Total_Records_To_Be_Deleted += 1
    End Sub

    ''' <summary>
    ''' Lists the items to delete in frmPreviewSyncItems (type, action, name, reason) for the user
    ''' to confirm; in background mode the options already chose them, so they are carried out
    ''' without asking. When the user does not synchronize them, the index counters are set back
    ''' so the same items are offered again next time.
    ''' </summary>
    Private Sub Preview_Records_To_Be_Deleted(ByVal iUserIndex As Integer)

        Dim Preview As frmPreviewSyncItems
        Dim bolInACT As Boolean

        If Total_Records_To_Be_Deleted = 0 Then Exit Sub
        Preview = New frmPreviewSyncItems
        Preview.iUserIndex = iUserIndex
        For iRecord As Integer = 0 To Total_Records_To_Be_Deleted - 1
            With Records_To_Be_Deleted(iRecord)
                bolInACT = .iACTType < ItemsToAddOrDelete.OutlookContact_Delete
                With Preview.ListItemsToBeDeleted.Items.Add(Item_Type_Name(.iACTType))
                    .SubItems.Add(If(bolInACT, "Delete in ACT!", "Delete in Outlook"))
                    .SubItems.Add(Records_To_Be_Deleted(iRecord).strContactName & If(Records_To_Be_Deleted(iRecord).ACTRegarding <> "", " - " & Records_To_Be_Deleted(iRecord).ACTRegarding, ""))
                    .SubItems.Add(If(bolInACT, "Removed from Outlook", "Removed from ACT! or from the synchronized contacts"))
                    .Tag = iRecord
                End With
            End With
        Next
        If bolBackgroundProcessing Then
            Preview.Carry_Out_Listed_Items()
        Else
            Preview.ShowDialog()
        End If
        If bolCancelConversion Then Set_Counters_The_Same_As_User()

    End Sub

    ' "Contact", "Meeting", "Calendar", "Task", ... from the action's name.
    Private Function Item_Type_Name(ByVal iType As ItemsToAddOrDelete) As String
        Return iType.ToString().Replace("ACT", "").Replace("Outlook", "").Replace("_Delete", "")
    End Function

    ' A modification time later than the one stored; the index keeps times to the microsecond.
    Friend Function Changed_Since(ByVal dModified As Date, ByVal dStored As Date) As Boolean
        Return (dModified - dStored).TotalMilliseconds >= 1
    End Function

    ''' <summary>
    ''' Writes an ACT! contact into an Outlook contact item through the field map, with the FileAs,
    ''' phone numbers formatted by the database's phone settings, address lines merged when chosen,
    ''' groups or ID/Status as categories when chosen, notes and histories in the body when chosen,
    ''' and the ACT! ID in BillingInformation. An evaluation copy writes no phone numbers or e-mail
    ''' addresses.
    ''' </summary>
    Public Sub Write_ACT_Contact_To_Outlook(ByVal ACTContact As Act.Framework.Contacts.Contact, ByVal OutlookItem As Object, ByVal iUserIndex As Integer)

        Dim iField As Integer
        Dim strValue As String
        Dim UserProperty As Object

        For iField = 0 To iNumber_Outlook_Fields - 1
            With Outlook_Fields_To_Convert(iField)
                If bolTemporary_License And (Is_Phone_Field(.Outlook_Field_Name) Or .Outlook_Field_Name Like "Email#Address") Then Continue For
                strValue = ACTContact.Fields(.ACT_Field_ID)
                If Current_Database_Settings.bolMergeAddressLines And (.ACT_Field_ID = "TBL_CONTACT.BUSINESS_LINE1" Or .ACT_Field_ID = "TBL_CONTACT.HOME_LINE1") Then
                    strValue = Merge_Address_Lines(ACTContact, Replace(.ACT_Field_ID, "_LINE1", "_LINE"))
                End If
                If .ACT_Field_ID Like "TBL_CONTACT.*PHONE" Then
                    strValue = Format_Phone_Number(strValue, ACTContact.Fields(If(.ACT_Field_ID Like "*HOME*", "TBL_CONTACT.HOME_COUNTRYNAME", "TBL_CONTACT.BUSINESS_COUNTRYNAME")))
                End If
                If .User_Defined Then
                    UserProperty = OutlookItem.UserProperties.Find(.Outlook_Field_Name)
                    If UserProperty Is Nothing Then UserProperty = OutlookItem.UserProperties.Add(.Outlook_Field_Name, olText)
                    UserProperty.Value = strValue
                Else
                    Set_Outlook_Field(.Outlook_Field_Name, strValue, OutlookItem)
                End If
            End With
        Next

        OutlookItem.FileAs = Construct_FileAs(ACTContact, iUserIndex)
        Select Case Current_Database_Settings.iConvertGroupsToCategories
            Case 1
                OutlookItem.Categories = String.Join(", ", ACTContact.GetGroups().Select(Function(g) g.Name).ToArray())
            Case 2
                OutlookItem.Categories = ACTContact.Fields("TBL_CONTACT.CATEGORY")
        End Select
        If User_Database_Settings(iUserIndex).bolConvertNotesHistoryToBodyTextEnabled Then
            OutlookItem.Body = strNoteMarker & Notes_And_Histories_As_Body(ACTContact, iUserIndex)
        End If
        OutlookItem.BillingInformation = ACTContact.ID.ToString

    End Sub

    Private Function Is_Phone_Field(ByVal strOutlookField As String) As Boolean
        Return strOutlookField Like "*TelephoneNumber" Or strOutlookField Like "*FaxNumber" Or strOutlookField = "PagerNumber" Or strOutlookField = "ISDNNumber" Or strOutlookField = "TelexNumber"
    End Function

    ' Address lines 1, 2 and 3 of the business or home address, one a line.
    Private Function Merge_Address_Lines(ByVal ACTContact As Act.Framework.Contacts.Contact, ByVal strLinePrefix As String) As String
        Dim Lines As New List(Of String)
        For iLine As Integer = 1 To 3
            If Trim(ACTContact.Fields(strLinePrefix & iLine)).Length > 0 Then Lines.Add(Trim(ACTContact.Fields(strLinePrefix & iLine)))
        Next
        Return String.Join(vbCrLf, Lines.ToArray())
    End Function

    ''' <summary>
    ''' An ACT! phone number as it goes to Outlook: ten digits as (AAA) NNN-NNNN, the default area
    ''' code before a seven-digit number when chosen, leading zeroes of the area code removed when
    ''' chosen (unless the contact's country is one of the exceptions), the country code in front
    ''' when chosen, and the extension (after an "x") added after the extension text when chosen.
    ''' </summary>
    Public Function Format_Phone_Number(ByVal strPhone As String, ByVal strCountry As String) As String

        Dim Phone As Phone_Number_Structure
        Dim iExtension As Integer

        If Trim(strPhone).Length = 0 Then Return ""
        iExtension = InStr(1, strPhone, "x", CompareMethod.Text)
        If iExtension > 0 Then
            Phone.strExtension = Trim(Mid(strPhone, iExtension + 1))
            strPhone = Left(strPhone, iExtension - 1)
        End If
        Phone.strPhoneNumber_Unformatted = New String(strPhone.Where(Function(c) Char.IsDigit(c)).ToArray())
        With Current_Database_Settings
            If .bolAreaCodeDefaultEnabled And Phone.strPhoneNumber_Unformatted.Length = 7 Then
                Phone.strPhoneNumber_Unformatted = .strAreaCodeToUse & Phone.strPhoneNumber_Unformatted
            End If
            If .bolRemoveAreaCodeLeadingZeroes AndAlso Not Is_Listed(strCountry, .strRemoveAreaCodeLeadingZeroesException) Then
                Phone.strPhoneNumber_Unformatted = Phone.strPhoneNumber_Unformatted.TrimStart("0"c)
            End If
            If Phone.strPhoneNumber_Unformatted.Length = 10 Then
                Phone.strPhoneNumber_Formatted = "(" & Left(Phone.strPhoneNumber_Unformatted, 3) & ") " & Mid(Phone.strPhoneNumber_Unformatted, 4, 3) & "-" & Mid(Phone.strPhoneNumber_Unformatted, 7)
            Else
                Phone.strPhoneNumber_Formatted = Phone.strPhoneNumber_Unformatted
            End If
            If .bolAddCountryCode And .strCountryCode <> "" Then
                Phone.strCountryCode = "+" & .strCountryCode.TrimStart("+"c)
                Phone.strPhoneNumber_Formatted = Phone.strCountryCode & " " & Phone.strPhoneNumber_Formatted
            End If
            If .bolMergePhoneNumbers And Phone.strExtension <> "" Then
                Phone.strPhoneNumber_Formatted = Phone.strPhoneNumber_Formatted & .strExtensionPhone & Phone.strExtension
            End If
        End With
        Return Phone.strPhoneNumber_Formatted

    End Function

    Private Function Is_Listed(ByVal strValue As String, ByVal List() As String) As Boolean
        Return Trim(strValue).Length > 0 AndAlso List IsNot Nothing AndAlso List.Any(Function(s) String.Equals(Trim(s), Trim(strValue), StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>
    ''' The FileAs of an ACT! contact by the user's choice: 0 the user's own build string (parsed by
    ''' Construct_FileAs_Structure; each &lt;...[Field]...&gt; part is kept only when its field has
    ''' a value), or Company; (Company) Last, First; First Last; Last, First; Last, First
    ''' (Company); Last, First - Company; Last, First Company; and the Force_Last ones, which take
    ''' the last word of the full name as the last name.
    ''' </summary>
    Public Function Construct_FileAs(ByVal ACTContact As Act.Framework.Contacts.Contact, ByVal iUserIndex As Integer) As String

        Dim strFirst As String = Trim(ACTContact.Fields("TBL_CONTACT.FIRSTNAME"))
        Dim strLast As String = Trim(ACTContact.Fields("TBL_CONTACT.LASTNAME"))
        Dim strCompany As String = Trim(ACTContact.Fields("TBL_CONTACT.COMPANYNAME"))
        Dim strName As String
        Dim strFileAs As String = ""
        Dim iLastSpace As Integer
        Dim strPart As String

        strName = Join_Parts(", ", strLast, strFirst)
        Select Case User_Database_Settings(iUserIndex).iUserFileAsCustomSetting
            Case 0
                For iItem As Integer = 0 To Total_Build_Items - 1
                    With FileAsBuildStructure(iItem)
                        strPart = Build_Field_Value(ACTContact, .strACTVariable)
                        If strPart <> "" Then
                            strPart = Replace(.strACTFullVariableString, .strACTVariableString, strPart)
                            strFileAs &= Mid(strPart, 2, Len(strPart) - 2)
                        End If
                    End With
                Next
                Return Trim(strFileAs)
            Case 1
                Return If(strCompany <> "", strCompany, strName)
            Case 2
                Return Trim(If(strCompany <> "", "(" & strCompany & ") ", "") & strName)
            Case 3
                Return Join_Parts(" ", strFirst, strLast)
            Case 4
                Return strName
            Case 5
                Return Trim(strName & If(strCompany <> "", " (" & strCompany & ")", ""))
            Case 6
                Return Join_Parts(" - ", strName, strCompany)
            Case 7
                Return Join_Parts(" ", strName, strCompany)
            Case Else
                strName = Trim(ACTContact.FullName & "")
                iLastSpace = InStrRev(strName, " ")
                If iLastSpace > 0 Then strName = Mid(strName, iLastSpace + 1) & ", " & Left(strName, iLastSpace - 1)
                Select Case User_Database_Settings(iUserIndex).iUserFileAsCustomSetting
                    Case 8
                        Return Trim(strName & If(strCompany <> "", " (" & strCompany & ")", ""))
                    Case 9
                        Return Join_Parts(" - ", strName, strCompany)
                    Case Else
                        Return Join_Parts("  ", strName, strCompany)
                End Select
        End Select

    End Function

    ' A build string's field: an ACT! field by its name (with or without TBL_CONTACT.) or by the
    ' name the field list shows.
    Private Function Build_Field_Value(ByVal ACTContact As Act.Framework.Contacts.Contact, ByVal strField As String) As String
        Dim F As Act.Framework.Contacts.ContactFieldDescriptor
        For Each F In ACTFM.Contacts.GetContactFieldDescriptors()
            If String.Equals(F.Name, strField, StringComparison.OrdinalIgnoreCase) Or String.Equals(F.Name, "TBL_CONTACT." & strField, StringComparison.OrdinalIgnoreCase) Or String.Equals(F.DisplayName, strField, StringComparison.OrdinalIgnoreCase) Then
                Return Trim(ACTContact.Fields(F.Name))
            End If
        Next
        Return ""
    End Function

    Private Function Join_Parts(ByVal strSeparator As String, ByVal ParamArray Parts() As String) As String
        Return String.Join(strSeparator, Parts.Where(Function(s) s <> "").ToArray())
    End Function

    ''' <summary>
    ''' The contact's notes and histories as body text: each under its header, newest first, with
    ''' the date, the owner when chosen and the text; histories of the enabled kinds only, both
    ''' from the filter date on when the date filter is on, and cut to the maximum body size.
    ''' </summary>
    Public Function Notes_And_Histories_As_Body(ByVal ACTContact As Act.Framework.Contacts.Contact, ByVal iUserIndex As Integer) As String

        Dim Body As New System.Text.StringBuilder
        Dim Setting As User_Specific_Database_Structure = User_Database_Settings(iUserIndex)

        Dim Notes = ACTContact.GetNotes().Where(Function(n) Not Setting.bolNotesHistoryFilter OrElse n.DisplayDate >= Setting.dNotesHistoryFilterDate).OrderByDescending(Function(n) n.DisplayDate).ToList()
        Dim Histories = ACTContact.GetHistories().Where(Function(h) (Not Setting.bolNotesHistoryFilter OrElse h.StartTime >= Setting.dNotesHistoryFilterDate) AndAlso History_Enabled_Array(h.HistoryType)).OrderByDescending(Function(h) h.StartTime).ToList()
        If Notes.Count > 0 Then
            Body.AppendLine(If(Current_Database_Settings.strNotesHeading <> "", Current_Database_Settings.strNotesHeading, "Notes"))
            For Each ACTNote In Notes
                Body.AppendLine(ACTNote.DisplayDate.ToString() & If(Setting.bolBodyTextAddOwnerToSubjectLine, " " & ACTNote.OwnerName, "") & ": " & ACTNote.NoteText)
            Next
        End If
        If Histories.Count > 0 Then
            Body.AppendLine(If(Current_Database_Settings.strHistoryHeading <> "", Current_Database_Settings.strHistoryHeading, "History"))
            For Each ACTHistory In Histories
                Body.AppendLine(ACTHistory.StartTime.ToString() & If(Setting.bolBodyTextAddOwnerToSubjectLine, " " & ACTHistory.OwnerName, "") & ": " & ACTHistory.Regarding & " - " & ACTHistory.Details)
            Next
        End If
        If Setting.iBodyTextMaxHistoryItems > 0 And Body.Length > Setting.iBodyTextMaxHistoryItems Then Body.Length = Setting.iBodyTextMaxHistoryItems
        Return Body.ToString()

    End Function

    ' The run's counts, on the status form and in the log.
    Private Sub Report_Statistics(ByVal iUserIndex As Integer)
        With User_Database_Settings(iUserIndex).Statistics
            PCRM_Status_Handling_Module(User_Database_Settings(iUserIndex).strACTUsername & ": " & .iACTContactsNumberChecked & " ACT! contacts checked, " & .iOutlookContactsAdded & " added to Outlook, " & .iOutlookContactsUpdated & " updated in Outlook, " & .iOutlookContactsRemoved & " removed from Outlook, " & _
                                        .iACTContactsAdded & " added to ACT!, " & .iACTContactsUpdated & " updated in ACT!, " & .iACTContactsRemoved & " removed from ACT!.", True, 0)
            PCRM_Status_Handling_Module(User_Database_Settings(iUserIndex).strACTUsername & ": calendar " & .iOutlookCalendarAdded & " added to Outlook, " & .iOutlookCalendarUpdated & " updated in Outlook, " & .iOutlookCalendarRemoved & " removed from Outlook, " & .iACTCalendarAdded & " added to ACT!, " & .iACTCalendarUpdated & " updated in ACT!, " & .iACTCalendarRemoved & " removed from ACT!; tasks " & _
                                        .iOutlookTasksAdded & " added to Outlook, " & .iOutlookTasksUpdated & " updated in Outlook, " & .iOutlookTasksRemoved & " removed from Outlook, " & .iACTTasksAdded & " added to ACT!, " & .iACTTasksUpdated & " updated in ACT!, " & .iACTTasksRemoved & " removed from ACT!.", True, 0)
            If bolTemporary_License AndAlso Our_License_Manager.Counter_Remain <= 0 Then PCRM_Status_Handling_Module("No eval convert quota left!", True, 0)
        End With
    End Sub

#End Region

End Module
