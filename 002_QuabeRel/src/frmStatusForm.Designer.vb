Partial Class frmStatusForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public WithEvents PictureStop As System.Windows.Forms.PictureBox
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CloseStatus As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents listErrorWarnings As System.Windows.Forms.ListView
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStatusForm))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PictureStop = New System.Windows.Forms.PictureBox
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
        Me.CloseStatus = New System.Windows.Forms.Button
        Me.listErrorWarnings = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        CType(Me.PictureStop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureStop
        '
        Me.PictureStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureStop.BackColor = System.Drawing.SystemColors.Control
        Me.PictureStop.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureStop.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PictureStop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PictureStop.Image = CType(resources.GetObject("PictureStop.Image"), System.Drawing.Image)
        Me.PictureStop.Location = New System.Drawing.Point(648, 179)
        Me.PictureStop.Name = "PictureStop"
        Me.PictureStop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PictureStop.Size = New System.Drawing.Size(32, 32)
        Me.PictureStop.TabIndex = 0
        Me.PictureStop.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureStop, "Click to stop conversion.")
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 239)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(701, 16)
        Me.StatusBar1.TabIndex = 1
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.Name = "StatusBarPanel1"
        Me.StatusBarPanel1.Width = 300
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel2.Name = "StatusBarPanel2"
        Me.StatusBarPanel2.Width = 384
        '
        'CloseStatus
        '
        Me.CloseStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseStatus.Location = New System.Drawing.Point(633, 217)
        Me.CloseStatus.Name = "CloseStatus"
        Me.CloseStatus.Size = New System.Drawing.Size(68, 22)
        Me.CloseStatus.TabIndex = 5
        Me.CloseStatus.Text = "Close"
        '
        'listErrorWarnings
        '
        Me.listErrorWarnings.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.listErrorWarnings.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.listErrorWarnings.Dock = System.Windows.Forms.DockStyle.Left
        Me.listErrorWarnings.HotTracking = True
        Me.listErrorWarnings.HoverSelection = True
        Me.listErrorWarnings.Location = New System.Drawing.Point(0, 0)
        Me.listErrorWarnings.Name = "listErrorWarnings"
        Me.listErrorWarnings.Size = New System.Drawing.Size(620, 239)
        Me.listErrorWarnings.TabIndex = 6
        Me.listErrorWarnings.UseCompatibleStateImageBehavior = False
        Me.listErrorWarnings.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Conversion Status"
        Me.ColumnHeader1.Width = 609
        '
        'frmStatusForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(701, 255)
        Me.Controls.Add(Me.listErrorWarnings)
        Me.Controls.Add(Me.CloseStatus)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.PictureStop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.Name = "frmStatusForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.Text = "123 Synchronizer Conversion Status"
        Me.ControlBox = False
        CType(Me.PictureStop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
