' Handles the field-matching and settings parts of the main form. The user picks a row in
' ListFieldsToConvert, held in Current_Field_To_Convert, and a row in ListNewOutlookFields, held
' in Current_Outlook_Item. The match is then written to the list row and to the Field_Match table.
' Settings are read from the Database_Setting record into the form controls and copied into
' Current_Database_Settings; saving writes the controls back and copies them again. Writes to
' Database_Setting and Users are serialized with the bolAccessingDatabaseSettings and
' bolAccessingUsersDatabase flags and are skipped while bolFirstTimeUp is set.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.IO
Imports SvcResizer
Imports ADODB
Partial Friend Class frmMainProfessional
	
	'Current ACT! item selected in Settings Fields Management
	
    Private Sub AddOutlookField_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddOutlookField.Click
		
		' Both selections are needed. The rows are read by column: SubItems(0) holds the name,
		' SubItems(1) the field type, and SubItems(2) of a ListFieldsToConvert row holds the
		' matched field name.
		If Not Current_Field_To_Convert Is Nothing And Not Current_Outlook_Item Is Nothing Then
			'match the field types
			If Not Current_Field_To_Convert.SubItems(1).Text = Current_Outlook_Item.SubItems(1).Text Then
				' A type mismatch only warns; the match is still shown and saved below.
				MsgBox("Warning. The field types are different. You may have conversion innequalities.")
			End If
			' The list row shows the match right away; the table is written on the next call.
			Current_Field_To_Convert.SubItems(2).Text = Current_Outlook_Item.SubItems(0).Text
			
			' The field number is the first item of the row's coded Tag. The first Tag item of the
			' chosen field goes through CInt and becomes the user-defined flag, where zero means
			' not user-defined.
			Update_ACT_Field_Map((Current_Field_To_Convert.Text), Get_Item_From_Coded_String(Current_Field_To_Convert.Tag, 1), _
			Current_Outlook_Item.SubItems(0).Text, CInt(Get_Item_From_Coded_String(Current_Outlook_Item.Tag, 1)), Current_Field_To_Convert.SubItems(1).Text)
            'gotta set default to ignore all dates
            chkIgnoreUpdateDates.Checked = True
		ElseIf Current_Field_To_Convert Is Nothing Then 
			MsgBox("First select an ACT! field to match with.")
			Exit Sub
		Else 
			' Reached when a field row is selected but no field from ListNewOutlookFields is.
			MsgBox("First select an Outlook field to match with.")
			Exit Sub
		End If
	End Sub
	
	Private Sub ListNewOutlookFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListNewOutlookFields.Click
		
		' The last clicked Outlook field becomes the target for AddOutlookField. Under Mono the
		' Click also comes after a context menu has removed the selected field.
		If ListNewOutlookFields.SelectedItems.Count = 0 Then Exit Sub
		' Only the first selected item becomes the target, even when several are selected.
		Current_Outlook_Item = ListNewOutlookFields.SelectedItems.Item(0)
		
	End Sub
	
	Private Sub UnsetACTFieldMatch_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnsetACTFieldMatch.Click, MenuItem19.Click
		
		' With no field row selected nothing happens. Otherwise both the match column and the
		' Field_Match row keyed by the field number are cleared, so the list and the table stay in
		' step.
		If Not Current_Field_To_Convert Is Nothing Then
			
			Current_Field_To_Convert.SubItems(2).Text = ""
			Delete_Field_Match_From_Database(Get_Item_From_Coded_String(Current_Field_To_Convert.Tag, 1))
            'gotta set default to ignore all dates
            chkIgnoreUpdateDates.Checked = True
        End If
	End Sub
	
	Private Sub AddProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddProperty.Click, MenuItem20.Click
		' The property form is shown modelessly, so this handler returns at once and does not
		' refresh ListNewOutlookFields itself.
		Dim frmOutlookprops As New frmAddOutlookUserProperty
        frmOutlookprops.Show()
		Exit Sub
	End Sub
	
    Private Sub RemoveProperty_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveProperty.Click, MenuItem21.Click
		Dim iAnswer As Short
		Dim rsOutlookFields As New ADODB.Recordset
        Dim item As ListViewItem
        Dim strKey As String

        On Error GoTo RemoveProperty_Click_1_Error

        ' Confirmation is asked before the selection is checked, so a user can confirm and still
        ' get the "must select" message.
        iAnswer = MsgBox("Are you sure you want to remove the selected user fields? ", MsgBoxStyle.YesNo)
        If iAnswer = MsgBoxResult.No Then Exit Sub

        If Me.ListNewOutlookFields.SelectedItems.Count = 0 Then
            MsgBox("You must select items to remove.")
            Exit Sub
        End If

        Open_Records("Outlook_Fields", CursorLocationEnum.adUseClient, "Removing Outlook Field", rsOutlookFields)

        ' Setting the index lets Seek find the Outlook_Fields record by field name.
        rsOutlookFields.Index = "Outlook_Field"
        For Each item In Me.ListNewOutlookFields.SelectedItems
            ' Only items whose first Tag item is nonzero are removed. Val gives 0 for non-numeric
            ' text, so those items and built-in fields in the selection stay in the list without
            ' notice.
            If Val(Get_Item_From_Coded_String(item.Tag, 1)) <> 0 Then
                strKey = item.Text
                rsOutlookFields.Seek((strKey), SeekEnum.adSeekFirstEQ)
                ' The list item is removed even when no matching record is found.
                If Not rsOutlookFields.EOF Then rsOutlookFields.Delete((AffectEnum.adAffectCurrent))
                ListNewOutlookFields.Items.Remove(item)
            End If
        Next

        Close_Records(rsOutlookFields)
        rsOutlookFields = Nothing

        Exit Sub

' Resume Next continues at the statement after the failing one, so one failed Seek or Delete does
' not end the loop and the recordset is still closed.
RemoveProperty_Click_1_Error:

        MsgBox("Error on Remove Outlook Property. Error: " & Err.Description)
        Resume Next


    End Sub
	
    Private Sub ResetFieldList_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetFieldList.Click
        Dim i As Integer
        Dim iAnswer As Short

        iAnswer = MsgBox("Do you want to reset the field matching to Default?", MsgBoxStyle.YesNo)
        If iAnswer = MsgBoxResult.Yes Then

            'gotta set default to ignore all dates
            chkIgnoreUpdateDates.Checked = True

            ' Every row's match column is cleared before the Field_Match table is emptied.
            ' List_The_Field_Matches is then called against the emptied table.
            For i = 0 To Me.ListFieldsToConvert.Items.Count - 1
                Me.ListFieldsToConvert.Items.Item(i).SubItems(2).Text = ""
            Next

            Delete_All_Records_In_Recordset("Field_Match")

            List_The_Field_Matches()

        End If
    End Sub

    ''' <summary>
    ''' Inserts or updates the Field_Match row keyed by ACT_Field_Number. When the query returns no
    ''' row, AddNew creates one; otherwise the first returned row is overwritten. For example, a
    ''' field number "12" matched to a field whose Tag item is 0 stores Outlook_User_Defined_Field
    ''' as False.
    ''' </summary>
    Private Sub Update_ACT_Field_Map(ByVal strACTFieldName As String, ByVal strActFieldNumber As String, ByVal strNewMap As String, ByVal OutlookUserDefined As Short, ByVal Field_Type As String)

        Dim rsFieldMap As New ADODB.Recordset
        Dim strFind As String

        On Error GoTo ErrorHandler

        ' Embedded double quotes are doubled so the value stays inside the quoted literal, e.g.
        ' 4"2 becomes "4""2".
        strFind = "Select * From Field_Match Where ((Field_Match.ACT_Field_Number) = """ & Replace(strActFieldNumber, """", """""") & """);"

        Open_Records(strFind, CursorLocationEnum.adUseServer, "Update ACT Field Map", rsFieldMap)
        With rsFieldMap
            If .EOF Then .AddNew()
            .Fields("ACT_Field_Name").Value = strACTFieldName
            .Fields("ACT_Field_Number").Value = strActFieldNumber
            .Fields("Outlook_Field_Name").Value = strNewMap
            ' Any nonzero flag is stored as True.
            If OutlookUserDefined = False Then
                .Fields("Outlook_User_Defined_Field").Value = False
            Else
                .Fields("Outlook_User_Defined_Field").Value = True
            End If
            .Fields("Outlook_Field_Name").Value = strNewMap
            .Fields("Field_Type").Value = Field_Type

            ' Update commits the row, and Requery refreshes the recordset before it is closed.
            .Update()
            .Requery()
        End With

        Close_Records(rsFieldMap)

        Exit Sub

ErrorHandler:
        MsgBox("Error on Update ACT! Field Map. Error: " & Err.Description)
        Resume Next

    End Sub


    ''' <summary>
    ''' Writes each ListFieldsToConvert row that has a matched name into Field_Match. It seeks by
    ''' the ACT_Field_Number index and adds a record when none is found. Rows with an empty match
    ''' column are skipped, so their existing records are left as they are.
    ''' </summary>
    Private Sub Update_The_Whole_ACT_Field_Map()

        Dim rsFieldMap As New ADODB.Recordset
        Dim item As ListViewItem

        On Error GoTo ErrorHandler

        Open_Records("Field_Match", CursorLocationEnum.adUseServer, "Update ALL ACT Field Map", rsFieldMap)
        With rsFieldMap

            .Index = "ACT_Field_Number"
            For Each item In ListFieldsToConvert.Items
                ' The length is used as a Boolean: any nonzero length counts as a match present.
                If item.SubItems(2).Text.Length Then
                    .Seek((Get_Item_From_Coded_String(item.Tag, 1)), SeekEnum.adSeekFirstEQ)
                    If .EOF Then .AddNew()
                    .Fields("ACT_Field_Name").Value = item.SubItems(0).Text
                    .Fields("ACT_Field_Number").Value = Get_Item_From_Coded_String(item.Tag, 1)
                    .Fields("Outlook_Field_Name").Value = item.SubItems(2).Text
                    ' The user-defined flag is found again by name in ListNewOutlookFields rather
                    ' than read from the row's own Tag.
                    If Outlook_User_Defined(item.SubItems(2).Text) = False Then
                        .Fields("Outlook_User_Defined_Field").Value = False
                    Else
                        .Fields("Outlook_User_Defined_Field").Value = True
                    End If
                    .Fields("Field_Type").Value = item.SubItems(1).Text
                    .Update()
                    .Requery()
                End If
            Next
        End With

        Close_Records(rsFieldMap)

        Exit Sub

ErrorHandler:
        MsgBox("Error on Update the Whole ACT! Field Map. Error: " & Err.Description)
        Resume Next         'for corrupt databases

    End Sub


    ''' <summary>
    ''' Compares names without regard to case and stops at the first match. Only a first Tag item of
    ''' exactly 1 gives True; no match or any other value gives False.
    ''' </summary>
    Private Function Outlook_User_Defined(ByVal strOutlookFieldName As String) As Boolean
        Dim item As ListViewItem
        Outlook_User_Defined = False
        For Each item In ListNewOutlookFields.Items
            If VB.UCase(strOutlookFieldName) = VB.UCase(item.SubItems(0).Text) Then
                If CInt(Get_Item_From_Coded_String(item.Tag, 1)) = 1 Then
                    Outlook_User_Defined = True
                Else
                    Outlook_User_Defined = False
                End If
                Exit For
            End If
        Next
    End Function


    Private Sub ListUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' bolDisplayingUserInfo makes calls made while user information is being displayed return at
    ''' once.
    ''' </summary>
    Public Sub Display_Selected_User(ByVal bolForceDisplay As Boolean)

        If bolDisplayingUserInfo Then Exit Sub

        ' Pending user setting changes are saved before another user's information is displayed.
        If bolUserSettingsChanged Then
            Update_All_User_Settings()
        End If

        bolDisplayingUserInfo = True
        Me.Display_User_Information(txtCurrentUserID.Text, txtAdminUsername.Text)
        bolDisplayingUserInfo = False

    End Sub

    Private Sub ListActivitiesFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Changes during startup are not flagged, so filling the control while loading does not
        ' mark the settings dirty.
        If bolFirstTimeUp = False Then
            bolDatabaseSettingsChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Loads the current Database_Setting record into the form. With zero records the controls keep
    ''' their values and Current_Database_Settings is not refilled.
    ''' </summary>
    Private Sub Retrieve_Overall_Database_Settings()

        Dim strAccessing As String
        Dim rsDBSettings As New ADODB.Recordset

        On Error GoTo ErrorHandler

        ' strAccessing is a progress label included in the error message so a failing read can be
        ' located; it is reassigned as reading goes on.
        strAccessing = "Ret100001-11"


        Call Open_Records("Database_Setting", ADODB.CursorLocationEnum.adUseClient, "Browse File OK: 2", rsDBSettings)
        strAccessing = "Ret10000"
        If rsDBSettings.RecordCount > 0 Then
            strAccessing = "Ret100001-1"

            Me.txtDatabase.Text = Check_For_Null(rsDBSettings.Fields("Database"))

            If bolDebug_Mode = True Then
                MsgBox("Retrieve Overall Database Settings: txtDatabase " & Me.txtDatabase.Text)
            End If

            ACT_Admin_Username = Check_For_Null(rsDBSettings.Fields("Username"))
            ' Stored credentials go through VBarDecrypt only when not empty.
            ' Update_ALL_Database_Settings stores them through VBarEncrypt.
            If ACT_Admin_Username.Length Then
                ACT_Admin_Username = Our_License_Manager.VBarDecrypt((ACT_Admin_Username))
            End If

            strAccessing = "Ret100001-2"

            If bolDebug_Mode = True Then
                MsgBox("Retrieve Overall Database Settings: ACT_Admin_Username" & ACT_Admin_Username)
            End If

            Me.txtAdminUsername.Text = ACT_Admin_Username

            Me.txtCurrentUserID.Text = Check_For_DBNull_String_With_Value(rsDBSettings.Fields("ACTID").Value)

            ACT_Admin_Password = Check_For_Null(rsDBSettings.Fields("Password"))
            If ACT_Admin_Password.Length Then
                ACT_Admin_Password = Our_License_Manager.VBarDecrypt(ACT_Admin_Password)
            End If
            If bolDebug_Mode = True Then
                MsgBox("Retrieve Overall Database Settings: ACT_Admin_Password" & ACT_Admin_Username)
            End If

            strAccessing = "Ret100001"

            Me.txtAdminPassword.Text = ACT_Admin_Password

            strAccessing = "Ret100002"

            strAccessing = "Ret100001-3"
            ' Boolean columns are assigned directly. If one fails to convert, the handler reports
            ' it and resumes at the next statement, leaving that checkbox as it was.
            Me.chkMergeAddressLines.Checked = rsDBSettings.Fields("Merge_Address_Fields").Value

            strAccessing = "Ret100001-4"
            Me.chkMergePhoneNumbers.Checked = rsDBSettings.Fields("Add_Phone_Extension").Value
            Me.txtExtensionPhone.Text = Check_For_Null(rsDBSettings.Fields("Phone_Extension_To_Add"))

            Me.chkAddCountryCode.Checked = rsDBSettings.Fields("Add_Country_Code").Value
            Me.txtCountryCode.Text = Check_For_Null(rsDBSettings.Fields("Country_Code"))

            Me.chkRemoveLeadingZeroes.Checked = rsDBSettings.Fields("Remove_Area_Code_Leading_Zeroes").Value
            Me.txtRemoveAreaCodeException.Text = Check_For_DBNull_String_With_Value(rsDBSettings.Fields("Remove_Area_Code_Leading_Zeroes_Exceptions").Value)

            strAccessing = "Ret100001-5"

            strAccessing = "Ret100003"
            Me.txtSalesOpportunitiesHeader.Text = Check_For_Null(rsDBSettings.Fields("SalesOpportunitiesHeader"))

            Me.txtNotesHeading.Text = Check_For_Null(rsDBSettings.Fields("NotesHeader"))
            Me.txtHistoryHeading.Text = Check_For_Null(rsDBSettings.Fields("HistoryHeader"))

            strAccessing = "Ret100004"
            Me.txtBodyTextMaxSize.Text = rsDBSettings.Fields("Max_Number_Of_History").Value

            strAccessing = "Ret100006"
            ' The country code box is editable only while its checkbox is set.
            If Me.chkAddCountryCode.Checked = True Then
                Me.txtCountryCode.Enabled = True
            Else
                Me.txtCountryCode.Enabled = False
            End If
            strAccessing = "Ret100007"

            strAccessing = "Ret100008"

            strAccessing = "Ret1000010"


            strAccessing = "Ret1000011"
            ' The stored number is used as the combo index, so it must fall within the combo's
            ' items.
            Me.ComboWhatToPutInCategories.SelectedIndex = Check_For_DBNull_Number(rsDBSettings.Fields("Groups_Into_Outlook_Categories"))

            Me.chkDefaultAreaCode.Checked = rsDBSettings.Fields("bolUseDefaultAreaCode").Value
            Me.txtDefaultAreaCode.Text = Check_For_DBNull_String_With_Value((rsDBSettings.Fields("DefaultAreaCode").Value))

            ' The settings structure is filled only after every control has been loaded.
            Fill_Current_Database_Settings()

        End If
        Close_Records(rsDBSettings)

        Exit Sub

ErrorHandler:
        MsgBox("Error at " & strAccessing & " on Retrieve Overall Database Settings. Error: " & Err.Description)
        Resume Next

    End Sub

    ' The login and the synchronization read the database-wide settings from here, filled from the
    ' form when they are loaded and when they are saved.
    Private Sub Fill_Current_Database_Settings()
        With Current_Database_Settings
            .strDatabasePath = Me.txtDatabase.Text
            .strAdminUsername = Me.txtAdminUsername.Text
            .strAdminPassword = Me.txtAdminPassword.Text
            .bolMergeAddressLines = Me.chkMergeAddressLines.Checked
            .bolMergePhoneNumbers = Me.chkMergePhoneNumbers.Checked
            .strExtensionPhone = Me.txtExtensionPhone.Text
            .bolAddCountryCode = Me.chkAddCountryCode.Checked
            .strCountryCode = Me.txtCountryCode.Text
            .bolRemoveAreaCodeLeadingZeroes = Me.chkRemoveLeadingZeroes.Checked
            ' The exceptions are split on commas without trimming, so "01, 02" gives "01" and "
            ' 02".
            .strRemoveAreaCodeLeadingZeroesException = Split(Me.txtRemoveAreaCodeException.Text, ",")
            .strSalesHeading = Me.txtSalesOpportunitiesHeader.Text
            .strNotesHeading = Me.txtNotesHeading.Text
            .strHistoryHeading = Me.txtHistoryHeading.Text
            ' SelectedIndex is -1 when nothing is selected in the combo.
            .iConvertGroupsToCategories = Me.ComboWhatToPutInCategories.SelectedIndex
            .bolAreaCodeDefaultEnabled = Me.chkDefaultAreaCode.Checked
            .strAreaCodeToUse = Me.txtDefaultAreaCode.Text
        End With
    End Sub

    ''' <summary>
    ''' Writes one named column of the current Database_Setting record, choosing which argument to
    ''' store by the column's ADO type. A Boolean column takes bolNewField_Value and ignores the
    ''' other two. Columns of other types are left unchanged, though Update still runs.
    ''' </summary>
    Private Sub Update_Database_Settings(ByVal strFieldName As String, ByVal strNewField_Value As String, ByVal bolNewField_Value As Boolean, ByVal iNewFieldValue As Integer)

        Dim rsSettings As New ADODB.Recordset

        On Error GoTo ErrorHandler

        ' Skipped at startup so control events raised during loading do not write back.
        If bolFirstTimeUp Then Exit Sub

        If bolAccessingDatabaseSettings Then
            ' Waits in pause_time steps until another writer clears the flag; the flag is then
            ' held from opening to closing the recordset.
            Do While bolAccessingDatabaseSettings
                Call pause_time((1))
            Loop
        End If

        bolAccessingDatabaseSettings = True

        Open_Records("Database_Setting", CursorLocationEnum.adUseServer, "Update Database Settings", rsSettings)
        If rsSettings.RecordCount > 0 Then

            'only one record to update

            Select Case rsSettings.Fields(strFieldName).Type
                Case ADODB.DataTypeEnum.adVarChar
                    rsSettings.Fields(strFieldName).Value = strNewField_Value
                Case ADODB.DataTypeEnum.adBoolean
                    rsSettings.Fields(strFieldName).Value = bolNewField_Value
                Case ADODB.DataTypeEnum.adInteger
                    rsSettings.Fields(strFieldName).Value = iNewFieldValue
                Case Else
            End Select
            rsSettings.Update()
            rsSettings.Requery()


        End If
        Close_Records(rsSettings)

        ' Because the handler resumes at the next statement, a failed write still reaches this
        ' reset.
        bolAccessingDatabaseSettings = False
        Exit Sub

ErrorHandler:
        MsgBox("Error on Update_Database_Settings. Error: " & Err.Description)
        Resume Next


    End Sub

    ''' <summary>
    ''' Saves every settings control to the Database_Setting record, storing the credentials through
    ''' VBarEncrypt. It then refills Current_Database_Settings and clears
    ''' bolDatabaseSettingsChanged.
    ''' </summary>
    Private Sub Update_ALL_Database_Settings()

        Dim rsSettings As New ADODB.Recordset

        On Error GoTo ErrorHandler

        If bolFirstTimeUp Then Exit Sub

        If bolAccessingDatabaseSettings Then
            Do While bolAccessingDatabaseSettings
                Call pause_time((1))
            Loop
        End If

        ' Runs before the credentials are encrypted below.
        Call Set_Licensing_Parameters.Set_Registration_And_Encryption_Variables(29)

        bolAccessingDatabaseSettings = True

        Open_Records("Database_Setting", CursorLocationEnum.adUseServer, "Update Database Settings", rsSettings)
        With rsSettings
            If .RecordCount > 0 Then
                .Fields("Username").Value = Our_License_Manager.VBarEncrypt(Me.txtAdminUsername.Text)
                .Fields("Password").Value = Our_License_Manager.VBarEncrypt(Me.txtAdminPassword.Text)
                ' Profile username and password are blanked on every save.
                .Fields("Outlook_Profile_Username").Value = ""
                .Fields("Outlook_Profile_Password").Value = ""
                .Fields("Merge_Address_Fields").Value = Me.chkMergeAddressLines.Checked
                .Fields("Add_Phone_Extension").Value = Me.chkMergePhoneNumbers.Checked
                .Fields("Phone_Extension_To_Add").Value = Me.txtExtensionPhone.Text
                .Fields("Add_Country_Code").Value = Me.chkAddCountryCode.Checked
                .Fields("Country_Code").Value = Me.txtCountryCode.Text
                .Fields("Remove_Area_Code_Leading_Zeroes").Value = Me.chkRemoveLeadingZeroes.Checked
                .Fields("Remove_Area_Code_Leading_Zeroes_Exceptions").Value = Me.txtRemoveAreaCodeException.Text


                .Fields("SalesOpportunitiesHeader").Value = Me.txtSalesOpportunitiesHeader.Text
                .Fields("NotesHeader").Value = Me.txtNotesHeading.Text
                .Fields("HistoryHeader").Value = Me.txtHistoryHeading.Text
                .Fields("Max_Number_Of_History").Value = Me.txtBodyTextMaxSize.Text
                ' The user ID shown in txtCurrentUserID is saved here as Last_UserID_Viewed, while
                ' loading fills that box from the ACTID column.
                .Fields("Last_UserID_Viewed").Value = Me.txtCurrentUserID.Text
                .Fields("Groups_Into_Outlook_Categories").Value = Me.ComboWhatToPutInCategories.SelectedIndex
                .Fields("bolUseDefaultAreaCode").Value = Me.chkDefaultAreaCode.Checked
                .Fields("DefaultAreaCode").Value = Me.txtDefaultAreaCode.Text

                .Update()
                .Requery()

            End If
        End With

        Close_Records(rsSettings)
        ' Refilled after the write so the in-memory settings match what was saved.
        Fill_Current_Database_Settings()

        bolAccessingDatabaseSettings = False
        bolDatabaseSettingsChanged = False
        Exit Sub

ErrorHandler:
        MsgBox("Error on Update_ALL_Database_Settings. Error: " & Err.Description)
        Resume Next

    End Sub

    ''' <summary>
    ''' Works like Update_Database_Settings but on the Users record found by seeking the ACT_Item_ID
    ''' index for strUserID; when no record is found nothing is written. It uses its own flag, so it
    ''' does not wait on database settings writes.
    ''' </summary>
    Private Sub Update_User_Settings(ByVal strUserID As String, ByVal strFieldName As String, ByVal strNewField_Value As String, ByVal bolNewField_Value As Boolean, ByVal iNewFieldValue As Integer)


        Dim rsSettings As New ADODB.Recordset

        On Error GoTo ErrorHandler

        If bolFirstTimeUp Then Exit Sub

        If bolAccessingUsersDatabase Then
            Do While bolAccessingUsersDatabase
                Call pause_time((1))
            Loop
        End If

        bolAccessingUsersDatabase = True

        Open_Records("Users", CursorLocationEnum.adUseServer, "Update Users Settings", rsSettings)
        rsSettings.Index = "ACT_Item_ID"
        rsSettings.Seek(strUserID, SeekEnum.adSeekFirstEQ)
        If rsSettings.EOF = False Then
            ' A record is only reached after Seek has stopped short of EOF.
            If rsSettings.RecordCount > 0 Then

                'only one record to update

                Select Case rsSettings.Fields(strFieldName).Type
                    Case ADODB.DataTypeEnum.adVarChar
                        rsSettings.Fields(strFieldName).Value = strNewField_Value
                    Case ADODB.DataTypeEnum.adBoolean
                        rsSettings.Fields(strFieldName).Value = bolNewField_Value
                    Case ADODB.DataTypeEnum.adInteger
                        rsSettings.Fields(strFieldName).Value = iNewFieldValue
                    Case Else
                End Select
                rsSettings.Update()
                rsSettings.Requery()


            End If
        End If
        Close_Records(rsSettings)

        bolAccessingUsersDatabase = False
        Exit Sub

ErrorHandler:
        MsgBox("Error on Update_User_Settings. Error: " & Err.Description)
        Resume Next

    End Sub

End Class
