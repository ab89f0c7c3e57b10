Public Class frmAddUserToList

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub SelectDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectDatabase.Click
        ' Any runtime error jumps to L1, which resumes at L0 and exits, so failures show no
        ' message.
        On Error GoTo L1

        ' An expired license stops here, before the file dialog opens.
        If bolValidLicense = False Then
            MsgBox("License has expired. Returning to main menu...")
            Exit Sub
        End If
        OpenFileDialog1.DefaultExt = "dbf"
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then txtDatabasePath.Text = OpenFileDialog1.FileName
L0:
        Exit Sub
L1:
        Resume L0
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
