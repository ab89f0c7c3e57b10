Option Explicit On

Imports Act.Shared.Collections
Imports ADODB

Public Class frmPreConvertScreen
#Region "Form Events"
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim strUserID As String
        Dim strCurrentUserID As String

        If bolTemporary_License = True Then
            'Show the evaluation information form if this is an evaluation copy.
            Dim ef As New frmEvalInformation
            frmEvalInformation.ShowDialog()

        End If
        'Code below is used to connect to safe utility.
        'This section is required because the DLL has issues being made
        'and destroyed. Therefore, the utility is made once on synchornization
        'and is already made whenever something's checked. What a pain
        'Grrr......
        SafeUtil = CreateObject("PCRM44.PCRM44MapiUtils")
        SafeUtil.Cleanup()

        'Get the default Outlook folders.
        Get_Outlook_Default_Folders()

        PCRM_Status_Handling_Module("Processing Database: " & frmMainInterface.txtDatabase.Text, True, 0)


        bolBackgroundVerbose = True
        ' Cleared on every run so a cancel left over from an earlier run does not stop this one.
        bolCancelConversion = False

        ' Any earlier status form is closed so only one exists, and it starts with empty panels.
        If frmStatusFormDisplay Is Nothing = False Then
            frmStatusFormDisplay.Close()
        End If
        frmStatusFormDisplay = New frmStatusForm
        frmStatusFormDisplay.Show()
        frmStatusFormDisplay.BringToFront()
        frmStatusFormDisplay.PictureStop.Visible = True
        frmStatusFormDisplay.StatusBar1.Panels(0).Text = ""
        frmStatusFormDisplay.StatusBar1.Panels(1).Text = ""

        PictureStop.Visible = True
        ViewStatus.Visible = True

        ' From here on any error is logged and resumes at Exit_Handler, so the stop controls are
        ' still hidden and "Synchronization Done." is still reported.
        On Error GoTo ErrorHandler
        'Get a list of users which we will get their name and unique ID.
        'This is an odd code segment, but it works and can easily be 
        'expanded in the future. Why haven't I done this before?
        'Nope...This code sets the storage array to 1 but then really it gets set to 0.
        Total_User_Database_Settings = 0
        ReDim User_Database_Settings(0)
        If rstUsers Is Nothing Then
            rstUsers = New ADODB.Recordset
        End If

        Open_Records("Users", CursorLocationEnum.adUseServer, "Process Users", rstUsers)
        strUserID = "P10001"
        With rstUsers
            strCurrentUserID = frmMainInterface.txtCurrentUserID.Text
            .Index = "ACT_Item_ID"
            .Seek(strCurrentUserID)
            'It will only be one record at a time --- one user at a time.
            Total_User_Database_Settings += 1
            ReDim Preserve User_Database_Settings(Total_User_Database_Settings - 1)
            Copy_User_Record_To_User_Record_Array(Total_User_Database_Settings - 1, rstUsers)

            'Quick Look at User Array.
            Total_Quick_User_Name_And_ID_Array = 0
            ReDim User_Quick_Look_Array(0)
            ' Seek left the cursor on the current user's record, so rewind to list every user.
            .MoveFirst()
            Do While Not .EOF
                Total_Quick_User_Name_And_ID_Array += 1
                ' The array keeps one spare empty slot past the last filled entry; with 3 users
                ' its upper bound is 3 and entries 0 to 2 hold data.
                ReDim Preserve User_Quick_Look_Array(Total_Quick_User_Name_And_ID_Array)
                User_Quick_Look_Array(Total_Quick_User_Name_And_ID_Array - 1).strUserName = .Fields("Username").Value
                User_Quick_Look_Array(Total_Quick_User_Name_And_ID_Array - 1).strUserUniqueID = .Fields("ACT_Item_ID").Value
                .MoveNext()
            Loop

        End With

        Close_Records(rstUsers)
        'Process Contacts, Notes, Appointments, and Activities.
        'This includes making new Outlook folders if they don't exist.
        Process_User_Contacts()

' Reached both on success and from the error handler.
Exit_Handler:
        frmStatusFormDisplay.PictureStop.Visible = False
        PictureStop.Visible = False
        ViewStatus.Visible = False

        PCRM_Status_Handling_Module("Synchronization Done.", False, 0)
        PCRM_Status_Handling_Module("Synchronization Done.", True, 0)
        PCRM_Status_Handling_Module("Synchronization Done.", False, 1)

        frmStatusFormDisplay.Show()

        frmStatusFormDisplay.BringToFront()

        SafeUtil = CreateObject("PCRM44.PCRM44MapiUtils")
        SafeUtil.Cleanup()

        Exit Sub

ErrorHandler:
        ' strUserID is "P10001" once assigned; errors raised before that add nothing to the
        ' message.
        PCRM_Status_Handling_Module("Error: " & strUserID & " on Process Contacts. Error: " & Err.Description, True, 0)
        Close_Records(rstUsers)
        Resume Exit_Handler
    End Sub
    Private Sub PictureStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureStop.Click
        Dim intReplyFromMessageBox As Integer

        intReplyFromMessageBox = MsgBox("Do you want to cancel the conversion?", vbYesNo)
        If intReplyFromMessageBox = vbYes Then
            ' This only sets the flag; nothing here stops the work directly.
            bolCancelConversion = True
        End If
    End Sub
    Private Sub ViewStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewStatus.Click
        frmStatusFormDisplay.Show()
        frmStatusFormDisplay.BringToFront()
    End Sub
    Private Sub frmPreConvertScreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Button1.Focus()
    End Sub
#End Region

End Class
