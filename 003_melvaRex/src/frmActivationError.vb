''' <summary>
''' Asks what to do when the licence server cannot be reached, and leaves the answer in
''' Activation_Error_Action for the activation form.
''' </summary>
Public Class frmActivationError

    Private Sub btnTryAgain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTryAgain.Click

        Common_GLobals.Activation_Error_Action = 1
        Me.Close()

    End Sub

    Private Sub btnRegisterManually_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegisterManually.Click

        Common_GLobals.Activation_Error_Action = 2
        Me.Close()

    End Sub

    Private Sub btnIgnore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIgnore.Click

        Common_GLobals.Activation_Error_Action = 3
        Me.Close()

    End Sub

End Class
