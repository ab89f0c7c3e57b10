' Handles the main form's shutdown, its menu and popup commands, and a batch path that loads user
' settings before contact processing. Process_Enabled_Users reads the Users table into two
' form-level arrays and then hands off to Process_User_Contacts. It reports completion through
' PCRM_Status_Handling_Module on both the normal and the error path. Most Popup handlers forward
' to their Click handler, so opening such a menu runs its action. The license activation items
' change the stored user limit and the license flags that frmMain_Closed reads when it decides
' whether to show the evaluation dialog.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmMainProfessional

    ''' <summary>
    ''' Builds the settings array for one user and a name/ID lookup of the rows in Users, then runs
    ''' contact processing. Any runtime error jumps to the handler, which reports it and still falls
    ''' through to the completion messages.
    ''' </summary>
    Private Sub Process_Enabled_Users()
        On Error GoTo Error_Handler
        bolCancelConversion = False
        frmStatusFormDisplay = New frmStatusForm
        frmStatusFormDisplay.StatusBar1.Panels(0).Text = ""
        frmStatusFormDisplay.StatusBar1.Panels(1).Text = ""
        ' Both arrays are reset here, so a repeated run starts empty instead of appending to the
        ' previous run.
        Total_User_Database_Settings = 0
        ReDim User_Database_Settings(0)
        ' The recordset is reused across calls and created only on first use. Open_Records then
        ' fills it from the query.
        If rstUsers Is Nothing Then
            rstUsers = New ADODB.Recordset
        End If
        Call Open_Records("Select * from Users", ADODB.CursorLocationEnum.adUseServer, "Process Users", rstUsers)
        Dim strErrorNumber As String
        Dim strSearchString As String
        ' This is the only error code set, so any error in this method is reported with it.
        strErrorNumber = "P10001"
        With rstUsers
            ' -ID on the command line names the ACT! user whose settings are used.
            strSearchString = "ACT_Item_ID = " & Search_String_Quote_Fixer(If(bolBackgroundIDProcessing, strBackgroundIdToProcess, txtCurrentUserID.Text))
            ' Find moves the cursor to the first matching row. The copy below takes whichever row
            ' the cursor is on and puts it into slot 0, because the count goes from 0 to 1.
            .Find(strSearchString)
            Total_User_Database_Settings = Total_User_Database_Settings + 1
            ReDim Preserve User_Database_Settings(Total_User_Database_Settings - 1)
            Copy_User_Record_To_User_Record_Array(Total_User_Database_Settings - 1, rstUsers)
            Total_Quick_User_Name_And_ID_Array = 0
            ReDim User_Quick_Look_Array(0)
            ' Rewinds after Find so the loop visits rows from the start of the table, not just
            ' those after the match.
            If .bof = False Then
                .MoveFirst()
            End If
            Do While Not .EOF
                Total_Quick_User_Name_And_ID_Array = Total_Quick_User_Name_And_ID_Array + 1
                ' Growing the array to the count leaves one spare slot past the last filled entry.
                ' After three users the array has slots 0 to 3, and slots 0 to 2 hold data.
                ReDim Preserve User_Quick_Look_Array(Total_Quick_User_Name_And_ID_Array)
                User_Quick_Look_Array(Total_Quick_User_Name_And_ID_Array - 1).strUserName = .Fields("Username").Value
                User_Quick_Look_Array(Total_Quick_User_Name_And_ID_Array - 1).strUserUniqueID = .Fields("ACT_Item_ID").Value
                .MoveNext()
            Loop
        End With
        ' The recordset is closed before contact processing starts. The status form is shown only
        ' in verbose mode.
        rstUsers.Close()
        If bolBackgroundVerbose Then
            frmStatusFormDisplay.Show()
            frmStatusFormDisplay.BringToFront()
        End If
        Call Process_User_Contacts()
Error_Handler_Exit:
        frmStatusFormDisplay.PictureStop.Visible = False
        ' The same message is sent once with the flag False and once with True. The error path
        ' sends only the True form.
        PCRM_Status_Handling_Module("Background Synchronization Done.", False, 0)
        PCRM_Status_Handling_Module("Background Synchronization Done.", True, 0)
        Exit Sub
Error_Handler:
        PCRM_Status_Handling_Module("Error: " & strErrorNumber & " on Process Contacts. Error: " & Err.Description, True, 0)
        Resume Error_Handler_Exit
    End Sub
    ''' <summary>
    ''' On close, saves any changed user and database settings. When not in background mode and not
    ''' restarting, it shows the evaluation dialog for a temporary license. It then releases helpers
    ''' and ends the process.
    ''' </summary>
    Private Sub frmMain_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        ' Called with the same argument the license handlers use, before the license flags below
        ' are read.
        Set_Registration_And_Encryption_Variables(29)
        If bolUserSettingsChanged Then
            Update_All_User_Settings()
        End If
        If bolDatabaseSettingsChanged Then
            Update_ALL_Database_Settings()
        End If
        If bolBackgroundProcessing = False Then
            If bolTemporary_License And bolRestart = False Then
                Beep()
                Dim frmTemp1 As New frmEvalConformity
                frmTemp1.TopMost = True
                frmTemp1.ShowDialog()
            End If
        End If
        ' Errors are ignored from here on, so a failing cleanup step does not stop End from
        ' terminating the application.
        On Error Resume Next
        Call Set_Registry_Data(8, 0)
        frmValidateUser.DefInstance.Close()
        ' Creates a late-bound COM object by ProgID only to call Cleanup. If creation fails, the
        ' error is cleared along with the rest.
        SafeUtil = CreateObject("PCRM44.PCRM44MapiUtils")
        SafeUtil.Cleanup()
        Err.Clear()
        End
    End Sub

    ''' <summary>
    ''' Wraps Replace. On error it shows a message box and returns Nothing, the default value of a
    ''' String function.
    ''' </summary>
    Function Change_Text_In_Text(ByVal strText As Object, ByVal SearchText As Object, ByVal ReplacementText As Object) As String
        On Error GoTo Error_Handler
        Change_Text_In_Text = Replace(strText, SearchText, ReplacementText)
Error_Handler_Exit:
        Exit Function
Error_Handler:
        MsgBox("Error: " & Err.Description)
        Resume Error_Handler_Exit
    End Function

    ''' <summary>
    ''' These list handlers deselect the item they receive. None of them carries a Handles clause.
    ''' </summary>
    Private Sub ListEmailFields_ItemCheck(ByVal Item As System.Windows.Forms.ListViewItem)
        Item.Selected = False
    End Sub

    Private Sub ListEmailFields_ItemClick(ByVal Item As System.Windows.Forms.ListViewItem)
        Item.Selected = False
    End Sub

    Private Sub ListSalesFields_ItemCheck(ByVal Item As System.Windows.Forms.ListViewItem)
        Item.Selected = False
    End Sub

    ''' <summary>
    ''' Besides deselecting, stores the clicked row so that popupClearOutlookEntry_Click knows which
    ''' row to clear.
    ''' </summary>
    Private Sub ListSalesFields_ItemClick(ByVal Item As System.Windows.Forms.ListViewItem)
        Item.Selected = False
        Current_Field_To_Convert = Item
    End Sub

    ''' <summary>
    ''' Popup forwards to Click, so opening this menu shows the About dialog at once.
    ''' </summary>
    Public Sub mnuAboutACT2OPro_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAboutACT2OPro.Popup
        mnuAboutACT2OPro_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuAboutACT2OPro_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAboutACT2OPro.Click
        Dim FrmTemp As New frmAbout
        FrmTemp.ShowDialog()
    End Sub

    Public Sub mnuDiscussionBoard_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        mnuDiscussionBoard_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuDiscussionBoard_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Display_HTML_Page("http://www.discussion-board.example/discus/html/", True)
    End Sub

    Public Sub mnuExit_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Popup
        mnuExit_Click(eventSender, eventArgs)
    End Sub

    ''' <summary>
    ''' Me.Close raises frmMain_Closed, whose End statement terminates the process.
    ''' </summary>
    Public Sub mnuExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Click
        On Error GoTo Error_Handler
        Me.Close()
        End
Error_Handler_Exit:
        Exit Sub
Error_Handler:
        MsgBox("Error on Exit. Error: " & Err.Description)
        Resume Error_Handler_Exit
    End Sub

    Public Sub mnuLicenseActivation_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuLicenseActivation.Popup
        mnuLicenseActivation_Click(eventSender, eventArgs)
    End Sub

    ''' <summary>
    ''' Requires a selected database. It then configures the license manager and runs activation. If
    ''' the result is registered, it raises the stored user limit by one.
    ''' </summary>
    Public Sub mnuLicenseActivation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuLicenseActivation.Click
        If txtDatabase.Text.Length = 0 Then
            MsgBox("You must first select a database before activating the software.")
            Exit Sub
        End If
        Dim lngUserRegistry5 As String
        Dim iMaxUsers As Integer
        Dim bolValidation As Boolean
        Our_License_Manager.varProductID = 3012
        Our_License_Manager.varEncryptionWordString1 = "<ENCRYPTION_WORD_1>"
        Our_License_Manager.varEncryptionWordString2 = "<ENCRYPTION_WORD_2>"
        Our_License_Manager.varLicense_Prime_Number = 277

        Call Our_License_Manager.Enter_License()
        ' Only the registered status counts as valid. Every other status leaves the limit and
        ' flags unchanged.
        If Our_License_Manager.Is_License_Valid = melvaRex.Melritra54123.licStatus.licRegistered Then
            bolValidation = True
        Else
            bolValidation = False
        End If
        Call Set_Registration_And_Encryption_Variables(29)
        If bolValidation Then
            lngUserRegistry5 = Our_License_Manager.UserRegistry5
            ' The limit is stored encrypted: it is decrypted, changed, and encrypted again before
            ' being written back. For example, a stored 2 becomes 3 and iMaxNumberOfUsers becomes
            ' 3, while a stored 495 becomes 1.
            iMaxUsers = Our_License_Manager.VBarDecrypt(lngUserRegistry5)
            If iMaxUsers = 495 Then
                lngUserRegistry5 = Our_License_Manager.VBarEncrypt(1)
                iMaxNumberOfUsers = 1
            Else
                iMaxUsers = iMaxUsers + 1
                lngUserRegistry5 = Our_License_Manager.VBarEncrypt(iMaxUsers)
                iMaxNumberOfUsers = iMaxUsers
            End If
            Our_License_Manager.UserRegistry5 = lngUserRegistry5
            ' Marks the license as permanent, which stops frmMain_Closed from showing the
            ' evaluation dialog. It also hides the registration menu.
            bolValidLicense = True
            bolTemporary_License = False
            mnuRegistration.Visible = False
        Else
            Call Set_Registration_And_Encryption_Variables(29)
            Exit Sub
        End If
    End Sub

    Public Sub mnuManualLicenseActivation_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuManualLicenseActivation.Popup
        mnuManualLicenseActivation_Click(eventSender, eventArgs)
    End Sub

    ''' <summary>
    ''' Has the same database precondition as online activation. This path only sets the dialog
    ''' heading and does not touch the user limit here.
    ''' </summary>
    Public Sub mnuManualLicenseActivation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuManualLicenseActivation.Click
        If txtDatabase.Text.Length = 0 Then
            MsgBox("You must first select a database before activating the software.")
            Exit Sub
        End If
        Our_License_Manager.varSoftwareHeading = "123 Synchronizer for ACT! and Outlook"
        Our_License_Manager.Manual_Enter_License()
    End Sub

    Public Sub mnuOnlineHelp_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOnlineHelp.Popup
        mnuOnlineHelp_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuOnlineHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOnlineHelp.Click
        Display_HTML_Page("http://www.vendor-site.example/help/index.html", True)
    End Sub

    Public Sub mnuPurchase_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPurchase.Popup
        mnuPurchase_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuPurchase_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPurchase.Click
        Display_HTML_Page(Reseller_Pages.strReseller_Purchase_Page_1_Users, True)
    End Sub

    Public Sub mnuSuggestImprovements_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSuggestImprovements.Popup
        mnuSuggestImprovements_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuSuggestImprovements_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSuggestImprovements.Click
        ' Builds a query string from the assembly name and file version. Spaces are replaced with
        ' %20, and no other characters are encoded.
        Display_HTML_Page(Replace("http://www.vendor-site.example/product-suggest.htm?product=" & System.Reflection.Assembly.GetExecutingAssembly.GetName.Name & "&version=" & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileVersion, " ", "%20"), True)
    End Sub

    Public Sub popupClearOutlookEntry_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popupClearOutlookEntry.Popup
        popupClearOutlookEntry_Click(eventSender, eventArgs)
    End Sub

    Public Sub popupClearOutlookEntry_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popupClearOutlookEntry.Click
        ' Does nothing until a row has been clicked in the sales field list.
        If Not Current_Field_To_Convert Is Nothing Then
            ' Column 2 holds the matched Outlook field.
            Current_Field_To_Convert.SubItems.Item(2).Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Busy-waits while pumping messages so the window keeps repainting. For example, with
    ''' StartTime 100.0 and nseconds 2, it loops until Timer reaches 102.0.
    ''' </summary>
    Sub pause_time(ByRef nseconds As Object)
        Dim StartTime As Object
        StartTime = VB.DateAndTime.Timer
        Do While VB.DateAndTime.Timer < StartTime + nseconds
            System.Windows.Forms.Application.DoEvents()
        Loop
    End Sub

    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim FrmTemp1 As New frmAddUserToList
        FrmTemp1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Hides the previous frame and shows the one for the chosen conversion type. If the
    ''' intelligent updater is checked, choosing type 0 also resets the contact updater date.
    ''' </summary>
    Private Sub ComboConversionType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboConversionType.SelectedIndexChanged
        Dim tempRecordset As New ADODB.Recordset
        On Error GoTo Error_Handler
        If Current_Conversion_Frame Is Nothing = False Then
            Current_Conversion_Frame.Visible = False
        End If
        ' Selection changes made during start-up are not counted as user edits, so on their own
        ' they do not cause a settings save on close.
        If bolFirstTimeUp = False Then
            bolUserSettingsChanged = True
        End If
        Select Case ComboConversionType.SelectedIndex
            Case 0
                Current_Conversion_Frame = frameConvertAll
                If chkContactIntelligentUpdater.Checked = True Then
                    dContactUpdaterDate.Value = d_ACT_BeginDate
                    bolUserSettingsChanged = True
                End If
            Case 1
                Current_Conversion_Frame = frameConvertCalendar
            Case 2
                Current_Conversion_Frame = frameGroupConvert
            Case 3
                Current_Conversion_Frame = frameOnlyPrivateContacts
            Case 4
                Current_Conversion_Frame = frameActivitesNote
            Case 5
                Current_Conversion_Frame = frameConvertFromFile
            Case 6
                Current_Conversion_Frame = frameConverLookup
        End Select
        ' If SelectedIndex matches no case, the frame stays as before. If that frame is Nothing,
        ' this line raises an error and goes to the handler.
        Current_Conversion_Frame.Visible = True
        Current_Conversion_Frame.BringToFront()
Error_Handler_Exit:
        Exit Sub
Error_Handler:
        MsgBox("Error on Combo Conversion Type Changed. Error: " & Err.Description)
        Resume Error_Handler_Exit
    End Sub

End Class
