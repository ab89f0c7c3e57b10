''' <summary>
''' A plain information form whose single button, Button1, only closes it.
''' </summary>
Public Class frmEvalInformation
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

End Class
