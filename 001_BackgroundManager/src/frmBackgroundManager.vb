Public Class frmBackgroundManager

    ' The main program, started in HomeDir with -B for a background synchronization.
    Private Const Background_Program As String = "QuabeRel.exe"

    Private Sub frmBackgroundManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        frmMainInterface = Me

        ' HomeDir is written by the installer; where it is empty, this program's own folder is
        ' stored, ending with a separator as the main program expects.
        If Len(Get_Application_Registry_Data(0)) = 0 Then
            Set_Registry_Data(0, My.Application.Info.DirectoryPath & "\")
        End If

        ' A due time stored by the main program's menus or by an earlier run is kept.
        If IsDate(Get_Application_Registry_Data(6)) Then
            Show_Next_Action()
        Else
            Schedule_Next_Action(Now, False)
        End If
        ' The timer starts once the registry key is there, so a first start's message shows once.
        Timer1.Start()

    End Sub

    Private Sub btnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettings.Click

        frmSettings.ShowDialog()

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click

        Me.Close()

    End Sub

    ' -------------------------------------------------------------
    ' Name: Schedule_Next_Action()
    ' Inputs: dBase - the time the next interval counts from.
    '         bolStarted - True when a synchronization was just started at dBase.
    ' Purpose: To compute the next due time from the stored frequency (0 None,
    '          1-6 every 5/15/30 minutes, 1/2/4 hours, 7 once a day at the stored
    '          hour and minutes), move it out of weekends and nights when those
    '          are excluded, store it and show it.
    ' -------------------------------------------------------------
    Public Sub Schedule_Next_Action(ByVal dBase As Date, ByVal bolStarted As Boolean)

        Dim dNext As Date

        If bolStarted Then lblLastStarted.Text = "Last started: " & dBase

        iSyncOption = Val(Get_Application_Registry_Data(2))

        Select Case iSyncOption
            Case 1
                dNext = DateAdd(DateInterval.Minute, 5, dBase)
            Case 2
                dNext = DateAdd(DateInterval.Minute, 15, dBase)
            Case 3
                dNext = DateAdd(DateInterval.Minute, 30, dBase)
            Case 4
                dNext = DateAdd(DateInterval.Hour, 1, dBase)
            Case 5
                dNext = DateAdd(DateInterval.Hour, 2, dBase)
            Case 6
                dNext = DateAdd(DateInterval.Hour, 4, dBase)
            Case 7
                dNext = DateAdd(DateInterval.Minute, Val(Get_Application_Registry_Data(7)), _
                        DateAdd(DateInterval.Hour, Val(Get_Application_Registry_Data(5)), dBase.Date))
                If dNext <= dBase Then dNext = DateAdd(DateInterval.Day, 1, dNext)
            Case Else
                Show_Next_Action()
                Exit Sub
        End Select

        Set_Registry_Data(6, Allowed_Time(dNext))
        Show_Next_Action()

    End Sub

    ' Moves a time out of Saturdays and Sundays when weekends are excluded (a daily run keeps its
    ' time of day, the others start at midnight) and out of 6pm to 8am when nights are excluded.
    Private Function Allowed_Time(ByVal dNext As Date) As Date

        Dim bolNoWeekends As Boolean = Registry_Flag(3)
        Dim bolNoNights As Boolean = Registry_Flag(4)

        Do
            If bolNoNights And dNext.Hour >= 18 Then
                dNext = DateAdd(DateInterval.Hour, 8, dNext.Date.AddDays(1))
            ElseIf bolNoNights And dNext.Hour < 8 Then
                dNext = DateAdd(DateInterval.Hour, 8, dNext.Date)
            ElseIf bolNoWeekends And (dNext.DayOfWeek = DayOfWeek.Saturday Or dNext.DayOfWeek = DayOfWeek.Sunday) Then
                dNext = DateAdd(DateInterval.Day, 1, dNext)
                If iSyncOption <> 7 Then dNext = dNext.Date
            Else
                Return dNext
            End If
        Loop

    End Function

    ' An empty value means the setting was never saved, so it is read as unchecked.
    Private Function Registry_Flag(ByVal iData_Number As Integer) As Boolean

        Dim strData As String = Get_Application_Registry_Data(iData_Number)

        Return Len(strData) > 0 AndAlso CBool(strData)

    End Function

    Private Sub Show_Next_Action()

        Dim strDue As String = Get_Application_Registry_Data(6)

        If Val(Get_Application_Registry_Data(2)) = 0 Or Not IsDate(strDue) Then
            lblNextSync.Text = "None"
        Else
            lblNextSync.Text = strDue
        End If

    End Sub

    ' Every tick re-reads the schedule, as the main program's menus change it too. When the due
    ' time has come, the main program is started in the background unless the processor is
    ' disabled, a background run is still going, or it is a weekend or night that is excluded.
    Friend Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim dNow As Date = Now
        Dim strHomeDir As String

        Show_Next_Action()
        If lblNextSync.Text = "None" Then Exit Sub
        If dNow < CDate(lblNextSync.Text) Then Exit Sub

        Timer1.Stop()
        iSyncOption = Val(Get_Application_Registry_Data(2))
        If Val(Get_Application_Registry_Data(10)) = 1 And Val(Get_Application_Registry_Data(1)) <> 1 _
                And Allowed_Time(dNow) = dNow Then
            ' HomeDir ends with a backslash as the main program keeps it; the program's path is
            ' joined with this system's separator, which the program's start needs to find its own
            ' folder.
            strHomeDir = Get_Application_Registry_Data(0)
            Set_Registry_Data(1, 1)
            Run_File_In_Windows(strHomeDir.TrimEnd("\"c, "/"c) & IO.Path.DirectorySeparatorChar & Background_Program, "-B")
            Schedule_Next_Action(dNow, True)
        Else
            Schedule_Next_Action(dNow, False)
        End If
        Timer1.Start()

    End Sub

End Class
