Imports System.IO
Imports BackgroundManager
Imports Microsoft.Win32

' 001_BackgroundManager: its window, its settings and the scheduled start of the main program,
' through the forms and registry routines that the program itself uses.
Public Class BackgroundManagerTests
    Implements IDisposable

    Private ReadOnly Manager As frmBackgroundManager

    Public Sub New()
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\123Sync4ACTOutlook")
            For Each strValue As String In {"HomeDir", "Our_Backgrnd_Proc_Flg", "SyncFrequency", "SyncTimeOfDayHours", "SyncTimeOfDayMinutes", "SyncTimeDueDate", "SyncBckEnabled"}
                key.DeleteValue(strValue, False)
            Next
        End Using
        Set_Registry_Data(3, False)
        Set_Registry_Data(4, False)
        Manager = New frmBackgroundManager
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Manager.Timer1.Stop()
        Manager.Dispose()
    End Sub

    Private Function Due_Time() As Date
        Return CDate(Get_Application_Registry_Data(6))
    End Function

    ' Frequency and, for Once a Day, the hour and minutes, then the next due time from dBase.
    Private Function Scheduled(ByVal dBase As Date, ByVal iFrequency As Integer, Optional ByVal strHours As String = "0", Optional ByVal strMinutes As String = "00") As Date
        Set_Registry_Data(2, iFrequency)
        Set_Registry_Data(5, strHours)
        Set_Registry_Data(7, strMinutes)
        Manager.Schedule_Next_Action(dBase, False)
        Return Due_Time()
    End Function

    <Fact>
    Public Sub Start_shows_the_stored_due_time_and_stores_its_own_folder_as_HomeDir()
        Dim dDue As Date = #12/17/2026 10:30:00 AM#
        Set_Registry_Data(2, 4)
        Set_Registry_Data(6, dDue)

        Manager.Show()

        Assert.Same(Manager, frmMainInterface)
        Assert.Equal(dDue, CDate(Manager.lblNextSync.Text))
        Assert.Equal(Path.GetDirectoryName(GetType(frmBackgroundManager).Assembly.Location) & "\", Get_Application_Registry_Data(0))
    End Sub

    <Fact>
    Public Sub Settings_Save_stores_the_choices_and_schedules_from_now()
        Manager.Show()
        Dim settings As New frmSettings
        settings.Show()
        settings.ComboFrequency.SelectedIndex = 2
        settings.chkExcludeWeekends.Checked = True

        Dim dBefore As Date = Now
        settings.btnSaveSettings.PerformClick()

        Assert.Equal("2", Get_Application_Registry_Data(2))
        Assert.Equal("True", Get_Application_Registry_Data(3))
        Dim dDue As Date = Due_Time()
        Assert.Equal(dDue.ToString(), Manager.lblNextSync.Text)
        If dBefore.AddMinutes(15).DayOfWeek <> DayOfWeek.Saturday And dBefore.AddMinutes(15).DayOfWeek <> DayOfWeek.Sunday Then
            Assert.InRange(dDue, dBefore.AddMinutes(14), dBefore.AddMinutes(16))
        End If
        settings.Close()
    End Sub

    <Fact>
    Public Sub Due_time_starts_the_main_program_with_B_sets_the_flag_and_reschedules()
        Dim strHome As String = Path.Combine(Path.GetTempPath(), "bm-home-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strHome)
        ' A stand-in for the main program that writes down the arguments it was started with.
        Dim strProgram As String = Path.Combine(strHome, "QuabeRel.exe")
        File.WriteAllText(strProgram, "#!/bin/sh" & vbLf & "echo ""$@"" > """ & strHome & "/args.txt""" & vbLf)
        Process.Start("chmod", "+x """ & strProgram & """").WaitForExit()
        Set_Registry_Data(0, strHome)
        Set_Registry_Data(1, 0)
        Set_Registry_Data(2, 1)
        Set_Registry_Data(10, 1)
        Set_Registry_Data(6, DateAdd(DateInterval.Minute, -1, Now))

        Dim messages = Dialogs_Shown(Sub() Manager.Timer1_Tick(Nothing, EventArgs.Empty))

        Assert.Empty(messages)
        Assert.Equal("1", Get_Application_Registry_Data(1))
        Assert.True(Due_Time() > Now)
        Dim strArgs As String = Path.Combine(strHome, "args.txt")
        Dim dWait As Date = Now.AddSeconds(10)
        Do Until File.Exists(strArgs) OrElse Now > dWait
            Threading.Thread.Sleep(100)
        Loop
        Assert.Equal("-B", File.ReadAllText(strArgs).Trim())
    End Sub

    <Fact>
    Public Sub Due_time_is_skipped_while_a_run_goes_on_or_when_disabled_and_a_missing_program_is_reported()
        Dim strHome As String = Path.Combine(Path.GetTempPath(), "bm-none-" & Guid.NewGuid().ToString("N"))
        Set_Registry_Data(0, strHome)
        Set_Registry_Data(2, 1)
        Set_Registry_Data(10, 1)

        ' A background run still going: nothing is started, the next due time is set.
        Set_Registry_Data(1, 1)
        Set_Registry_Data(6, DateAdd(DateInterval.Minute, -1, Now))
        Assert.Empty(Dialogs_Shown(Sub() Manager.Timer1_Tick(Nothing, EventArgs.Empty)))
        Assert.True(Due_Time() > Now)

        ' The processor disabled: nothing is started either.
        Set_Registry_Data(1, 0)
        Set_Registry_Data(10, 0)
        Set_Registry_Data(6, DateAdd(DateInterval.Minute, -1, Now))
        Assert.Empty(Dialogs_Shown(Sub() Manager.Timer1_Tick(Nothing, EventArgs.Empty)))
        Assert.Equal("0", Get_Application_Registry_Data(1))

        ' Enabled, but the main program is not in HomeDir: the code's own message.
        Set_Registry_Data(10, 1)
        Set_Registry_Data(6, DateAdd(DateInterval.Minute, -1, Now))
        Dim messages = Dialogs_Shown(Sub() Manager.Timer1_Tick(Nothing, EventArgs.Empty))
        Assert.Equal({"Error on Run_File_In_Windows. File: " & Path.Combine(strHome, "QuabeRel.exe") & " does not exist."}, messages)
    End Sub

    <Fact>
    Public Sub Scheduling_rules()
        Dim dTuesday As Date = #12/15/2026 10:00:00 AM#

        ' Intervals count from the base time.
        Assert.Equal(#12/15/2026 10:05:00 AM#, Scheduled(dTuesday, 1))
        Assert.Equal(#12/15/2026 2:00:00 PM#, Scheduled(dTuesday, 6))

        ' Once a Day: today when the hour is still ahead, else tomorrow.
        Assert.Equal(#12/15/2026 2:30:00 PM#, Scheduled(dTuesday, 7, "14", "30"))
        Assert.Equal(#12/16/2026 9:15:00 AM#, Scheduled(dTuesday, 7, "9", "15"))

        ' None: no run, and the window says so.
        Set_Registry_Data(6, "")
        Set_Registry_Data(2, 0)
        Manager.Schedule_Next_Action(dTuesday, False)
        Assert.Equal("", Get_Application_Registry_Data(6))
        Assert.Equal("None", Manager.lblNextSync.Text)

        ' No 6pm to 8am: an evening time goes to 8am the next morning, an early one to 8am.
        Set_Registry_Data(4, True)
        Assert.Equal(#12/16/2026 8:00:00 AM#, Scheduled(#12/15/2026 5:50:00 PM#, 2))
        Assert.Equal(#12/16/2026 8:00:00 AM#, Scheduled(#12/16/2026 3:00:00 AM#, 4))
        Set_Registry_Data(4, False)

        ' Exclude Weekends: a run on Saturday moves to Monday, a daily one keeping its time.
        Set_Registry_Data(3, True)
        Assert.Equal(#12/21/2026#, Scheduled(#12/18/2026 11:50:00 PM#, 2))
        Assert.Equal(#12/21/2026 9:00:00 AM#, Scheduled(#12/18/2026 10:00:00 AM#, 7, "9", "00"))

        ' Both: Friday evening goes to Monday 8am.
        Set_Registry_Data(4, True)
        Assert.Equal(#12/21/2026 8:00:00 AM#, Scheduled(#12/18/2026 7:00:00 PM#, 4))
    End Sub

End Class
