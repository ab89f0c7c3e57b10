''' <summary>
''' Settings dialog that loads schedule options from registry slots 2, 3, 4, 5 and 7 into its
''' controls when opened, and writes the same slots back on save before asking the main form to
''' schedule its next action. The time-of-day fields are shown only for "Once a Day".
''' </summary>
Public Class frmSettings

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    Private Sub ComboFrequency_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboFrequency.SelectedIndexChanged

        ' The match is on displayed text, so renaming that list item would hide the time fields
        ' for every choice.
        If ComboFrequency.Text = "Once a Day" Then
            lblTimeOfDay.Visible = True
            lblTimeDateheading.Visible = True
            ComboTimeOfDayHours.Visible = True
            ComboTimeOfDayMinutes.Visible = True
        Else
            lblTimeOfDay.Visible = False
            lblTimeDateheading.Visible = False
            ComboTimeOfDayHours.Visible = False
            ComboTimeOfDayMinutes.Visible = False
        End If

    End Sub

    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The stored value is a list index, so the item order in ComboFrequency fixes its meaning,
        ' and an empty value gives 0, "None". Setting it also fires SelectedIndexChanged, which
        ' shows or hides the time fields.
        ComboFrequency.SelectedIndex = Val(Get_Application_Registry_Data(2))
        ' An empty stored value cannot convert to Boolean, so it means unchecked.
        If Len(Get_Application_Registry_Data(3)) = 0 Then
            chkExcludeWeekends.Checked = False
        Else
            chkExcludeWeekends.Checked = Get_Application_Registry_Data(3)
        End If
        If Len(Get_Application_Registry_Data(4)) = 0 Then
            chkNightSettings.Checked = False
        Else
            chkNightSettings.Checked = Get_Application_Registry_Data(4)
        End If
        ' Val turns empty or non-numeric data into 0.
        ComboTimeOfDayHours.Text = Val(Get_Application_Registry_Data(5))
        ComboTimeOfDayMinutes.Text = Val(Get_Application_Registry_Data(7))

    End Sub

    Private Sub btnSaveSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveSettings.Click

        Set_Registry_Data(2, ComboFrequency.SelectedIndex)
        Set_Registry_Data(3, chkExcludeWeekends.Checked)
        Set_Registry_Data(4, chkNightSettings.Checked)
        Set_Registry_Data(5, ComboTimeOfDayHours.Text)
        Set_Registry_Data(7, ComboTimeOfDayMinutes.Text)
        ' Called after all five writes, and the dialog stays open after saving.
        frmMainInterface.Schedule_Next_Action(Now, False)

    End Sub

End Class
