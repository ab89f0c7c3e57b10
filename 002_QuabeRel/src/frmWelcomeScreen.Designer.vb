<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWelcomeScreen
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
        Me.txtExpirationMessage = New System.Windows.Forms.TextBox
        Me.btnPurchase = New System.Windows.Forms.Button
        Me.btnActivate = New System.Windows.Forms.Button
        Me.btnContinue = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtExpirationMessage
        '
        Me.txtExpirationMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExpirationMessage.Location = New System.Drawing.Point(12, 12)
        Me.txtExpirationMessage.Multiline = True
        Me.txtExpirationMessage.Name = "txtExpirationMessage"
        Me.txtExpirationMessage.ReadOnly = True
        Me.txtExpirationMessage.Size = New System.Drawing.Size(360, 60)
        Me.txtExpirationMessage.TabStop = False
        Me.txtExpirationMessage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnPurchase
        '
        Me.btnPurchase.Location = New System.Drawing.Point(12, 84)
        Me.btnPurchase.Name = "btnPurchase"
        Me.btnPurchase.Size = New System.Drawing.Size(112, 23)
        Me.btnPurchase.Text = "Purchase"
        Me.btnPurchase.UseVisualStyleBackColor = True
        '
        'btnActivate
        '
        Me.btnActivate.Location = New System.Drawing.Point(136, 84)
        Me.btnActivate.Name = "btnActivate"
        Me.btnActivate.Size = New System.Drawing.Size(112, 23)
        Me.btnActivate.Text = "Activate"
        Me.btnActivate.UseVisualStyleBackColor = True
        '
        'btnContinue
        '
        Me.btnContinue.Location = New System.Drawing.Point(260, 84)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(112, 23)
        Me.btnContinue.Text = "Continue"
        Me.btnContinue.UseVisualStyleBackColor = True
        Me.Controls.Add(Me.txtExpirationMessage)
        Me.Controls.Add(Me.btnPurchase)
        Me.Controls.Add(Me.btnActivate)
        Me.Controls.Add(Me.btnContinue)
        Me.AcceptButton = Me.btnContinue
        '
        'frmWelcomeScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 119)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWelcomeScreen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "123 Synchronizer"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtExpirationMessage As System.Windows.Forms.TextBox
    Friend WithEvents btnPurchase As System.Windows.Forms.Button
    Friend WithEvents btnActivate As System.Windows.Forms.Button
    Friend WithEvents btnContinue As System.Windows.Forms.Button
End Class
