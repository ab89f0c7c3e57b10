' Starts the application and sets up this form's shared default instance, then declares its
' controls as event-bound fields. Main runs the message loop on the form obtained from My.Forms,
' and the constructor decides whether the new instance becomes the default instance. The
' constructor also resets two flags before InitializeComponent builds the controls. Dispose
' releases the designer's component container before handing off to the base form.
Option Strict Off
Option Explicit On
Partial Friend Class frmMainProfessional

    <System.STAThread()> _
    Public Shared Sub Main()
        ' Application.Run shows this form and blocks until it closes, so the program ends when
        ' this form is closed.
        System.Windows.Forms.Application.Run(My.Forms.frmMainProfessional)
    End Sub
    Public Sub New()
        MyBase.New()
        bolRestart = False
        ' Only the first instance built while no default exists can claim the default slot; later
        ' instances leave it unchanged.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    ' The instance becomes the default when this form's type declares the
                    ' assembly's entry point. EntryPoint is Nothing when the assembly has no entry
                    ' point, and the empty Catch then skips registration instead of failing
                    ' construction.
                    If System.Reflection.Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is Me.GetType() Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        ' This sits outside the If above, so every construction sets the flag to True, whether or
        ' not the instance becomes the default.
        GlobalVariables.bolFirstTimeUp = True
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Overloads Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Components are released only on explicit disposal (Disposing True). The base Dispose is
        ' called on both paths.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets methods bind to these controls with Handles clauses. Assigning a new object
    ''' to a field moves those handlers to that object.
    ''' </summary>
    Public WithEvents BrowseForDatabase As System.Windows.Forms.Button
    Public WithEvents txtDatabase As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents mnuExit As System.Windows.Forms.MenuItem
    Public WithEvents mnuFile As System.Windows.Forms.MenuItem
    Public WithEvents mnuTools As System.Windows.Forms.MenuItem
    Public WithEvents mnuHelpTopics As System.Windows.Forms.MenuItem
    Public WithEvents mnuOnlineHelp As System.Windows.Forms.MenuItem
    Public WithEvents mnuSuggestImprovements As System.Windows.Forms.MenuItem
    Public WithEvents mnuSeparator As System.Windows.Forms.MenuItem
    Public WithEvents mnuAboutACT2OPro As System.Windows.Forms.MenuItem
    Public WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Public WithEvents popupClearOutlookEntry As System.Windows.Forms.MenuItem
    Public WithEvents popupfieldoptions As System.Windows.Forms.MenuItem
    Public WithEvents Addoutlookuserdefinedfield As System.Windows.Forms.MenuItem
    Public WithEvents RemoveOutlookUserDefineField As System.Windows.Forms.MenuItem
    Public WithEvents RetrieveUserProperties As System.Windows.Forms.MenuItem
    Public WithEvents popupOutlookUserFields As System.Windows.Forms.MenuItem
    Public WithEvents mnuPurchase As System.Windows.Forms.MenuItem
    Public WithEvents mnuLicenseActivation As System.Windows.Forms.MenuItem
    Public WithEvents mnuManualLicenseActivation As System.Windows.Forms.MenuItem
    Public WithEvents mnuRegistration As System.Windows.Forms.MenuItem
    Public WithEvents AddProperty As System.Windows.Forms.Button
    Public WithEvents RemoveProperty As System.Windows.Forms.Button
    Public WithEvents RetrieveProperty As System.Windows.Forms.Button
    Public WithEvents ResetFieldList As System.Windows.Forms.Button
    Public WithEvents AddOutlookField As System.Windows.Forms.Button
    Public WithEvents UnsetACTFieldMatch As System.Windows.Forms.Button
    Public WithEvents chkIgnoreUpdateDates As System.Windows.Forms.CheckBox
    Public WithEvents LabelDuplicateFoundActions As System.Windows.Forms.Label
    Public WithEvents chkMergeAddressLines As System.Windows.Forms.CheckBox
    Public WithEvents chkMergePhoneNumbers As System.Windows.Forms.CheckBox
    Public WithEvents txtCountryCode As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
End Class
