''' <summary>
''' Lets the user pick a file through a dialog and puts its path in a text box, gated by a shared
''' license flag.
''' </summary>
Public Class frmAddUserToList

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub SelectDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectDatabase.Click
        ' Any runtime error jumps to Err_Handler, which resumes at Exit_Handler and exits, so
        ' failures show no message.
        On Error GoTo Err_Handler

        ' Checked first, so with an expired license no dialog opens and the path stays unchanged.
        If bolValidLicense = False Then
            MsgBox("License has expired. Returning to main menu...")
            Exit Sub
        End If
        OpenFileDialog1.DefaultExt = "dbf"
        ' Cancelling the dialog leaves the earlier path text in place.
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then txtDatabasePath.Text = OpenFileDialog1.FileName
Exit_Handler:
        Exit Sub
Err_Handler:
        Resume Exit_Handler
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
