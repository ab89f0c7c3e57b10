' Lets the user choose which Outlook data to clean. On load it fills the user settings with folder
' information only. The clean button passes the three checkbox choices to a confirmation form and
' then closes this form.
Option Strict Off
Option Explicit On
Public Class frmOutlookClean
	Inherits System.Windows.Forms.Form
	Dim bolChecked As Boolean
	
	Private Sub CloseForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseForm.Click
        Close()
	End Sub
	
	Private Sub frmOutlookClean_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If loading the folder information fails, a message is shown and the form still opens.
        On Error GoTo Form_Load_err
        Populate_User_Settings_Array_With_Folder_Info_Only()

Form_Load_exit:
        Exit Sub

Form_Load_err:
        MsgBox("Error on load of frmOutlookClean. Error: " & Err.Description)
        Resume Form_Load_exit
	End Sub

    Private Sub CleanAllItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CleanAllItems.Click
        Dim objfrmOutlookCleanconfirmation As New frmOutlookCleanConfirmation
        objfrmOutlookCleanconfirmation.bolCleanContacts = chkCleanContacts.Checked
        objfrmOutlookCleanconfirmation.bolCleanCalendarandTasks = chkCleanTasks.Checked
        objfrmOutlookCleanconfirmation.bolCleanBillingAndIndexesOnly = chkCleanSyncIndexesAndTags.Checked
        ' ShowDialog blocks until the confirmation form closes, so this form is disposed and
        ' closed only afterwards, whatever the user chose there.
        objfrmOutlookCleanconfirmation.ShowDialog()
        objfrmOutlookCleanconfirmation.Dispose()
        Close()
    End Sub

End Class
