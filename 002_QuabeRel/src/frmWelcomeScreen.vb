''' <summary>
''' Shown at start with an evaluation's days left or an expired licence: the user can purchase,
''' activate, or continue.
''' </summary>
Public Class frmWelcomeScreen

    Private Sub btnPurchase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPurchase.Click
        Display_HTML_Page(Reseller_Pages.strReseller_Purchase_Page_1_Users, True)
    End Sub

    Private Sub btnActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivate.Click
        Our_License_Manager.Enter_License()
        Me.Close()
    End Sub

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        Me.Close()
    End Sub

End Class
