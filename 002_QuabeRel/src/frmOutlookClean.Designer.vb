<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOutlookClean
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents chkCleanContacts As System.Windows.Forms.CheckBox
	Friend WithEvents CleanAllItems As System.Windows.Forms.Button
	Friend WithEvents CloseForm As System.Windows.Forms.Button
	Friend WithEvents chkCleanSyncIndexesAndTags As System.Windows.Forms.CheckBox
	Friend WithEvents chkCleanTasks As System.Windows.Forms.CheckBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOutlookClean))
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkCleanContacts = New System.Windows.Forms.CheckBox
        Me.chkCleanTasks = New System.Windows.Forms.CheckBox
        Me.CleanAllItems = New System.Windows.Forms.Button
        Me.CloseForm = New System.Windows.Forms.Button
        Me.chkCleanSyncIndexesAndTags = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(432, 72)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Warning: This Operation is Non-Reversible and will remove ALL the Outlook items fo" & _
            "r the selected Users."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkCleanContacts
        '
        Me.chkCleanContacts.Location = New System.Drawing.Point(111, 98)
        Me.chkCleanContacts.Name = "chkCleanContacts"
        Me.chkCleanContacts.Size = New System.Drawing.Size(192, 16)
        Me.chkCleanContacts.TabIndex = 1
        Me.chkCleanContacts.Text = "Clean Contacts Folder"
        '
        'chkCleanTasks
        '
        Me.chkCleanTasks.Location = New System.Drawing.Point(111, 120)
        Me.chkCleanTasks.Name = "chkCleanTasks"
        Me.chkCleanTasks.Size = New System.Drawing.Size(224, 16)
        Me.chkCleanTasks.TabIndex = 2
        Me.chkCleanTasks.Text = "Clean Tasks and Calendar Folders"
        '
        'CleanAllItems
        '
        Me.CleanAllItems.Location = New System.Drawing.Point(242, 185)
        Me.CleanAllItems.Name = "CleanAllItems"
        Me.CleanAllItems.Size = New System.Drawing.Size(96, 24)
        Me.CleanAllItems.TabIndex = 4
        Me.CleanAllItems.Text = "Clean"
        '
        'CloseForm
        '
        Me.CloseForm.Location = New System.Drawing.Point(344, 185)
        Me.CloseForm.Name = "CloseForm"
        Me.CloseForm.Size = New System.Drawing.Size(96, 24)
        Me.CloseForm.TabIndex = 5
        Me.CloseForm.Text = "Close"
        '
        'chkCleanSyncIndexesAndTags
        '
        Me.chkCleanSyncIndexesAndTags.Location = New System.Drawing.Point(111, 142)
        Me.chkCleanSyncIndexesAndTags.Name = "chkCleanSyncIndexesAndTags"
        Me.chkCleanSyncIndexesAndTags.Size = New System.Drawing.Size(224, 20)
        Me.chkCleanSyncIndexesAndTags.TabIndex = 6
        Me.chkCleanSyncIndexesAndTags.Text = "Clean Synchronizer Indexes and Tags"
        '
        'frmOutlookClean
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(442, 210)
        Me.Controls.Add(Me.chkCleanSyncIndexesAndTags)
        Me.Controls.Add(Me.CloseForm)
        Me.Controls.Add(Me.CleanAllItems)
        Me.Controls.Add(Me.chkCleanTasks)
        Me.Controls.Add(Me.chkCleanContacts)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOutlookClean"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Outlook Clean"
        Me.ResumeLayout(False)

    End Sub

End Class
