<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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
        Me.ComboFrequency = New System.Windows.Forms.ComboBox
        Me.chkNightSettings = New System.Windows.Forms.CheckBox
        Me.chkExcludeWeekends = New System.Windows.Forms.CheckBox
        Me.lblTimeOfDay = New System.Windows.Forms.Label
        Me.btnSaveSettings = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.ComboTimeOfDayHours = New System.Windows.Forms.ComboBox
        Me.ComboTimeOfDayMinutes = New System.Windows.Forms.ComboBox
        Me.lblTimeDateheading = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Frequency"
        '
        'ComboFrequency
        '
        Me.ComboFrequency.FormattingEnabled = True
        Me.ComboFrequency.Items.AddRange(New Object() {"None", "Every 5 Minutes", "Every 15 Minutes", "Every 30 Minutes", "Every Hour", "Every 2 Hours", "Every 4 Hours", "Once a Day"})
        Me.ComboFrequency.Location = New System.Drawing.Point(12, 27)
        Me.ComboFrequency.Name = "ComboFrequency"
        Me.ComboFrequency.Size = New System.Drawing.Size(296, 21)
        Me.ComboFrequency.TabIndex = 1
        '
        'chkNightSettings
        '
        Me.chkNightSettings.AutoSize = True
        Me.chkNightSettings.Location = New System.Drawing.Point(151, 54)
        Me.chkNightSettings.Name = "chkNightSettings"
        Me.chkNightSettings.Size = New System.Drawing.Size(157, 17)
        Me.chkNightSettings.TabIndex = 2
        Me.chkNightSettings.Text = "Do not run from 6pm to 8am"
        Me.chkNightSettings.UseVisualStyleBackColor = True
        '
        'chkExcludeWeekends
        '
        Me.chkExcludeWeekends.AutoSize = True
        Me.chkExcludeWeekends.Location = New System.Drawing.Point(12, 54)
        Me.chkExcludeWeekends.Name = "chkExcludeWeekends"
        Me.chkExcludeWeekends.Size = New System.Drawing.Size(119, 17)
        Me.chkExcludeWeekends.TabIndex = 3
        Me.chkExcludeWeekends.Text = "Exclude Weekends"
        Me.chkExcludeWeekends.UseVisualStyleBackColor = True
        '
        'lblTimeOfDay
        '
        Me.lblTimeOfDay.AutoSize = True
        Me.lblTimeOfDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimeOfDay.Location = New System.Drawing.Point(9, 74)
        Me.lblTimeOfDay.Name = "lblTimeOfDay"
        Me.lblTimeOfDay.Size = New System.Drawing.Size(121, 13)
        Me.lblTimeOfDay.TabIndex = 4
        Me.lblTimeOfDay.Text = "Time of Day To Run"
        Me.lblTimeOfDay.Visible = False
        '
        'btnSaveSettings
        '
        Me.btnSaveSettings.Location = New System.Drawing.Point(193, 89)
        Me.btnSaveSettings.Name = "btnSaveSettings"
        Me.btnSaveSettings.Size = New System.Drawing.Size(74, 22)
        Me.btnSaveSettings.TabIndex = 6
        Me.btnSaveSettings.Text = "Save"
        Me.btnSaveSettings.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(273, 89)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 22)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Close"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'ComboTimeOfDayHours
        '
        Me.ComboTimeOfDayHours.FormattingEnabled = True
        Me.ComboTimeOfDayHours.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24"})
        Me.ComboTimeOfDayHours.Location = New System.Drawing.Point(12, 103)
        Me.ComboTimeOfDayHours.Name = "ComboTimeOfDayHours"
        Me.ComboTimeOfDayHours.Size = New System.Drawing.Size(49, 21)
        Me.ComboTimeOfDayHours.TabIndex = 8
        '
        'ComboTimeOfDayMinutes
        '
        Me.ComboTimeOfDayMinutes.FormattingEnabled = True
        Me.ComboTimeOfDayMinutes.Items.AddRange(New Object() {"00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59"})
        Me.ComboTimeOfDayMinutes.Location = New System.Drawing.Point(67, 103)
        Me.ComboTimeOfDayMinutes.Name = "ComboTimeOfDayMinutes"
        Me.ComboTimeOfDayMinutes.Size = New System.Drawing.Size(49, 21)
        Me.ComboTimeOfDayMinutes.TabIndex = 9
        '
        'lblTimeDateheading
        '
        Me.lblTimeDateheading.AutoSize = True
        Me.lblTimeDateheading.Location = New System.Drawing.Point(14, 89)
        Me.lblTimeDateheading.Name = "lblTimeDateheading"
        Me.lblTimeDateheading.Size = New System.Drawing.Size(94, 13)
        Me.lblTimeDateheading.TabIndex = 10
        Me.lblTimeDateheading.Text = "Hour         Minutes"
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(355, 130)
        Me.Controls.Add(Me.lblTimeDateheading)
        Me.Controls.Add(Me.ComboTimeOfDayMinutes)
        Me.Controls.Add(Me.ComboTimeOfDayHours)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSaveSettings)
        Me.Controls.Add(Me.lblTimeOfDay)
        Me.Controls.Add(Me.chkExcludeWeekends)
        Me.Controls.Add(Me.chkNightSettings)
        Me.Controls.Add(Me.ComboFrequency)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Background 123 Synchronizer Settings"
        Me.ControlBox = False
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboFrequency As System.Windows.Forms.ComboBox
    Friend WithEvents chkNightSettings As System.Windows.Forms.CheckBox
    Friend WithEvents chkExcludeWeekends As System.Windows.Forms.CheckBox
    Friend WithEvents lblTimeOfDay As System.Windows.Forms.Label
    Friend WithEvents btnSaveSettings As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ComboTimeOfDayHours As System.Windows.Forms.ComboBox
    Friend WithEvents ComboTimeOfDayMinutes As System.Windows.Forms.ComboBox
    Friend WithEvents lblTimeDateheading As System.Windows.Forms.Label
End Class
