''' <summary>
''' Each button on this evaluation form opens a web page through Display_HTML_Page, always passing
''' True as the second argument, and the close button only closes the form. The problem-report and
''' suggestion links build their query strings at click time from the running assembly's file
''' version. The suggestion link also adds the assembly name. No state is kept between clicks.
''' </summary>
Public Class frmEvalConformity
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub CloseForm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseForm.Click
        Me.Close()
    End Sub

    Private Sub ProblemReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProblemReport.Click
        ' The version comes from the file version resource of the executing assembly's file on
        ' disk, and the licence field is fixed to Evaluation.
        Dim strVersionNumber As String = FileVersionInfo.GetVersionInfo(Reflection.Assembly.GetExecutingAssembly.Location).FileVersion

        'Report a problem.
        Display_HTML_Page("http://www.vendor.example/problem-report.htm?product=123-Sync-2008&versionnumber=" & strVersionNumber & "&licensenumber=Evaluation", True)

    End Sub

    Private Sub SuggestImprovement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SuggestImprovement.Click
        ' Replace runs over the whole finished URL, so every space in the assembly name or version
        ' becomes %20. For example, a name of "My App" gives product=My%20App, and other
        ' characters pass through unchanged.
        Display_HTML_Page(Replace("http://www.vendor.example/product-suggest.htm?product=" & _
                         Reflection.Assembly.GetExecutingAssembly.GetName.Name & _
                         "&version=" & _
                         FileVersionInfo.GetVersionInfo(Reflection.Assembly.GetExecutingAssembly.Location).FileVersion, _
                         " ", _
                         "%20"), True)
    End Sub

    Private Sub Purchase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Purchase.Click
        'Purchase
        Display_HTML_Page(Reseller_Pages.strReseller_Purchase_Page_1_Users, True)
    End Sub

    Private Sub Contact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Contact.Click
        Display_HTML_Page("http://www.vendor.example/contactus.htm", True)
    End Sub

End Class
