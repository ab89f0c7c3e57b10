Partial Friend Class frmMainProfessional

#Region "Variable Declarations"
#End Region

  ''' <summary>
  ''' Fills the field ID and type from the first row whose text equals the chosen name. A name with
  ''' no row clears the combo and both boxes, so only listed fields can be the lookup.
  ''' </summary>
  Private Sub ComboLookupField_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
          Handles ComboLookupField.SelectedIndexChanged

    ' Nothing is marked changed while bolFirstTimeUp is set, so loading settings does not flag
    ' them as user edits.
    If GlobalVariables.bolFirstTimeUp = False Then bolUserSettingsChanged = True

    Dim bolFound As Boolean = False

    If GlobalVariables.bolFirstTimeUp = False Then bolUserSettingsChanged = True

    'And we also need to update the Outlook and ACT! Field ID and the field type
    If ComboLookupField.Text.Length > 0 Then

      Dim objItem As ListViewItem
      For Each objItem In ListFieldsToConvert.Items
        If objItem.Text = ComboLookupField.Text Then
          txtLookupACTFieldID.Text = Get_Item_From_Coded_String(CStr(objItem.Tag), 1)
          txtLookupFieldType.Text = objItem.SubItems(1).Text
          ' Resetting to index 0 fires the selection handler, which shows the value box again.
          ComboLookupSelection.SelectedIndex = 0
          bolFound = True
          Exit For
        End If
      Next

      If bolFound = False Then
        txtLookupACTFieldID.Text = ""
        ComboLookupField.Text = ""
        txtLookupFieldType.Text = ""
      End If
    Else
      txtLookupACTFieldID.Text = ""
      txtLookupFieldType.Text = ""
    End If
  End Sub
  Private Sub ComboLookupSelection_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
          Handles ComboLookupSelection.SelectedIndexChanged

    If GlobalVariables.bolFirstTimeUp = False Then bolUserSettingsChanged = True

    ' For string fields, indexes above 2 fall back to 0. That assignment re-enters this handler
    ' with index 0.
    If ComboLookupSelection.SelectedIndex > 2 Then 'No sense in letting people put in values with Does not contain/Is empty/Is Nor empty
      If txtLookupFieldType.Text = "s" Then
        MsgBox("This selection is not valid for string fields.")
        ComboLookupSelection.SelectedIndex = 0
        Exit Sub
      End If
    End If

    ' Indexes 1 and 2 hide the value box. Every other index shows it, including -1.
    Select Case ComboLookupSelection.SelectedIndex
      Case 1
        txtLookupFieldvalue.Visible = False
      Case 2
        txtLookupFieldvalue.Visible = False
      Case Else
        txtLookupFieldvalue.Visible = True
    End Select
  End Sub
  Private Sub txtLookupFieldvalue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLookupFieldvalue.TextChanged
    If GlobalVariables.bolFirstTimeUp = False Then bolUserSettingsChanged = True
  End Sub
  ''' <summary>
  ''' Reads the switches before any UI runs. Matching ignores case, and arguments that match no
  ''' switch are skipped. -F, -ID and -GUID take the argument that follows them as their value. If a
  ''' value switch is the last argument, that read raises an error, which stops parsing and reports
  ''' the whole command line.
  ''' </summary>
  Private Sub Parse_The_Command_Line()
    Dim iArgument_Index As Integer = 0
    'Determine if commands were passed into the application from the command line
    'On the main form so that variables are set right away in case user wants to sync in
    'the background in the same way that they can start and exit right away.
    On Error GoTo Command_Line_err
    Dim strCommandLineCommand As String
    For Each strCommandLineCommand In My.Application.CommandLineArgs
      strCommandLineCommand = UCase(strCommandLineCommand)
      Select Case strCommandLineCommand
        Case "-D" 'Places the application in debug mode. No Messages are displayed
          bolDebug_Mode = True
        Case "-B" 'Places the application in background mode. No Splash Screen or progress is displayed
          bolBackgroundProcessing = True
        Case "-V" 'Verbose Mode - Exists in Background and DebugMode
          bolBackgroundVerbose = True
        Case "-F" 'Background Mode, convert from file. Is always full sync
          bolBackgroundConvertFromFile = True
          ' The loop still visits the value argument as an entry of its own. It has no effect
          ' there unless its text equals a switch.
          strBackgroundFilename = My.Application.CommandLineArgs.Item(iArgument_Index + 1)
          If System.IO.File.Exists(strBackgroundFilename) = False Then
            PCRM_Status_Handling_Module("File on command line: " & strBackgroundFilename & " does not exist. Exiting!", True, 1)
            End
          End If


        Case "-FS" 'Background Mode, Full Database Sync
          bolBackgroundFilenameFullSync = True
        ' -FN, -FR and -FD all set the same value (0, 1 or 2), so the last one given wins.
        Case "-FN" 'When doing a full sync this option will create the file if it returns not found
          iBackgroundFilenameFullSyncFileAction = 0

        Case "-FR" 'When doing a full sync this option will replace the file if it returns not found
          iBackgroundFilenameFullSyncFileAction = 1
        Case "-FD" 'When doing a full sync this option will delete the file if it returns not found
          iBackgroundFilenameFullSyncFileAction = 2
        Case "-ID"
          bolBackgroundIDProcessing = True
          strBackgroundIdToProcess = My.Application.CommandLineArgs.Item(iArgument_Index + 1)
        Case "-GUID"
          bolBackgroundGUIDProcessing = True
          strBackgroundGUIDToProcess = My.Application.CommandLineArgs.Item(iArgument_Index + 1)
      End Select
      ' Keep this increment after the Select. It makes iArgument_Index the index of the current
      ' argument, so Item(iArgument_Index + 1) is the argument that follows it.
      iArgument_Index = iArgument_Index + 1
    Next
Command_Line_exit:
    Exit Sub
Command_Line_err:
    PCRM_Status_Handling_Module("Error on command line: " & Command(), True, 1)
    Resume Command_Line_exit
  End Sub
  Private Sub MenuItem2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Get_Outlook_Default_Folders()
  End Sub
  Private Sub txtTask_Folder_StoreID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
  End Sub
  Private Sub txtAppointment_EntryID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
  End Sub
  Private Sub SSTab1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
  End Sub
#Region "Notes/History to Notes Body Text Filter"
  Private Sub chkNotesHistoryToBodyText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
          Handles chkNotesHistoryToBodyText.CheckedChanged

    If GlobalVariables.bolFirstTimeUp = False Then bolUserSettingsChanged = True

  End Sub
#End Region

  Private Sub MenuItem2_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
    Dim objfrmStatusForm As New frmStatusForm
    frmStatusForm.Show()
  End Sub

  Private Sub txtCurrentUserID_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCurrentUserID.TextChanged
  End Sub

  Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
    Display_HTML_Page(Installation_Directory & "123SyncBckgndMgr.exe", True)
  End Sub

  ''' <summary>
  ''' Maps every unmapped ACT field (column 2 empty) to an Outlook field. Address and birth date
  ''' rows are skipped. Known names go to built-in Outlook properties and the rest are converted by
  ''' name. Fields that do not exist in Outlook are created and recorded in Outlook_Fields once.
  ''' </summary>
  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Dim rsOutlookFields As New ADODB.Recordset
    Dim strFilter As String
    Dim strOutlookField As String
    Dim iAnswer As Integer
    Dim objitem As System.Windows.Forms.ListViewItem

    On Error GoTo Button1_err

    iAnswer = MsgBox("This action will create and map Outlook custom fields for all unnasigned ACT! Fields. Do you want to continue?", MsgBoxStyle.YesNo)
    If iAnswer = MsgBoxResult.No Then Exit Sub
    chkIgnoreUpdateDates.Checked = True
    Open_Records("Outlook_Fields", ADODB.CursorLocationEnum.adUseClient, "Quick Map:1", rsOutlookFields)
    For Each objitem In ListFieldsToConvert.Items
      If objitem.SubItems(2).Text.Length > 0 Then GoTo Next_Record
      'Fix Outlook fields that aren't custom first
      Select Case objitem.SubItems(0).Text
        Case "Address 1"
          GoTo Next_Record
        Case "Address 2"
          GoTo Next_Record
        Case "Address 3"
          GoTo Next_Record
        Case "Home Address 1"
          GoTo Next_Record
        Case "Home Address 2"
          GoTo Next_Record
        Case "Home Address 3"
          GoTo Next_Record
        Case "Birth Date"
          GoTo Next_Record
      End Select
      Select Case objitem.SubItems(0).Text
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
          strOutlookField = Convert_ACT_Field_Name_To_Outlook(objitem.SubItems(0).Text)
      End Select

      If Check_If_Outlook_Field_Exists(strOutlookField) = True Then
      Else
        ' Find searches forward from the current row, so rewind first. BOF is True on an empty
        ' set, and MoveFirst is skipped then.
        If rsOutlookFields.BOF = False Then rsOutlookFields.MoveFirst()
        strFilter = "Outlook_Field = " & Search_String_Quote_Fixer(strOutlookField)
        rsOutlookFields.Find(strFilter, 0, ADODB.SearchDirectionEnum.adSearchForward)
        ' EOF after Find means Outlook_Fields has no row for this name, so each name is added only
        ' once.
        If rsOutlookFields.EOF = True Then
          rsOutlookFields.AddNew()
          rsOutlookFields.Fields("Outlook_Field").Value = strOutlookField
          ' A type other than "s", "d" or "n" saves the row with no type and creates no Outlook
          ' field.
          Select Case objitem.SubItems(1).Text
            Case "s"
              Add_Outlook_Field(strOutlookField, 1, True)
              rsOutlookFields.Fields("Outlook_Field_Type").Value = (1)
            Case "d"
              Add_Outlook_Field(strOutlookField, 5, True)
              rsOutlookFields.Fields("Outlook_Field_Type").Value = (5)
              'Outlook_Field_Type = 3 for number and (1) for string and date (5)
            Case "n"
              Add_Outlook_Field(strOutlookField, 3, True)
              rsOutlookFields.Fields("Outlook_Field_Type").Value = (3)
          End Select
          rsOutlookFields.Update()
          rsOutlookFields.Requery()
        End If
      End If

      ' The mapping is set even when the Outlook field already existed.
      objitem.SubItems(2).Text = strOutlookField
Next_Record:
    Next
' The error path resumes here as well, so the field map is rebuilt after partial progress.
Button1_exit:
    Close_Records(rsOutlookFields)
    Update_The_Whole_ACT_Field_Map()
    Exit Sub
Button1_err:
    Close_Records(rsOutlookFields)
    MsgBox("Error on adding Outlook Field. Error: " & Err.Description)
    Resume Button1_exit
  End Sub
  Private Sub chkAbreviateTags_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAbreviateTags.CheckedChanged
    If GlobalVariables.bolFirstTimeUp = False Then bolUserSettingsChanged = True
  End Sub
  Private Sub dContactUpdaterDate_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dContactUpdaterDate.VisibleChanged
    If GlobalVariables.bolFirstTimeUp = False Then bolUserSettingsChanged = True
  End Sub
End Class
