' Logs into an ACT! database through the Act framework and fills two list views on
' frmMainInterface so that ACT! contact fields can be paired with Outlook contact fields. The
' pairings are kept through ADO in Field_Match. Initialize_Database_Fields drives the flow: it
' makes sure the shared ACTFM object is logged on, lists the contact field descriptors, adds
' built-in and stored custom Outlook fields, and then applies saved matches. Rows are linked
' through Tag strings of the form -:::-key-:::-, where the key is the ACT! field name, so the ACT!
' list must be filled before matches are applied or defaults are written.
Option Strict Off
Option Explicit On
Imports ADODB
Module actLOGIN
    '--------This function validates if ACT! login is ok-------
    '----------------- Global Declarations ------------------------------------
    Public bOK As Boolean
    Public nCurrentTable As Short
    Public dbName As String
    Public bAlreadyLoggedIn As Boolean
    '-----------------------------------------------------------------------------
    Public Function ACT_Login_With_Username_And_Password(ByVal strACT_Username As String, ByVal strACT_Password As String, ByVal strACT_Database_Name As String) As Login_Record
        'This function logs into ACT using a username and password
        Dim strStatus As String
        ' Returns a Login_Record whose bolLoginSuccess tells whether ACTFM ended up logged on.
        ' strUsername and strPassword are filled only on success, and bolLoginPasswordChanged
        ' becomes True once the credentials dialog has been shown.
        Dim Login_Result As Login_Record
        Dim frmValidateUserD As frmValidateUser
        Dim At_Login_Record As Login_Record

        At_Login_Record = Nothing

        frmValidateUserD = New frmValidateUser

        'Set up a structure to return the Username and Password if changed and if Login Success.
        If bolDebug_Mode = True Then
            MsgBox("DBG30010: ACT_Login_With_Username_And_Password")
        End If
        ' Any earlier framework session is closed and cleared first, so each call starts from a
        ' new ActFramework instead of reusing an existing logon.
        Call PCRM_Status_Handling_Module("Closing ACT!", False, 0)
        Call Close_And_Clear_ACT_Database_Object()
        If bolDebug_Mode = True Then
            MsgBox("DBG30011: ACT_Login_With_Username_And_Password")
        End If
        At_Login_Record.bolLoginSuccess = False
        If bolDebug_Mode = True Then
            MsgBox("DBG30012: ACT_Login_With_Username_And_Password")
        End If
        ' The result starts as a failure, and every path that does not reach the IsLoggedOn check
        ' below returns it that way.
        Login_Result = At_Login_Record
        If bolDebug_Mode = True Then
            MsgBox("DBG30013: ACT_Login_With_Username_And_Password")
        End If
        ' A database path that is not an existing file fails at once, before any framework object
        ' is created, so ACTFM stays in the cleared state left by the close above.
        If My.Computer.FileSystem.FileExists(strACT_Database_Name) = False Then
            Login_Result.bolLoginPasswordChanged = False
            Login_Result.bolLoginSuccess = False
        Else
            If bolDebug_Mode = True Then
                MsgBox("DBG30014: ACT_Login_With_Username_And_Password")
            End If
            Call PCRM_Status_Handling_Module("Starting ACT! Framework.", False, 0)
            frmMainInterface.StatusBarPanel1.Text = "Starting ACT! Framework"
            ' The new framework goes into the global ACTFM. Initialize_Database_Fields tests that
            ' object with Is Nothing and IsLoggedOn to decide whether it must call this login
            ' again.
            ACTFM = New Act.Framework.ActFramework
            If bolDebug_Mode = True Then
                MsgBox("DBG30015: ACT_Login_With_Username_And_Password")
            End If
            '-----This is the top application logon level for the ACT! API-------
            '--- Login with username and password from storage table -----
            If strACT_Username Is Nothing Then strACT_Username = ""
            If strACT_Password Is Nothing Then strACT_Password = ""
            ' An empty username replaces both values with the stored admin credentials and
            ' discards any password passed in. For example, ("", "x") is turned into the admin
            ' username and the admin password.
            If strACT_Username.Length = 0 Then
                strACT_Username = Current_Database_Settings.strAdminUsername
                strACT_Password = Current_Database_Settings.strAdminPassword
            End If
            ' Repeated after the substitution because the stored settings may themselves hold
            ' Nothing, so LogOn always receives strings.
            If strACT_Username Is Nothing Then strACT_Username = ""
            If strACT_Password Is Nothing Then strACT_Password = ""
            '------------------------------------------------------------------------
            If bolDebug_Mode = True Then
                MsgBox("DBG30016: ACT_Login_With_Username_And_Password")
            End If
            If ACTFM Is Nothing Then
                Call PCRM_Status_Handling_Module("Error creating the ACT! Database Interface. Error:" & Err.Description, True, 0)
                Err.Clear()
                MsgBox("Error creating the ACT! Database Interface." & vbCrLf & "Contact vendor-support.example Support.")
                Login_Result.bolLoginSuccess = False
            Else
                strStatus = "300005"
                If bolDebug_Mode = True Then
                    MsgBox("DBG30017: ACT_Login_With_Username_And_Password")
                End If
                Call PCRM_Status_Handling_Module("Logging into ACT!", False, 0)
                frmMainInterface.StatusBarPanel1.Text = "Logging in to ACT!"
                Try
                    If bolDebug_Mode = True Then
                        MsgBox("DBG30018: ACT_Login_With_Username_And_Password")
                    End If
                    ' Any exception from this first LogOn is treated as bad credentials and leads
                    ' to the prompt below, which allows exactly one retry.
                    ACTFM.LogOn(strACT_Database_Name, strACT_Username, strACT_Password) ' ACT! API Call
                Catch
                    If bolDebug_Mode = True Then
                        MsgBox("DBG30018: ACT_Login_With_Username_And_Password")
                    End If
                    Err.Clear()
                    frmValidateUserD = New frmValidateUser
                    ' The dialog is prefilled with the password that was just tried and with a
                    ' message naming the database path that failed.
                    frmValidateUserD.txtPassword.Text = strACT_Password
                    frmValidateUserD.lblMessage.Text = "Failed to login to database: " & strACT_Database_Name & ". Please re-enter the Username and Password."
                    Call PCRM_Status_Handling_Module("Failed to login to database: " & strACT_Database_Name & ". Please re-enter the Username and Password.", True, 0)
                    ' Set as soon as the prompt appears, whether or not the user edits anything,
                    ' so callers treat the dialog's values as new credentials to store.
                    Login_Result.bolLoginPasswordChanged = True

                    frmValidateUserD.ShowDialog()
                    ' The values are read before Dispose, which releases the form and its text
                    ' boxes.
                    strACT_Username = frmValidateUserD.txtUsername.Text
                    strACT_Password = frmValidateUserD.txtPassword.Text
                    frmValidateUserD.Dispose()
                    Try
                        If bolDebug_Mode = True Then
                            MsgBox("DBG30019: ACT_Login_With_Username_And_Password")
                        End If
                        ' Second and last attempt, using the dialog's credentials. A failure here
                        ' reports the error and does not reopen the prompt.
                        ACTFM.LogOn(strACT_Database_Name, strACT_Username, strACT_Password) ' ACT! API Call
                        Call PCRM_Status_Handling_Module("Succeeded to login to ACT! database.", False, 0)
                        frmMainInterface.StatusBarPanel1.Text = ""
                    Catch
                        If bolDebug_Mode = True Then
                            MsgBox("DBG30020: ACT_Login_With_Username_And_Password")
                        End If
                        Login_Result.bolLoginSuccess = False
                        Call PCRM_Status_Handling_Module("Failed to login to ACT! database.", True, 0)
                        MsgBox("Failed to login to ACT! Database!")
                        frmMainInterface.StatusBarPanel1.Text = ""
                        ' Jumping to PlainExit skips the IsLoggedOn check, so the caller gets
                        ' bolLoginSuccess False and empty credentials even though
                        ' bolLoginPasswordChanged is already True; callers must test success
                        ' first.
                        GoTo PlainExit
                    End Try
                End Try
                If bolDebug_Mode = True Then
                    MsgBox("DBG30021: ACT_Login_With_Username_And_Password")
                End If
                frmMainInterface.StatusBarPanel1.Text = ""
                ' Success is judged by IsLoggedOn and not merely by LogOn returning. Only here are
                ' the credentials that worked copied into the result for the caller to keep.
                If ACTFM.IsLoggedOn = True Then
                    Login_Result.bolLoginSuccess = True
                    Login_Result.strUsername = strACT_Username
                    Login_Result.strPassword = strACT_Password
                Else
                    Login_Result.bolLoginSuccess = False
                End If
                If bolDebug_Mode = True Then
                    MsgBox("DBG30022: ACT_Login_With_Username_And_Password")
                End If
            End If
        End If
PlainExit:
        Return Login_Result
    End Function

    ''' <summary>
    ''' Rebuilds both field lists on frmMainInterface from scratch. It logs in if needed, lists ACT!
    ''' contact fields, lists built-in and custom Outlook fields, applies stored matches and sorts.
    ''' Any error shows a message with strStatus, the checkpoint string set before the failing step.
    ''' </summary>
    Public Sub Initialize_Database_Fields()
        On Error GoTo ErrorHandler

        Dim myField As Object
        Dim F As Act.Framework.Contacts.ContactFieldDescriptor
        Dim strField_Name As String
        Dim strStatus As String
        Dim strDatabaseName As String
        Dim Login_Result As Login_Record
        Dim strConfiguration_Setting As String

        strStatus = "300001"

        'First list all the Contact database fields:

        frmMainInterface.ListFieldsToConvert.Items.Clear()

        strStatus = "300002"
        ' The database path is read from the form on every call, so the login uses whatever is
        ' typed there at that moment.
        strDatabaseName = frmMainInterface.txtDatabase.Text
        '-----------------------------------------------
        If ACTFM Is Nothing = True Then
            ' With no framework object yet, the login uses the global admin credentials. If the
            ' dialog supplied new ones, they are copied back into the form fields and the globals,
            ' and the settings-changed flag is raised so they get saved.
            Login_Result = ACT_Login_With_Username_And_Password(ACT_Admin_Username, ACT_Admin_Password, strDatabaseName)
            If Login_Result.bolLoginSuccess = False Then
                Exit Sub
            End If
            If Login_Result.bolLoginPasswordChanged = True Then
                frmMainInterface.txtAdminUsername.Text = Login_Result.strUsername
                frmMainInterface.txtAdminPassword.Text = Login_Result.strPassword
                ACT_Admin_Username = Login_Result.strUsername
                ACT_Admin_Password = Login_Result.strPassword
                frmMainInterface.bolDatabaseSettingsChanged = True
            End If
        Else
            ' A framework object that exists but is not logged on gets a fresh login. Only the
            ' success flag is checked on this path.
            If ACTFM.IsLoggedOn = False Then
                Login_Result = ACT_Login_With_Username_And_Password(ACT_Admin_Username, ACT_Admin_Password, strDatabaseName)
                If Login_Result.bolLoginSuccess = False Then
                    Exit Sub
                End If
            End If
        End If
        '------------------------------------------------------------------------

        If ACTFM.IsLoggedOn = False Then
            Exit Sub
        End If

        ' From here on, errors go to ErrorHandlerA, which has no statements of its own and falls
        ' through into the same message as ErrorHandler.
        On Error GoTo ErrorHandlerA

        strStatus = "300010"
        ' The shared field count and array are reset before the list is rebuilt.
        iNumber_Of_Fields = 0

        ReDim Fields_To_Convert(0)

        ' Descriptors for every contact field the logged-in database defines. Each one becomes a
        ' row in ListFieldsToConvert unless it is skipped below.
        myField = ACTFM.Contacts.GetContactFieldDescriptors()

        For Each F In myField

            strField_Name = F.Name
            ' These five fields never get a row, so any stored match for them is passed over by
            ' List_The_Field_Matches, and Add_Field_Match_To_Database writes nothing for them.
            If strField_Name = "TBL_CONTACT.FULLNAME" Then GoTo SkipIt
            If strField_Name = "TBL_CONTACT.BUSINESS_LINE2" Then GoTo SkipIt
            If strField_Name = "TBL_CONTACT.BUSINESS_LINE3" Then GoTo SkipIt
            If strField_Name = "TBL_CONTACT.HOME_LINE2" Then GoTo SkipIt
            If strField_Name = "TBL_CONTACT.HOME_LINE3" Then GoTo SkipIt

            strStatus = "300012-54"
            ' Row layout: Text holds the display name, SubItems(1) the type letter and SubItems(2)
            ' the matched Outlook field. The two empty SubItems.Add calls create those columns
            ' before they are written.
            With frmMainInterface.ListFieldsToConvert.Items.Add(F.DisplayName)
                .SubItems.Add("")
                .SubItems.Add("")
                ' The Tag wraps the internal field name in -:::- markers. List_The_Field_Matches
                ' and Add_Field_Match_To_Database find rows by exact comparison with this string,
                ' for example "-:::-TBL_CONTACT.LASTNAME-:::-".
                .Tag = "-:::-" & F.Name & "-:::-"

                ' ACT! field types collapse into the same single letters that Add_Outlook_Field
                ' uses for Outlook types. Any type not listed falls to "s", so only "n" and "d"
                ' differ from text.
                Select Case F.ACTFieldType
                    Case 1
                        .SubItems(1).Text = "s"  '(AlphaNumeric)
                    Case 7, 8
                        .SubItems(1).Text = "n"  '(Numeric)
                    Case 10, 11, 12
                        .SubItems(1).Text = "d"  '(Date)
                    Case 17
                        .SubItems(1).Text = "s"  '(Pick list)
                    Case Else
                        .SubItems(1).Text = "s"  '(?)
                End Select
            End With
SkipIt:
        Next

        strStatus = "300030"
        'Add the Outlook fields to the other list
        frmMainInterface.ListNewOutlookFields.Items.Clear()

        ' Built-in Outlook contact properties are added as non-user-defined rows tagged
        ' -:::-0-:::-. Of these, only Anniversary and Birthday are typed as dates.
        Call Add_Outlook_Field("Account", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Anniversary", Olly_Fields.olDate, False)
        Call Add_Outlook_Field("AssistantName", Olly_Fields.olText, False)
        Call Add_Outlook_Field("AssistantTelephoneNumber", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Birthday", Olly_Fields.olDate, False)
        Call Add_Outlook_Field("Business2TelephoneNumber", Olly_Fields.olText, False)
        Call Add_Outlook_Field("BusinessAddressCity", Olly_Fields.olText, False)
        Call Add_Outlook_Field("BusinessAddressCountry", Olly_Fields.olText, False)
        Call Add_Outlook_Field("BusinessAddressPostalCode", Olly_Fields.olText, False)
        Call Add_Outlook_Field("BusinessAddressPostOfficeBox", Olly_Fields.olText, False)
        Call Add_Outlook_Field("BusinessAddressState", Olly_Fields.olText, False)
        Call Add_Outlook_Field("BusinessAddressStreet", Olly_Fields.olText, False)

        Call Add_Outlook_Field("BusinessFaxNumber", Olly_Fields.olText, False)
        Call Add_Outlook_Field("BusinessHomePage", Olly_Fields.olText, False)
        Call Add_Outlook_Field("BusinessTelephoneNumber", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Business2TelephoneNumber", Olly_Fields.olText, False)
        Call Add_Outlook_Field("CallbackTelephoneNumber", Olly_Fields.olText, False)
        Call Add_Outlook_Field("CarTelephoneNumber", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Categories", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Children", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Companies", Olly_Fields.olText, False)
        Call Add_Outlook_Field("CompanyMainTelephoneNumber", Olly_Fields.olText, False)
        Call Add_Outlook_Field("CompanyName", Olly_Fields.olText, False)
        Call Add_Outlook_Field("ComputerNetworkName", Olly_Fields.olText, False)
        Call Add_Outlook_Field("CustomerID", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Department", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Email1Address", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Email1AddressType", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Email2Address", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Email2AddressType", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Email3Address", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Email3AddressType", Olly_Fields.olText, False)
        Call Add_Outlook_Field("FirstName", Olly_Fields.olText, False)
        Call Add_Outlook_Field("FTPSite", Olly_Fields.olText, False)
        Call Add_Outlook_Field("FullName", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Gender", Olly_Fields.olText, False)
        Call Add_Outlook_Field("GovernmentIDNumber", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Hobby", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Home2TelephoneNumber", Olly_Fields.olText, False)
        Call Add_Outlook_Field("HomeAddressCity", Olly_Fields.olText, False)
        Call Add_Outlook_Field("HomeAddressCountry", Olly_Fields.olText, False)
        Call Add_Outlook_Field("HomeAddressPostalCode", Olly_Fields.olText, False)
        Call Add_Outlook_Field("HomeAddressPostOfficeBox", Olly_Fields.olText, False)
        Call Add_Outlook_Field("HomeAddressState", Olly_Fields.olText, False)
        Call Add_Outlook_Field("HomeAddressStreet", Olly_Fields.olText, False)

        Call Add_Outlook_Field("HomeFaxNumber", Olly_Fields.olText, False)
        Call Add_Outlook_Field("HomeTelephoneNumber", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Importance", Olly_Fields.olText, False)
        Call Add_Outlook_Field("InternetFreeBusyAddress", Olly_Fields.olText, False)
        Call Add_Outlook_Field("ISDNNumber", Olly_Fields.olText, False)
        Call Add_Outlook_Field("IMAddress", Olly_Fields.olText, False)
        Call Add_Outlook_Field("JobTitle", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Language", Olly_Fields.olText, False)
        Call Add_Outlook_Field("LastName", Olly_Fields.olText, False)

        Call Add_Outlook_Field("MailingAddressCity", Olly_Fields.olText, False)
        Call Add_Outlook_Field("MailingAddressCountry", Olly_Fields.olText, False)
        Call Add_Outlook_Field("MailingAddressPostalCode", Olly_Fields.olText, False)
        Call Add_Outlook_Field("MailingAddressPostOfficeBox", Olly_Fields.olText, False)
        Call Add_Outlook_Field("MailingAddressState", Olly_Fields.olText, False)
        Call Add_Outlook_Field("MailingAddressStreet", Olly_Fields.olText, False)


        Call Add_Outlook_Field("ManagerName", Olly_Fields.olText, False)
        Call Add_Outlook_Field("MiddleName", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Mileage", Olly_Fields.olText, False)
        Call Add_Outlook_Field("MobileTelephoneNumber", Olly_Fields.olText, False)

        ' Not sure if we want these field
        Call Add_Outlook_Field("NetMeetingAlias", Olly_Fields.olText, False)
        Call Add_Outlook_Field("NetMeetingServer", Olly_Fields.olText, False)
        Call Add_Outlook_Field("NickName", Olly_Fields.olText, False)
        Call Add_Outlook_Field("NoAging", Olly_Fields.olText, False)
        Call Add_Outlook_Field("OfficeLocation", Olly_Fields.olText, False)
        Call Add_Outlook_Field("OrganizationalIDNumber", Olly_Fields.olText, False)


        Call Add_Outlook_Field("OtherAddressCity", Olly_Fields.olText, False)
        Call Add_Outlook_Field("OtherAddressCountry", Olly_Fields.olText, False)
        Call Add_Outlook_Field("OtherAddressPostalCode", Olly_Fields.olText, False)
        Call Add_Outlook_Field("OtherAddressPostOfficeBox", Olly_Fields.olText, False)
        Call Add_Outlook_Field("OtherAddressState", Olly_Fields.olText, False)
        Call Add_Outlook_Field("OtherAddressStreet", Olly_Fields.olText, False)

        Call Add_Outlook_Field("OtherFaxNumber", Olly_Fields.olText, False)
        Call Add_Outlook_Field("OtherTelephoneNumber", Olly_Fields.olText, False)
        Call Add_Outlook_Field("PagerNumber", Olly_Fields.olText, False)
        Call Add_Outlook_Field("PersonalHomePage", Olly_Fields.olText, False)
        Call Add_Outlook_Field("PrimaryTelephoneNumber", Olly_Fields.olText, False)

        Call Add_Outlook_Field("Profession", Olly_Fields.olText, False)
        Call Add_Outlook_Field("RadioTelephoneNumber", Olly_Fields.olText, False)

        Call Add_Outlook_Field("ReferredBy", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Sensitivity", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Spouse", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Subject", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Suffix", Olly_Fields.olText, False)
        Call Add_Outlook_Field("TelexNumber", Olly_Fields.olText, False)
        Call Add_Outlook_Field("Title", Olly_Fields.olText, False)
        Call Add_Outlook_Field("TTYTDDTelephoneNumber", Olly_Fields.olText, False)

        Call Add_Outlook_Field("User1", Olly_Fields.olText, False)
        Call Add_Outlook_Field("User2", Olly_Fields.olText, False)
        Call Add_Outlook_Field("User3", Olly_Fields.olText, False)
        Call Add_Outlook_Field("User4", Olly_Fields.olText, False)
        Call Add_Outlook_Field("WebPage", Olly_Fields.olText, False)

        strStatus = "300031"
        strConfiguration_Setting = Get_Application_Registry_Data(7)

        ' Add the custom Outlook fields to our list
        Call Add_Outlook_Custom_Fields_To_Fields_List()

        ' List the field matches.
        strStatus = "300032"
        ' Matches are applied only after both lists exist. List_The_Field_Matches writes into ACT!
        ' rows found by Tag, and when the table is empty it seeds defaults that also need those
        ' rows.
        Call List_The_Field_Matches()

        strStatus = "300033"

        'This sorts the selected fields
        frmMainInterface.ListFieldsToConvert.Sorting = SortOrder.Ascending
        ' Both lists are sorted by item text only after all rows and matches are in place.
        frmMainInterface.ListFieldsToConvert.Sort()

        'This sorts the new Outlook fields
        frmMainInterface.ListNewOutlookFields.Sorting = SortOrder.Ascending
        frmMainInterface.ListNewOutlookFields.Sort()

        Exit Sub

ErrorHandlerA:

ErrorHandler:
        ' Reached from both error labels. strStatus identifies the last checkpoint passed before
        ' the failure.
        MsgBox("Error: " & strStatus & " on Setup ACT Field List. Error: " & Err.Description)


    End Sub

    ''' <summary>
    ''' Adds a row to the ACT! field list. Its text comes from strName, SubItems(3) is set to the
    ''' Outlook field name, and the Tag is "fky" followed by the field id.
    ''' </summary>
    Private Sub Add_To_FieldToConvert_List(ByRef strName As Object, ByRef strFieldID As Object, ByRef strOutlookFieldName As Object)

        Dim New_Field_Item As ListViewItem

        New_Field_Item = frmMainInterface.ListFieldsToConvert.Items.Add(strName)
        New_Field_Item.SubItems(3) = strOutlookFieldName
        New_Field_Item.Tag = "fky" & strFieldID

    End Sub
    ''' <summary>
    ''' Case-insensitive linear search of the first column of the Outlook list, stopping at the
    ''' first hit. It returns False for an empty list or when nothing matches. For example,
    ''' "firstname" matches a row whose text is "FirstName".
    ''' </summary>
    Public Function Check_If_Outlook_Field_Exists(ByRef strFieldName As Object) As Boolean

        Dim X As Integer
        Check_If_Outlook_Field_Exists = False
        If frmMainInterface.ListNewOutlookFields.Items.Count > 0 Then
            For X = 0 To frmMainInterface.ListNewOutlookFields.Items.Count - 1
                If UCase(strFieldName) = UCase(frmMainInterface.ListNewOutlookFields.Items(X).SubItems(0).Text) Then
                    Check_If_Outlook_Field_Exists = True
                    Exit For
                End If
            Next
        End If

    End Function
    ''' <summary>
    ''' Replaces every stored match with a fixed list of ACT!-to-Outlook pairs, all typed "s". Each
    ''' pair is written only if its ACT! field currently has a row in ListFieldsToConvert, so the
    ''' result depends on which fields the logged-in database exposes.
    ''' </summary>
    Public Sub Set_Field_Matches_To_Default()

        On Error GoTo ErrorHandler

        Dim rstFieldMatch As ADODB.Recordset

        rstFieldMatch = New ADODB.Recordset

        ' The table is emptied before the recordset used for inserting is opened, so old rows
        ' never mix with the defaults.
        Call Delete_All_Records_In_Recordset("Field_Match")

        Call Open_Records("Field_Match", CursorLocationEnum.adUseServer, "Set Field Matches To Default: 2", rstFieldMatch)

        ' adding field matches: 
        Call Add_Field_Match_To_Database("TBL_CONTACT.ALTERNATE_PHONE", "OtherTelephoneNumber", rstFieldMatch, "s")
        Call Add_Field_Match_To_Database("TBL_CONTACT.BUSINESS_CITY", "BusinessAddressCity", rstFieldMatch, "s")
        Call Add_Field_Match_To_Database("TBL_CONTACT.BUSINESS_COUNTRYNAME", "BusinessAddressCountry", rstFieldMatch, "s")
        Call Add_Field_Match_To_Database("TBL_CONTACT.BUSINESS_EMAIL", "Email1Address", rstFieldMatch, "s")
        Call Add_Field_Match_To_Database("TBL_CONTACT.BUSINESS_LINE1", "BusinessAddressStreet", rstFieldMatch, "s")
        Call Add_Field_Match_To_Database("TBL_CONTACT.BUSINESS_PHONE", "BusinessTelephoneNumber", rstFieldMatch, "s")
        Call Add_Field_Match_To_Database("TBL_CONTACT.BUSINESS_POSTALCODE", "BusinessAddressPostalCode", rstFieldMatch, "s")
        Call Add_Field_Match_To_Database("TBL_CONTACT.BUSINESS_STATE", "BusinessAddressState", rstFieldMatch, "s")

        Call Add_Field_Match_To_Database("TBL_CONTACT.CATEGORY", "Profession", rstFieldMatch, "s")
        Call Add_Field_Match_To_Database("TBL_CONTACT.COMPANYNAME", "CompanyName", rstFieldMatch, "s")
        Call Add_Field_Match_To_Database("TBL_CONTACT.CONTACTWEBADDRESS", "WebPage", rstFieldMatch, "s")

        Call Add_Field_Match_To_Database("TBL_CONTACT.DEPARTMENT", "Department", rstFieldMatch, "s")

        Call Add_Field_Match_To_Database("TBL_CONTACT.FAX_PHONE", "BusinessFaxNumber", rstFieldMatch, "s")
        Call Add_Field_Match_To_Database("TBL_CONTACT.FIRSTNAME", "FirstName", rstFieldMatch, "s")

        Call Add_Field_Match_To_Database("TBL_CONTACT.HOME_CITY", "HomeAddressCity", rstFieldMatch, "s")
        Call Add_Field_Match_To_Database("TBL_CONTACT.HOME_COUNTRYNAME", "HomeAddressCountry", rstFieldMatch, "s")
        Call Add_Field_Match_To_Database("TBL_CONTACT.HOME_LINE1", "HomeAddressStreet", rstFieldMatch, "s")
        Call Add_Field_Match_To_Database("TBL_CONTACT.HOME_PHONE", "HomeTelephoneNumber", rstFieldMatch, "s")
        Call Add_Field_Match_To_Database("TBL_CONTACT.HOME_POSTALCODE", "HomeAddressPostalCode", rstFieldMatch, "s")
        Call Add_Field_Match_To_Database("TBL_CONTACT.HOME_STATE", "HomeAddressState", rstFieldMatch, "s")

        Call Add_Field_Match_To_Database("TBL_CONTACT.INSTANTMSGID", "IMAddress", rstFieldMatch, "s")

        Call Add_Field_Match_To_Database("TBL_CONTACT.LASTNAME", "LastName", rstFieldMatch, "s")
        Call Add_Field_Match_To_Database("TBL_CONTACT.NAMEPREFIX", "Title", rstFieldMatch, "s")
        Call Add_Field_Match_To_Database("TBL_CONTACT.NAMESUFFIX", "Suffix", rstFieldMatch, "s")
        Call Add_Field_Match_To_Database("TBL_CONTACT.MIDDLENAME", "MiddleName", rstFieldMatch, "s")
        Call Add_Field_Match_To_Database("TBL_CONTACT.MOBILE_PHONE", "MobileTelephoneNumber", rstFieldMatch, "s")

        Call Add_Field_Match_To_Database("TBL_CONTACT.JOBTITLE", "JobTitle", rstFieldMatch, "s")

        Call Add_Field_Match_To_Database("TBL_CONTACT.PERSONAL_EMAIL", "Email2Address", rstFieldMatch, "s")
        Call Add_Field_Match_To_Database("TBL_CONTACT.PAGER_PHONE", "PagerNumber", rstFieldMatch, "s")

        Call Add_Field_Match_To_Database("TBL_CONTACT.REFERREDBY", "ReferredBy", rstFieldMatch, "s")

        Call Add_Field_Match_To_Database("TBL_CONTACT.SPOUSENAME", "Spouse", rstFieldMatch, "s")

        Call Add_Field_Match_To_Database("TBL_CONTACT.USER1", "User1", rstFieldMatch, "s")
        Call Add_Field_Match_To_Database("TBL_CONTACT.USER2", "User2", rstFieldMatch, "s")
        Call Add_Field_Match_To_Database("TBL_CONTACT.USER3", "User3", rstFieldMatch, "s")
        Call Add_Field_Match_To_Database("TBL_CONTACT.USER4", "User4", rstFieldMatch, "s")

        rstFieldMatch.Close()
PlainExit:
        Exit Sub

ErrorHandler:
        ' Errors are silent unless bolBackgroundVerbose is set. Either way the routine returns
        ' normally, so a failure midway leaves only the pairs written before it.
        If bolBackgroundVerbose = True Then
            MsgBox("Error on Set Field Matches to Default. Error: " & Err.Description)
        End If
        Resume PlainExit

    End Sub
    ''' <summary>
    ''' Appends one row to the Outlook field list: Text holds the name, SubItems(1) a one-letter
    ''' type code, and the Tag marks the row as built-in (0) or user-defined (1). User-defined rows
    ''' are also bolded, counted, selected and stored as frmMainInterface.Current_Outlook_Item, so
    ''' after a batch the last one added is current.
    ''' </summary>
    Public Sub Add_Outlook_Field(ByRef strName As Object, ByRef strType As Object, ByRef bolUserOrNot As Object)

        On Error GoTo ErrorHandler

        Dim Current_Outlook_Item As ListViewItem
        Dim strStatus As String
        strStatus = "AOF 1001"

        Current_Outlook_Item = frmMainInterface.ListNewOutlookFields.Items.Add(strName)
        'When fields are added, add a blank cell for username and continue
        Current_Outlook_Item.SubItems.Add("")
        strStatus = "AOF 1002"
        ' A type that matches no Case leaves SubItems(1) as an empty string.
        Select Case strType
            ' Old Outlook Fields
            Case Olly_Fields.olText
                Current_Outlook_Item.SubItems(1).Text = "s"
            Case Olly_Fields.olNumber
                Current_Outlook_Item.SubItems(1).Text = "n"
            Case Olly_Fields.olDate
                Current_Outlook_Item.SubItems(1).Text = "d"
            Case Olly_Fields.olBoolean
                Current_Outlook_Item.SubItems(1).Text = "b"
            Case Olly_Fields.olDuration
                Current_Outlook_Item.SubItems(1).Text = "t"
            Case 1
                Current_Outlook_Item.SubItems(1).Text = "k"

                ' Outlook 2002 Fields
            Case Olly_Fields.olPercent : Current_Outlook_Item.SubItems(1).Text = "n"
            Case Olly_Fields.olCurrency : Current_Outlook_Item.SubItems(1).Text = "n"
            Case Olly_Fields.olDateTime : Current_Outlook_Item.SubItems(1).Text = "f"
            Case Olly_Fields.olSmartDate : Current_Outlook_Item.SubItems(1).Text = "m"

        End Select

        strStatus = "AOF 1003"
        ' Under Option Strict Off the Object argument is converted to Boolean for this comparison.
        ' The callers shown pass True or False literals.
        If bolUserOrNot = True Then
            'Here we indicate that this is a user defined field from Outlook if it is.
            Current_Outlook_Item.SubItems(0).Font = New Font(Current_Outlook_Item.SubItems(0).Font, FontStyle.Bold)
            iNumber_Of_User_Defined_Outlook_Fields = iNumber_Of_User_Defined_Outlook_Fields + 1
            ' Uses the same -:::- marker format as the ACT! list, but holds an origin flag instead
            ' of a field name.
            Current_Outlook_Item.Tag = ("-:::-1-:::-")
            Current_Outlook_Item.EnsureVisible()
            Current_Outlook_Item.Selected = True
            frmMainInterface.Current_Outlook_Item = Current_Outlook_Item
        Else
            Current_Outlook_Item.Tag = ("-:::-0-:::-")
        End If

        strStatus = "AOF 1004"

        Exit Sub

ErrorHandler:
        MsgBox("Error: " & strStatus & " on Add Outlook Field. Error: " & Err.Description)


    End Sub

    '----------------------------------------------

    Public Sub List_The_Field_Matches()

        ' Writes each stored Outlook match into SubItems(2) of the ACT! row whose Tag wraps the
        ' record's ACT_Field_Number. When the table is empty it is seeded with defaults first.
        ' Records with no matching row are passed over.
        On Error GoTo ErrorHandler

        Dim rstFieldMatch As ADODB.Recordset
        rstFieldMatch = New ADODB.Recordset

        Dim X As Integer
        Dim strListItemTag As String

        On Error GoTo ErrorHandler

        Call Open_Records("Field_Match", CursorLocationEnum.adUseServer, "List The Field Matches: 2", rstFieldMatch)

        ' An empty table is filled with defaults and then reopened, this time with a client
        ' cursor, before the listing starts.
        If rstFieldMatch.RecordCount = 0 Then
            rstFieldMatch.Close()
            Call Set_Field_Matches_To_Default()
            rstFieldMatch = New ADODB.Recordset
            Call Open_Records("Field_Match", CursorLocationEnum.adUseClient, "List The Field Matches: 3", rstFieldMatch)
        End If

        If rstFieldMatch.BOF = False Then
            rstFieldMatch.MoveFirst()
        End If

        Do Until rstFieldMatch.EOF

            ' ACT_Field_Number holds the field name: Add_Field_Match_To_Database stores names such
            ' as TBL_CONTACT.FIRSTNAME there. The tag then becomes
            ' "-:::-TBL_CONTACT.FIRSTNAME-:::-", which equals the Tag that
            ' Initialize_Database_Fields gave that descriptor's row.
            strListItemTag = "-:::-" & rstFieldMatch.Fields("ACT_Field_Number").Value & "-:::-"

            ' Linear scan for each record, so the cost grows with records times rows. Only the
            ' first row whose Tag matches is updated.
            For X = 0 To frmMainInterface.ListFieldsToConvert.Items.Count - 1

                If frmMainInterface.ListFieldsToConvert.Items(X).Tag = strListItemTag Then
                    frmMainInterface.ListFieldsToConvert.Items(X).SubItems(2).Text = rstFieldMatch.Fields("Outlook_Field_Name").Value
                    Exit For
                End If
            Next

            rstFieldMatch.MoveNext()

        Loop

        Call Close_Records(rstFieldMatch)
PlainExit:
        Exit Sub

ErrorHandler:
        If bolBackgroundVerbose = True Then
            MsgBox("Error on List The Field Matches. Error: " & Err.Description)
        End If
        ' The recordset is also closed on the error path before leaving.
        Call Close_Records(rstFieldMatch)
        Resume PlainExit

    End Sub

    ''' <summary>
    ''' Deletes every record of the named source by walking backwards from the last one.
    ''' strDatabaseName receives a table name, such as Field_Match when called from
    ''' Set_Field_Matches_To_Default.
    ''' </summary>
    Public Sub Delete_All_Records_In_Recordset(ByVal strDatabaseName As String)
        Dim X As Integer
        Dim rstMyFields As ADODB.Recordset

        rstMyFields = New ADODB.Recordset

        On Error GoTo ErrorHandler

        Call Open_Records(strDatabaseName, CursorLocationEnum.adUseServer, "Initialize Database Fields: 2", rstMyFields)
        ' An empty source returns at once, after its recordset is closed.
        If rstMyFields.RecordCount = 0 Then
            rstMyFields.Close()
            Exit Sub
        End If

        rstMyFields.MoveLast()
        ' RecordCount is read once when the loop starts, so the loop runs once for each original
        ' record. For example, 3 records give 3 Delete and MovePrevious pairs, starting from the
        ' last record.
        For X = rstMyFields.RecordCount To 1 Step -1
            rstMyFields.Delete()
            rstMyFields.MovePrevious()

        Next

        Call Close_Records(rstMyFields)
PlainExit:
        Exit Sub

ErrorHandler:
        If bolBackgroundVerbose = True Then
            MsgBox("Error on Delete All Records in Recordset. Error: " & Err.Description)
        End If
        Resume PlainExit

    End Sub
    ''' <summary>
    ''' Deletes the first Field_Match record whose ACT_Field_Number equals strFieldID, located
    ''' through the ACT_Field_Number index. When nothing matches, Seek leaves EOF True and no record
    ''' is removed.
    ''' </summary>
    Public Sub Delete_Field_Match_From_Database(ByVal strFieldID As String)
        Dim rstMyFields As ADODB.Recordset

        On Error GoTo ErrorHandler

        rstMyFields = New ADODB.Recordset
        Call Open_Records("Field_Match", CursorLocationEnum.adUseServer, "Initialize Database Fields: 2", rstMyFields)

        ' ADO Index and Seek work only with a server-side cursor and a provider that supports
        ' indexes, which is why adUseServer is passed above.
        rstMyFields.Index = "ACT_Field_Number"
        rstMyFields.Seek(strFieldID, SeekEnum.adSeekFirstEQ)
        If rstMyFields.EOF = False Then
            rstMyFields.Delete()
        End If

        Call Close_Records(rstMyFields)
PlainExit:
        Exit Sub

ErrorHandler:
        If bolBackgroundVerbose = True Then
            MsgBox("Error on Delete Field Match in Recordset. Error: " & Err.Description)
        End If
        Resume PlainExit

    End Sub

    ''' <summary>
    ''' Writes one match record for the ACT! field whose list row has the Tag
    ''' -:::-iACT_Field_Number-:::-, and takes ACT_Field_Name from that row's display text.
    ''' iACT_Field_Number carries a field name such as TBL_CONTACT.LASTNAME, which
    ''' List_The_Field_Matches later wraps in the same way to find the row.
    ''' </summary>
    Private Sub Add_Field_Match_To_Database(ByVal iACT_Field_Number As String, ByVal strOutlookFieldName As String, ByRef rstMyFieldsMatch As ADODB.Recordset, ByVal strOurlookFieldType As String, Optional ByVal bolUserDefinedField As Boolean = False)

        On Error GoTo ErrorHandler

        Dim X As Integer
        Dim strListItemTag As String
        Dim strFieldName As String

        strListItemTag = "-:::-" & iACT_Field_Number & "-:::-"

        For X = 0 To frmMainInterface.ListFieldsToConvert.Items.Count - 1
            If strListItemTag = frmMainInterface.ListFieldsToConvert.Items(X).Tag Then
                strFieldName = frmMainInterface.ListFieldsToConvert.Items(X).Text
                GoTo AddField
            End If
        Next

        ' Reached only when no row in the ACT! list has the tag, so no record is added.
        Exit Sub

AddField:
        rstMyFieldsMatch.AddNew()
        rstMyFieldsMatch.Fields("ACT_Field_Name").Value = strFieldName
        rstMyFieldsMatch.Fields("ACT_Field_Number").Value = iACT_Field_Number
        rstMyFieldsMatch.Fields("Outlook_Field_Name").Value = strOutlookFieldName
        rstMyFieldsMatch.Fields("Field_Type").Value = strOurlookFieldType
        ' bolUserDefinedField defaults to False, which is what every pair written by
        ' Set_Field_Matches_To_Default stores.
        rstMyFieldsMatch.Fields("Outlook_User_Defined_Field").Value = bolUserDefinedField
        rstMyFieldsMatch.Update()
        ' Requery reloads the caller's shared recordset after every insert, so this happens once
        ' for each pair written.
        rstMyFieldsMatch.Requery()
PlainExit:
        Exit Sub

ErrorHandler:
        If bolBackgroundVerbose = True Then
            MsgBox("Error on Add Field Match to Database. Error: " & Err.Description)
        End If
        Resume PlainExit

    End Sub
    ''' <summary>
    ''' Adds each record of Outlook_Fields to the Outlook list as a user-defined field, in recordset
    ''' order, taking the name from Outlook_Field and the type from Outlook_Field_Type.
    ''' </summary>
    Private Sub Add_Outlook_Custom_Fields_To_Fields_List()

        ' In this program the combination of custom outlook fields are set in Global export/import details settings
        ' Also we need to store them for display in the list.

        Dim strStatus As String
        Dim rstMyFields As ADODB.Recordset
        rstMyFields = New ADODB.Recordset

        On Error GoTo ErrorHandler

        Call Open_Records("Outlook_Fields", CursorLocationEnum.adUseServer, "Initialize Database Fields", rstMyFields)

        strStatus = "300031a"

        ' Here we will hope the recordset is sorted so that the first field selected by the user is first as primary... 
        If rstMyFields.RecordCount > 0 Then
            If rstMyFields.BOF = False Then
                rstMyFields.MoveFirst()
            End If
        End If

        strStatus = "300031b"
        ' This is to reset the number of outlook fields stored in the database
        ' so as not to over-ride the User fields defined in an A+ template.
        iNumber_Of_User_Defined_Outlook_Fields = 0
        Do Until rstMyFields.EOF
            With rstMyFields
                Call Add_Outlook_Field(.Fields("Outlook_Field").Value, .Fields("Outlook_Field_Type").Value, True)
            End With
            rstMyFields.MoveNext()
        Loop
        rstMyFields.Close()
        strStatus = "300032"
PlainExit:
        Exit Sub

ErrorHandler:
        ' Any failure ends the routine and leaves the custom rows added so far in the list.
        If bolBackgroundVerbose = True Then
            MsgBox("Error on Add Outlook Custom Fields To Fields List. Error: " & Err.Description)
        End If
        Resume PlainExit

    End Sub

End Module
