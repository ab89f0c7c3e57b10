Partial Class frmEvalConformity
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEvalConformity))
        Me.CloseForm = New System.Windows.Forms.Button()
        Me.Contact = New System.Windows.Forms.Button()
        Me.Purchase = New System.Windows.Forms.Button()
        Me.SuggestImprovement = New System.Windows.Forms.Button()
        Me.ProblemReport = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CloseForm
        '
        Me.CloseForm.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CloseForm.ForeColor = System.Drawing.Color.Black
        Me.CloseForm.Location = New System.Drawing.Point(357, 191)
        Me.CloseForm.Name = "CloseForm"
        Me.CloseForm.Size = New System.Drawing.Size(104, 26)
        Me.CloseForm.TabIndex = 13
        Me.CloseForm.Text = "Exit"
        Me.CloseForm.UseVisualStyleBackColor = False
        '
        'Contact
        '
        Me.Contact.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Contact.ForeColor = System.Drawing.Color.Black
        Me.Contact.Location = New System.Drawing.Point(357, 150)
        Me.Contact.Name = "Contact"
        Me.Contact.Size = New System.Drawing.Size(104, 41)
        Me.Contact.TabIndex = 12
        Me.Contact.Text = "Contact 123 Sync"
        Me.Contact.UseVisualStyleBackColor = False
        '
        'Purchase
        '
        Me.Purchase.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Purchase.ForeColor = System.Drawing.Color.Black
        Me.Purchase.Location = New System.Drawing.Point(357, 124)
        Me.Purchase.Name = "Purchase"
        Me.Purchase.Size = New System.Drawing.Size(104, 26)
        Me.Purchase.TabIndex = 11
        Me.Purchase.Text = "Purchase"
        Me.Purchase.UseVisualStyleBackColor = False
        '
        'SuggestImprovement
        '
        Me.SuggestImprovement.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SuggestImprovement.ForeColor = System.Drawing.Color.Black
        Me.SuggestImprovement.Location = New System.Drawing.Point(357, 88)
        Me.SuggestImprovement.Name = "SuggestImprovement"
        Me.SuggestImprovement.Size = New System.Drawing.Size(104, 36)
        Me.SuggestImprovement.TabIndex = 10
        Me.SuggestImprovement.Text = "Suggest Improvements"
        Me.SuggestImprovement.UseVisualStyleBackColor = False
        '
        'ProblemReport
        '
        Me.ProblemReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ProblemReport.ForeColor = System.Drawing.Color.Black
        Me.ProblemReport.Location = New System.Drawing.Point(357, 63)
        Me.ProblemReport.Name = "ProblemReport"
        Me.ProblemReport.Size = New System.Drawing.Size(104, 25)
        Me.ProblemReport.TabIndex = 9
        Me.ProblemReport.Text = "Problem Report"
        Me.ProblemReport.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, -1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(468, 60)
        Me.PictureBox1.TabIndex = 14
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(-3, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(370, 96)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'frmEvalConformity
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(467, 220)
        Me.Controls.Add(Me.Contact)
        Me.Controls.Add(Me.Purchase)
        Me.Controls.Add(Me.SuggestImprovement)
        Me.Controls.Add(Me.ProblemReport)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.CloseForm)
        Me.Name = "frmEvalConformity"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "What did you think of your evaluation?"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CloseForm As System.Windows.Forms.Button
    Friend WithEvents SuggestImprovement As System.Windows.Forms.Button
    Friend WithEvents ProblemReport As System.Windows.Forms.Button
    Friend WithEvents Contact As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Purchase As System.Windows.Forms.Button

End Class
