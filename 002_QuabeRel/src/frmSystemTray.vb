Option Explicit On 
Option Strict On

Public Class frmSystemTray
    Dim MyComponents As System.ComponentModel.IContainer
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The tray icon is created on this container, so Dispose removes it with the form.
        components = New System.ComponentModel.Container
        'Add any initialization after the InitializeComponent() call
        contextMenu1 = New System.Windows.Forms.ContextMenu
        menuItem1 = New System.Windows.Forms.MenuItem
        menuItem2 = New System.Windows.Forms.MenuItem
        menuItem3 = New System.Windows.Forms.MenuItem

        contextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuItem1, Me.menuItem2})

        'Initialize menuShowHide 
        menuItem1.Index = 0
        menuItem1.Text = "Show Conversion Status"
        'Initialize menuExit 
        menuItem2.Index = 1
        menuItem2.Text = "Stop Background Conversion and Exit"

        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Text = "123 Sync Background Processing"
        Me.notifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        ' Installation_Directory must end in a path separator. A missing icon file makes the
        ' constructor fail.
        Me.notifyIcon1.Icon = New System.Drawing.Icon(Installation_Directory & "ConvertIcon.ico")
        Me.notifyIcon1.ContextMenu = contextMenu1
        Me.notifyIcon1.Text = "123 Synchronizer Background Processing"
        ' The tray icon appears as soon as the form is built, even though the form itself is not
        ' shown.
        Me.notifyIcon1.Visible = True
    End Sub

    Private Sub menuItem1_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles menuItem1.Click
        ' Verbose output is switched on before the status window is shown.
        bolBackgroundVerbose = True
        frmStatusFormDisplay.Show()
        frmStatusFormDisplay.BringToFront()
    End Sub

    ''' <summary>
    ''' The exit entry. The tray icon is removed only when the conversion is cancelled, so a
    ''' conversion that goes on can still be shown or stopped.
    ''' </summary>
    Private Sub menuItem2_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles menuItem2.Click
        Dim answer As MsgBoxResult
        answer = MsgBox("Do you want to cancel the conversion?", MsgBoxStyle.YesNo)
        If answer = MsgBoxResult.Yes Then
            bolCancelConversion = True
            notifyIcon1.Dispose()
        End If
    End Sub
End Class
