<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmActivationError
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnTryAgain = New System.Windows.Forms.Button
        Me.btnRegisterManually = New System.Windows.Forms.Button
        Me.btnIgnore = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(360, 45)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "The license server could not be reached or did not answer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You can try again, register manually, or ignore and quit the activation."
        '
        'btnTryAgain
        '
        Me.btnTryAgain.Location = New System.Drawing.Point(12, 62)
        Me.btnTryAgain.Name = "btnTryAgain"
        Me.btnTryAgain.Size = New System.Drawing.Size(112, 23)
        Me.btnTryAgain.TabIndex = 1
        Me.btnTryAgain.Text = "Try Again"
        Me.btnTryAgain.UseVisualStyleBackColor = True
        '
        'btnRegisterManually
        '
        Me.btnRegisterManually.Location = New System.Drawing.Point(136, 62)
        Me.btnRegisterManually.Name = "btnRegisterManually"
        Me.btnRegisterManually.Size = New System.Drawing.Size(112, 23)
        Me.btnRegisterManually.TabIndex = 2
        Me.btnRegisterManually.Text = "Register Manually"
        Me.btnRegisterManually.UseVisualStyleBackColor = True
        '
        'btnIgnore
        '
        Me.btnIgnore.Location = New System.Drawing.Point(260, 62)
        Me.btnIgnore.Name = "btnIgnore"
        Me.btnIgnore.Size = New System.Drawing.Size(112, 23)
        Me.btnIgnore.TabIndex = 3
        Me.btnIgnore.Text = "Ignore and Quit"
        Me.btnIgnore.UseVisualStyleBackColor = True
        '
        'frmActivationError
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 105)
        Me.Controls.Add(Me.btnIgnore)
        Me.Controls.Add(Me.btnRegisterManually)
        Me.Controls.Add(Me.btnTryAgain)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmActivationError"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "License Activation Error"
        Me.ControlBox = False
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnTryAgain As System.Windows.Forms.Button
    Friend WithEvents btnRegisterManually As System.Windows.Forms.Button
    Friend WithEvents btnIgnore As System.Windows.Forms.Button
End Class
