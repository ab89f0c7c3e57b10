<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPreConvertScreen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ViewStatus As System.Windows.Forms.Button
    Public WithEvents PictureStop As System.Windows.Forms.PictureBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPreConvertScreen))
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.ViewStatus = New System.Windows.Forms.Button
        Me.PictureStop = New System.Windows.Forms.PictureBox
        CType(Me.PictureStop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(86, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(112, 24)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Synchronize!"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(232, 6)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(72, 24)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "Close"
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.Red
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.ForeColor = System.Drawing.Color.White
        Me.TextBox2.Location = New System.Drawing.Point(12, 70)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(292, 72)
        Me.TextBox2.TabIndex = 5
        Me.TextBox2.Text = "Remember: " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Always make a backup of your ACT! Database and your Outlook .pst before processing!"
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ViewStatus
        '
        Me.ViewStatus.Location = New System.Drawing.Point(112, 36)
        Me.ViewStatus.Name = "ViewStatus"
        Me.ViewStatus.Size = New System.Drawing.Size(86, 22)
        Me.ViewStatus.TabIndex = 9
        Me.ViewStatus.Text = "View Status"
        Me.ViewStatus.UseVisualStyleBackColor = True
        Me.ViewStatus.Visible = False
        '
        'PictureStop
        '
        Me.PictureStop.BackColor = System.Drawing.SystemColors.Control
        Me.PictureStop.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureStop.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PictureStop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PictureStop.Image = CType(resources.GetObject("PictureStop.Image"), System.Drawing.Image)
        Me.PictureStop.Location = New System.Drawing.Point(265, 32)
        Me.PictureStop.Name = "PictureStop"
        Me.PictureStop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PictureStop.Size = New System.Drawing.Size(32, 32)
        Me.PictureStop.TabIndex = 8
        Me.PictureStop.TabStop = False
        Me.PictureStop.Visible = False
        '
        'frmPreConvertScreen
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(306, 144)
        Me.Controls.Add(Me.ViewStatus)
        Me.Controls.Add(Me.PictureStop)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "frmPreConvertScreen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Conversion Preview Screen"
        CType(Me.PictureStop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
