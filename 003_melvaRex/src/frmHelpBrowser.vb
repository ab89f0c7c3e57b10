''' <summary>
''' Shows the registration and purchase pages; the caller navigates WebBrowser1 and then shows the
''' form with ShowDialog.
''' </summary>
Public Class frmHelpBrowser

End Class
