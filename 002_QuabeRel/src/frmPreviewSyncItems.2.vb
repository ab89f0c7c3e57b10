Partial Public Class frmPreviewSyncItems

    Private Sub DeleteItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Not_Yet_Available("Carrying out the listed deletions")
    End Sub

End Class
