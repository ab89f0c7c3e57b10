' Event handlers for the main options form. Most of them mark a setting as changed by raising one
' of two flags, bolUserSettingsChanged or bolDatabaseSettingsChanged, and skip that while
' bolFirstTimeUp is True, so filling the controls at start-up is not counted as a user edit. The
' menu handlers check the license and then open dialogs, help or web pages, read the open database
' path from the running application, test or redo the admin login, or run a background pass.
' QuickCustomMap_Click goes through every unmapped row of ListFieldsToConvert and creates a
' matching Outlook custom field for it. It records each new field in the Outlook_Fields recordset
' and writes the name back into the list view before the whole field map is rebuilt.
Option Strict Off
Option Explicit On

Imports Microsoft.Win32
Imports System.data.sqlclient
Imports System.IO
Imports System.text
Imports System.Security.Cryptography
Imports Act.Shared
Imports ADODB
Imports QuabeRel.COMAddinSettings
Partial Friend Class frmMainProfessional

    ''' <summary>
    ''' Same dirty-flag pattern as the other CheckedChanged and TextChanged handlers here. Outside
    ''' start-up any change raises bolUserSettingsChanged, and the flag stays raised until code
    ''' elsewhere clears it, so toggling back to the old value does not undo it.
    ''' </summary>
    Private Sub chkConvertCalls_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConvertCalls.CheckedChanged
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub chkConvertToDo_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConvertToDo.CheckedChanged
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub chkEnablePrivateActivities_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnablePrivateActivities.CheckedChanged
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub


    Private Sub chkAddDateToSubject_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAddDateToSubject.CheckedChanged
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub chkAddNameToEvent_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAddNameToEvent.CheckedChanged
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub chkAddPhoneNumberToActivity_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAddPhoneNumberToActivity.CheckedChanged
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    ''' <summary>
    ''' This handler and several below have no Handles clause, so they run only if the control's
    ''' event is attached somewhere else.
    ''' </summary>
    Private Sub chkTagTodos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub txtCallsTag_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub txtMeetingTag_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub txtTodoTag_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub chkConvertSubgroups_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConvertSubgroups.CheckedChanged
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub chkIncludePrivate_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub txtConvertQuery_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Edits to the group ID count as user settings, not database settings.
    ''' </summary>
    Private Sub txtGroupID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGroupID.TextChanged
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub
    Private Sub chkAddCompanyName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAddCompanyName.CheckedChanged
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If

    End Sub


    Private Sub chkModifyCalendar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub chkModifyTasks_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    ''' <summary>
    ''' The admin username counts against bolDatabaseSettingsChanged rather than the user flag, so
    ''' edits here are grouped with the database options. TestLogin_Click writes to this box too,
    ''' which fires this handler.
    ''' </summary>
    Private Sub txtAdminUsername_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAdminUsername.TextChanged
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If
    End Sub

    ''' <summary>
    ''' The profile name and profile password handlers both raise the database flag, the same as the
    ''' admin username.
    ''' </summary>
    Private Sub txtOutlookProfileName_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If

    End Sub

    Private Sub txtOutlookProfilePassword_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If
    End Sub

    Private Sub chkMatchACTRecordManagerField_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub chkExcludeMyrecordModifications_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If

    End Sub

    ''' <summary>
    ''' Like the other license-gated commands, it does nothing but show a message once
    ''' bolValidLicense is False. Otherwise frmOutlookClean opens modally and this handler waits
    ''' until the dialog closes.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        If bolValidLicense = False Then
            MsgBox("Your license has expired.")
            Exit Sub
        End If

        Dim frm As New frmOutlookClean
        frm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Reads the database the desktop application currently has open and rebuilds the mappings from
    ''' it after two confirmations. The second answer selects whether full synchronization is
    ''' switched on for every user.
    ''' </summary>
    Private Sub mnuRetrieveCurrentACTDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strACTDBLocation As String
        Dim objACT As Object

        ' Any COM failure below, such as the application not being installed or CreateObject
        ' failing, goes to ErrorHandler and shows the same message as an empty path.
        On Error GoTo ErrorHandler

        If bolValidLicense = False Then
            MsgBox("Your license has expired.")
            Exit Sub
        End If

        Dim vbanswer As Long

        ' The answer is a three-way choice. Only Yes continues, while No and Cancel both return
        ' with nothing changed.
        vbanswer = MsgBox("This action will reset all user and field mappings. Do you want to continue?", MsgBoxStyle.YesNoCancel)

        If vbanswer = vbCancel Or vbanswer = vbNo Then
            Exit Sub
        End If

        ' Late binding through CreateObject needs Option Strict Off, and that is why GetOpenDBName
        ' can be called on a plain Object.
        objACT = CreateObject("ACTOLE.APPOBJECT")

        strACTDBLocation = objACT.GetOpenDBName

        ' An empty path means no database is open in the application, so the text box is left
        ' unchanged.
        If Len(strACTDBLocation) > 0 Then
            ' Writing txtDatabase raises no flag, because its TextChanged handler is empty.
            txtDatabase.Text = strACTDBLocation
            Dim vbanwser2 As MsgBoxResult

            vbanwser2 = MsgBox("Do you want to enable full synchronization for all the users in the database?" & vbCrLf & _
            "(You can disable/modify these options in the user's Synchronization Tab.)", MsgBoxStyle.YesNo)

            ' The Yes/No answer is passed on as the Boolean argument. Yes gives True (full
            ' synchronization for all users) and No gives False.
            If vbanwser2 = vbYes Then
                Open_New_ACT_Database_Login_And_Set_All_Fields(strACTDBLocation, True)
            Else
                Open_New_ACT_Database_Login_And_Set_All_Fields(strACTDBLocation, False)
            End If
        Else
            MsgBox("Failed to retrieve ACT! Database Path from ACT!" & vbCrLf & "Open ACT! and then run this command.")
            Exit Sub
        End If

ExitEarly:
        Exit Sub

' The error path shows its message and then resumes at ExitEarly, so On Error is cleared before
' the Sub returns.
ErrorHandler:
        MsgBox("Failed to retrieve ACT! Database Path from ACT!" & vbCrLf & "Open ACT! and then run this command.")
        Resume ExitEarly
    End Sub

    Private Sub mnuHelpTopics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpTopics.Click
        ' Installation_Directory is joined to the file name by plain concatenation, so it must end
        ' with a path separator or the help file will not be found.
        Help.ShowHelp(Me, Installation_Directory & "123Synchronizer2008help.chm")
    End Sub


    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim myVersionInfo As System.Diagnostics.FileVersionInfo
        Dim strVersion As String

        ' The version is read from the running assembly's file version resource, not the assembly
        ' version, and is added to the report page's query string. The license number is always
        ' sent as the fixed text Evaluation.
        myVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)
        strVersion = myVersionInfo.FileVersion

        Display_HTML_Page("http://www.vendor.example/problem-report.htm?product=123-Sync-2008&versionnumber=" & strVersion & "&licensenumber=Evaluation", True)

    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' MenuItem8 and MenuItem9 open the same reseller product page. Only MenuItem9 has a
        ' Handles clause.
        Display_HTML_Page(Reseller_Pages.strReseller_Product_Page, True)
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Display_HTML_Page(Reseller_Pages.strReseller_Product_Page, True)
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Display_HTML_Page("http://www.vendor.example/product-updates.htm", True)
    End Sub

    ''' <summary>
    ''' Left empty, so changing the database path, whether typed or filled in by
    ''' mnuRetrieveCurrentACTDatabase_Click, raises neither settings flag.
    ''' </summary>
    Private Sub txtDatabase_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatabase.TextChanged
    End Sub

    ''' <summary>
    ''' Re-runs the login against the database in txtDatabase after a YesNoCancel confirmation. Only
    ''' Yes continues.
    ''' </summary>
    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim vbanswer As Integer
        Dim rtnLoginRecord As Login_Record
        On Error GoTo ErrorHandler

        If bolValidLicense = False Then
            MsgBox("Your license has expired.")
            Exit Sub
        End If

        vbanswer = MsgBox("This action will reset the User Administration Name and Password. Do you want to continue?", MsgBoxStyle.YesNoCancel)
        If vbanswer = vbCancel Or vbanswer = vbNo Then
            Exit Sub
        End If

        ' ACT_Login_With_Username_And_Password returns a Login_Record, and only its
        ' bolLoginSuccess field is checked here.
        rtnLoginRecord = ACT_Login_With_Username_And_Password("Enter Username Here", "Enter Password Here", txtDatabase.Text)
        If rtnLoginRecord.bolLoginSuccess = True Then
            MsgBox("Succeeded to re-open")
            ' The database fields are reloaded only after a successful login, so a failed attempt
            ' leaves the current field lists as they are.
            Initialize_Database_Fields()
        Else
            MsgBox("Failed to re-login under a different username. Username and/or password failed.")
        End If

ExitEarly:
        Exit Sub

' Errors show Err.Description and then leave through ExitEarly.
ErrorHandler:
        MsgBox("Error on Open Database. Error: " & Err.Description)
        Resume ExitEarly

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Display_HTML_Page("http://www.vendor.example/help/123Synchronizer2008help.pdf", True)
    End Sub

    ''' <summary>
    ''' This handler raises the database flag, while chkAdd_Notes_Owner_CheckedChanged_1 further
    ''' down raises the user flag, so the flag a notes-owner change sets depends on which of the two
    ''' is attached.
    ''' </summary>
    Private Sub chkAdd_Notes_Owner_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If
    End Sub


    Private Sub chkAddOwner_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If

    End Sub

    Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Our_License_Manager handles the manual license entry itself, and this handler makes no
        ' license check first.
        Our_License_Manager.Manual_Enter_License()
    End Sub

    Private Sub MenuItem46_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Display_HTML_Page(Reseller_Pages.strReseller_Purchase_Page_1_Users, True)
    End Sub

    ''' <summary>
    ''' The toolbar button RetrieveProperty and MenuItem22 share this handler, and both open
    ''' frmRetrieveUserFields modally.
    ''' </summary>
    Private Sub RetrieveProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RetrieveProperty.Click, MenuItem22.Click
        Dim frmNewDialog As New frmRetrieveUserFields

        frmNewDialog.ShowDialog()
    End Sub

    ''' <summary>
    ''' Keeps one highlighted row in Current_Field_To_Convert. The old row is reset to black on
    ''' white before the new one is painted white on blue.
    ''' </summary>
    Private Sub ListFieldsToConvert_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListFieldsToConvert.SelectedIndexChanged
        On Error GoTo ErrorHandler

        If Not Current_Field_To_Convert Is Nothing Then
            Current_Field_To_Convert.ForeColor = Color.Black
            Current_Field_To_Convert.BackColor = Color.White
        End If

        ' SelectedItems(0) throws when the selection is empty, as it is while the selection is
        ' changing or cleared. ErrorHandler swallows that, so the old row stays un-highlighted but
        ' is still held in Current_Field_To_Convert.
        Current_Field_To_Convert = ListFieldsToConvert.SelectedItems(0)

        Current_Field_To_Convert.ForeColor = Color.White
        Current_Field_To_Convert.BackColor = Color.Blue

ExitEarly:
        Exit Sub
ErrorHandler:
        Resume ExitEarly

    End Sub


    Private Sub txtACTPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Tests the credentials typed in the admin boxes against the database path in txtDatabase,
    ''' without changing which database the form uses.
    ''' </summary>
    Private Sub TestLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strUser As String
        Dim strPassword As String
        Dim strDatabase As String
        Dim rtnLoginRecord As Login_Record

        On Error GoTo ErrorHandler

        strUser = txtAdminUsername.Text
        strPassword = txtAdminPassword.Text
        strDatabase = txtDatabase.Text

        ' The returned Login_Record reports success and whether the password was changed during
        ' login, and it also carries the credentials to keep.
        rtnLoginRecord = ACT_Login_With_Username_And_Password(strUser, strPassword, strDatabase)

        If rtnLoginRecord.bolLoginSuccess = True Then
            MsgBox("Login succeeded!")

            ' Setting txtAdminUsername.Text here also raises txtAdminUsername_TextChanged, which
            ' sets bolDatabaseSettingsChanged outside start-up. Both flags can end up set by one
            ' login test.
            If rtnLoginRecord.bolLoginPasswordChanged = True Then
                ' The returned username and password replace the typed ones, so the saved settings
                ' hold the credentials the login actually used.
                txtAdminUsername.Text = rtnLoginRecord.strUsername
                txtAdminPassword.Text = rtnLoginRecord.strPassword

                bolUserSettingsChanged = True
            End If

        Else
            MsgBox("Login Failed!")
        End If

ExitEarly:
        Exit Sub

ErrorHandler:
        ' Any exception from the login call ends up here with its description, as opposed to the
        ' plain Login Failed! message for a rejected login.
        MsgBox("Failed on login test. Error: " & Err.Description)
        Resume ExitEarly

    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TabPage8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub chkIgnoreRecordsWithAttachments_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If
    End Sub


    Private Sub txtUsernameLogin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub chkTagOutlookItem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If
    End Sub

    Private Sub MenuItem17_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ListNewOutlookFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListNewOutlookFields.SelectedIndexChanged
    End Sub

    Private Sub txtIgnoreAttachmentList_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Creates and maps an Outlook custom field for each row of ListFieldsToConvert that has no
    ''' mapping yet (empty SubItems(2)). Address lines and Birth Date are skipped. A few names go to
    ''' built-in Outlook properties, and every other name is converted by
    ''' Convert_ACT_Field_Name_To_Outlook.
    ''' </summary>
    Private Sub QuickCustomMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuickCustomMap.Click
        Dim vbanswer As Integer
        Dim rsOutlook As New ADODB.Recordset
        Dim strOutlookField As String
        Dim strOutlookLowerField As String
        Dim strACTField As String
        Dim strOriginalOutlookField As String
        Dim Itemx As System.Windows.Forms.ListViewItem
        Dim strSearchCriteria As String

        ' From here on, a failure ends the loop at the current row. Rows processed before it keep
        ' their new mapping, and ErrorHandler still leads through ExitEarly, so the field map is
        ' rebuilt anyway.
        On Error GoTo ErrorHandler

        vbanswer = MsgBox("This action will create and map Outlook custom fields for all unnasigned ACT! Fields. Do you want to continue?", MsgBoxStyle.YesNo)
        If vbanswer = vbNo Then
            Exit Sub
        End If

        ' This check box is ticked with no bolFirstTimeUp guard and whether or not any field ends
        ' up mapped.
        chkIgnoreUpdateDates.Checked = True

        ' rsOutlook is opened with a client-side cursor. The Find, AddNew, Update and Requery
        ' calls below all use this one recordset for the whole loop.
        Open_Records("Outlook_Fields", ADODB.CursorLocationEnum.adUseClient, "Quick Map:1", rsOutlook)

        For Each Itemx In ListFieldsToConvert.Items
            ' A row that already has a value in SubItems(2) is left alone, so running the command
            ' again maps only rows that are still blank.
            If Itemx.SubItems(2).Text.Length > 0 Then
                Continue For
            End If

            ' These ACT field names are passed over entirely, whatever their type. They get no
            ' Outlook field and no mapping.
            Select Case Itemx.SubItems(0).Text
                Case "Address 1"
                    Continue For
                Case "Address 2"
                    Continue For
                Case "Address 3"
                    Continue For
                Case "Home Address 1"
                    Continue For
                Case "Home Address 2"
                    Continue For
                Case "Home Address 3"
                    Continue For
                Case "Birth Date"
                    Continue For
            End Select

            strOriginalOutlookField = Itemx.SubItems(0).Text

            ' Salutation, the name fields and User 1 to User 4 go to fixed Outlook property names.
            ' For example User 3 becomes User3 and Salutation becomes NickName. Any other name,
            ' such as Home Phone, is converted and becomes Home-Phone.
            Select Case strOriginalOutlookField
                Case "Salutation"
                    strOutlookField = "NickName"
                Case "First Name"
                    strOutlookField = "FirstName"
                Case "Last Name"
                    strOutlookField = "LastName"
                Case "Middle Name"
                    strOutlookField = "MiddleName"
                Case "User 1"
                    strOutlookField = "User1"
                Case "User 2"
                    strOutlookField = "User2"
                Case "User 3"
                    strOutlookField = "User3"
                Case "User 4"
                    strOutlookField = "User4"

                Case Else
                    strOutlookField = Convert_ACT_Field_Name_To_Outlook(strOriginalOutlookField)
            End Select

            ' When Outlook already has a field with this name, nothing is created or recorded. The
            ' jump still reaches NextFieldX, so the row is mapped to the existing field.
            If Check_If_Outlook_Field_Exists(strOutlookField) = True Then
                GoTo NextFieldX
            End If
            '''Now Add Fields.
            If rsOutlook.BOF = False Then
                ' Find starts from the current row, and an earlier Find that failed leaves the
                ' cursor at EOF. Rewinding makes each search cover the whole table. It is skipped
                ' when BOF is True, because MoveFirst on an empty recordset raises an error.
                rsOutlook.MoveFirst()
            End If

            ' The criterion has the form Outlook_Field = value, and the name is passed through
            ' Search_String_Quote_Fixer so that quotes in it do not break the Find expression.
            strSearchCriteria = "Outlook_Field = " & Search_String_Quote_Fixer(strOutlookField)

            rsOutlook.Find(strSearchCriteria, 0, SearchDirectionEnum.adSearchForward)

            ' EOF after Find means no row names this field yet. When a row does exist, no Outlook
            ' field is created, but the list row is still mapped at NextFieldX.
            If rsOutlook.EOF = True Then
                rsOutlook.AddNew()
                rsOutlook.Fields("Outlook_Field").Value = strOutlookField

                ' The type letter from SubItems(1) picks the code, and the same code is given to
                ' Add_Outlook_Field and stored in Outlook_Field_Type. For example, d creates the
                ' field with 5 and records 5. Any other letter adds a row with no type and creates
                ' no Outlook field.
                Select Case Itemx.SubItems(1).Text
                    Case "s"
                        Add_Outlook_Field(strOutlookField, 1, True)
                        rsOutlook.Fields("Outlook_Field_Type").Value = 1

                    Case "d"
                        Add_Outlook_Field(strOutlookField, 5, True)
                        rsOutlook.Fields("Outlook_Field_Type").Value = 5

                    Case "n"
                        Add_Outlook_Field(strOutlookField, 3, True)
                        rsOutlook.Fields("Outlook_Field_Type").Value = 3

                End Select

                rsOutlook.Update()
                ' Requery reloads the client cursor so the new row can be found by later searches.
                ' It also leaves the cursor at the first row again.
                rsOutlook.Requery()
            End If


' Every row that reaches this point is mapped in the list view, whether its field was just
' created, already in Outlook, or already in the table.
NextFieldX:
            Itemx.SubItems(2).Text = strOutlookField

        Next Itemx

' Both the normal exit and the error path close the recordset and then call
' Update_The_Whole_ACT_Field_Map, so the list view edits are applied even after a failure part way
' through.
ExitEarly:
        Close_Records(rsOutlook)
        Update_The_Whole_ACT_Field_Map()
        Exit Sub

ErrorHandler:
        Close_Records(rsOutlook)
        MsgBox("Error on adding Outlook Field. Error: " & Err.Description)
        Resume ExitEarly
    End Sub

    ''' <summary>
    ''' Turns an ACT field name into a custom field name: each space becomes a hyphen, and %, $,
    ''' double quotes and single quotes are dropped. For example, Cust's Rate % becomes Custs-Rate-.
    ''' An empty input returns an empty string.
    ''' </summary>
    Private Function Convert_ACT_Field_Name_To_Outlook(ByVal strACTFieldToMatch As String) As String
        Dim strNewFieldName As String

        strNewFieldName = strACTFieldToMatch

        strNewFieldName = Replace(strNewFieldName, " ", "-")
        strNewFieldName = Replace(strNewFieldName, "%", "")
        strNewFieldName = Replace(strNewFieldName, "$", "")
        strNewFieldName = Replace(strNewFieldName, Chr(34), "")
        strNewFieldName = Replace(strNewFieldName, Chr(39), "")

        Convert_ACT_Field_Name_To_Outlook = strNewFieldName
    End Function

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub chkTransferSecondaryContacts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Changing the notes heading also ticks chkIgnoreUpdateDates. The history heading handler does
    ''' the same, and the sales heading handler does not.
    ''' </summary>
    Private Sub txtNotesHeading_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNotesHeading.TextChanged
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
            Me.chkIgnoreUpdateDates.Checked = True
        End If
    End Sub

    Private Sub txtSalesHeading_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If
    End Sub

    Private Sub txtHistoryHeading_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHistoryHeading.TextChanged
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
            Me.chkIgnoreUpdateDates.Checked = True
        End If
    End Sub

    Private Sub chkRenameACTEmail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If
    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If
    End Sub

    Private Sub chkACTEmail_StoreEmails_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If
    End Sub

    Private Sub chkACTEmail_ima_Convert_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If

    End Sub

    Private Sub chkJournalNotes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If
    End Sub

    Private Sub txtJournal_Documents_EntryID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub txtJournal_Notes_Foldername_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If

    End Sub

    Private Sub txtJournal_History_Foldername_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If

    End Sub


    Private Sub txtJournal_Opportunities_Foldername_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If

    End Sub

    Private Sub txtJournal_Documents_Foldername_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If

    End Sub

    Private Sub chkJournalHistory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If
    End Sub

    Private Sub chkOpportunities_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If
    End Sub

    Private Sub chkJournalDocuments_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If
    End Sub

    Private Sub chkJournal_Ignore_Attachments_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If
    End Sub


    ''' <summary>
    ''' Runs one full processing pass with the window hidden and then closes the form.
    ''' bolBackgroundProcessing is set before the pass starts, so Process_Enabled_Users and the
    ''' status module can tell it is a background run.
    ''' </summary>
    Private Sub MenuItem55_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("This will run the software in Background mode and then exit. To analyze the results, open the application again and open the Background Log.")

        bolBackgroundProcessing = True
        Me.Hide()

        ' This call runs on the UI thread and blocks until every enabled user has been processed.
        ' Only then is the finish line written through PCRM_Status_Handling_Module and the form
        ' closed.
        Process_Enabled_Users()
        PCRM_Status_Handling_Module(Now() & ": Background Processing Finished.", True, 1)
        Me.Close()
    End Sub


    ''' <summary>
    ''' Hides both this form and frmStatusForm without closing either one, so the application keeps
    ''' running with no visible window.
    ''' </summary>
    Private Sub MenuItem49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Hide()
        frmStatusForm.Hide()
    End Sub

    Private Sub chkEnableActivitiesCategories_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If
    End Sub

    Private Sub MenuItem53_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem53.Click
    End Sub

    Private Sub MenuItem65_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Display_HTML_Page(Reseller_Pages.strReseller_Purchase_Page_Large_Users, True)
    End Sub

    Private Sub chkCompaniesConvertEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If
    End Sub

    Private Sub ComboCompaniesFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub txtFileSaveAsBuild_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub ComboCompaniesFilter_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If

    End Sub

    Private Sub chkConvertOpportunities_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub txtBodyTextMaxSize_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBodyTextMaxSize.TextChanged
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub chkNotesHistoryToJournal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    ''' <summary>
    ''' This second notes-owner handler raises the user flag, unlike
    ''' chkAdd_Notes_Owner_CheckedChanged above.
    ''' </summary>
    Private Sub chkAdd_Notes_Owner_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub chkConvertAttachment_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub txtUserContactForm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub txtUserCalendarForm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub txtUserTasksForm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub txtUserCompanyForm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub txtUserJournalForm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub txtTagOpportunities_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Empty, and it has no Handles clause. The handler actually attached to ComboDominantDatabase
    ''' is the _1 version below.
    ''' </summary>
    Private Sub ComboDominantDatabase_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Changing the dominant database raises the user flag only after start-up, because items and
    ''' the selection are also set while bolFirstTimeUp is still True.
    ''' </summary>
    Private Sub ComboDominantDatabase_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboDominantDatabase.SelectedIndexChanged
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub chkSyncContacts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    Private Sub chkSyncronizeCalendar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub

    ''' <summary>
    ''' The contacts, calendar and tasks sync switches all raise the user flag, the same as the
    ''' other per-user options.
    ''' </summary>
    Private Sub chkSynchronizeTasks_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
    End Sub
End Class
