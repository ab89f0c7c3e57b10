Imports System.IO
Imports Microsoft.Win32
Imports QuabeRel

' 002_QuabeRel in the background (-B and the command line), started as its own process, and
' 001_BackgroundManager starting it when a synchronization is due.
Public Class BackgroundTests

    ''' <summary>
    ''' The ACT! contact id whose job title the updater tests change through Change_ACT_Contact and
    ''' then read back through Outlook_Contact.
    ''' </summary>
    Private Const Carla As String = "00000000-0000-0000-0000-000000001002"
    ''' <summary>
    ''' Run starts this file under mono from the test's base directory, which is the same folder
    ''' that New stores as HomeDir for the background manager.
    ''' </summary>
    Private ReadOnly Program As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "QuabeRel.exe")

    Public Sub New()
        Start()
        Fresh_Synchronization()
        ' The interactive run that stores the Outlook folders, as a background run needs.
        Synchronize()
        ' The Outlook data, the index tables and the log are emptied after the interactive run, so
        ' the items and log lines checked later come only from the runs that the tests start.
        Fresh_Outlook_And_Index()
        ' The programs' folder as HomeDir, as an installer writes it, and no background run left
        ' going by an earlier one.
        BackgroundManager.Set_Registry_Data(0, AppDomain.CurrentDomain.BaseDirectory)
        ' A value of 1 here makes the manager's Timer1_Tick skip starting the program, as
        ' BackgroundManagerTests shows.
        BackgroundManager.Set_Registry_Data(1, 0)
        ' The started program is a separate process and reads these values from disk, so they are
        ' flushed first.
        Flush_Registry()
    End Sub

    ' Writes this process's registry values to disk, where the started program reads them.
    Private Sub Flush_Registry()
        ' Each key is flushed along with its direct subkeys, one level down; a missing key makes
        ' OpenSubKey return Nothing, and Flush then throws.
        For Each strKey As String In {"Software\Microsoft\Active Setup\Installed Components", "Software\123Sync4ACTOutlook"}
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(strKey, True)
                key.Flush()
                For Each strSubKey As String In key.GetSubKeyNames()
                    key.OpenSubKey(strSubKey, True).Flush()
                Next
            End Using
        Next
    End Sub

    Private Sub Fresh_Outlook_And_Index()
        For Each strTable As String In {"SyncContacts_User1", "User1_Activities", "User1_Tasks"}
            ' Act_On_Records runs each delete on the "test" database.
            Act_On_Records("Delete * from " & strTable, "test")
        Next
        File.Delete(Path.Combine(Folder, "local", "OutlookStandIn", "Outlook.xml"))
        File.Delete(Path.Combine(Folder, "pcrmlog.txt"))
    End Sub

    ' Runs the program with these arguments as its own process, until it ends.
    Private Function Run(ByVal strArguments As String) As Integer
        ' With UseShellExecute False, mono is started directly with the program's quoted path and
        ' then the arguments; WaitForExit fails the test if the process still runs after 120000
        ' ms, two minutes.
        Using p As Process = Process.Start(New ProcessStartInfo("mono", """" & Program & """ " & strArguments) With {.UseShellExecute = False})
            Assert.True(p.WaitForExit(120000))
            Return p.ExitCode
        End Using
    End Function

    Private Function Log() As String
        ' Before the log file exists this gives "", so the waiting loop keeps polling instead of
        ' throwing.
        Return If(File.Exists(Path.Combine(Folder, "pcrmlog.txt")), File.ReadAllText(Path.Combine(Folder, "pcrmlog.txt")), "")
    End Function

    <Fact>
    Public Sub The_background_manager_starts_a_background_synchronization_when_it_is_due()
        Dim manager As New BackgroundManager.frmBackgroundManager
        BackgroundManager.Set_Registry_Data(2, 1)
        BackgroundManager.Set_Registry_Data(10, 1)
        ' Frequency 1 with the processor enabled and a due time one minute in the past makes the
        ' very next tick due.
        BackgroundManager.Set_Registry_Data(6, DateAdd(DateInterval.Minute, -1, Now))
        Flush_Registry()

        Assert.Empty(Dialogs_Shown(Sub() manager.Timer1_Tick(Nothing, EventArgs.Empty)))

        ' Flag 1 already reads "1" when the tick returns, before the started program has ended.
        Assert.Equal("1", BackgroundManager.Get_Application_Registry_Data(1))
        Dim dWait As Date = Now.AddMinutes(2)
        ' Polls every 250 ms, for up to two minutes, for the line that the background run writes
        ' when it is done.
        Do Until Log().Contains("Background Processing Finished.") OrElse Now > dWait
            Threading.Thread.Sleep(250)
        Loop
        Assert.Contains("Background Processing Finished.", Log())
        ' Folder 10 is Outlook's contacts and folder 9 its calendar; these are the counts that the
        ' sample data gives after a full background run.
        Assert.Equal(11, Outlook_Items(10).Count)
        Assert.Equal(4, Outlook_Items(9).Count)
        manager.Dispose()
    End Sub

    <Fact>
    Public Sub F_synchronizes_the_contacts_of_a_file_and_FD_deletes_it()
        Dim strFile As String = Path.Combine(Folder, "two.txt")
        File.WriteAllLines(strFile, {"00000000-0000-0000-0000-000000001004", "00000000-0000-0000-0000-000000001009"})

        ' -F names the file of contact ids, one per line, and -FD removes that file after the run.
        Assert.Equal(0, Run("-B -F """ & strFile & """ -FD"))

        Dim names As List(Of String) = Outlook_Items(10).Select(Function(i) CStr(i.LastName)).ToList()
        names.Sort()
        Assert.Equal({"Evans", "Jones"}, names)
        Assert.False(File.Exists(strFile))
    End Sub

    <Fact>
    Public Sub A_run_over_a_file_leaves_the_updater_date_for_the_changes_it_did_not_look_at()
        Dim strFile As String = Path.Combine(Folder, "one.txt")
        File.WriteAllLines(strFile, {"00000000-0000-0000-0000-000000001004"})
        Assert.Equal(0, Run("-B"))
        ' The job title change is stamped now, after the first -B run.
        Change_ACT_Contact(Carla, "TBL_CONTACT.JOBTITLE", "Partner", Now)

        ' The -FN run covers only the other contact in the file, so this change stays out of
        ' Outlook; the next plain run still picks it up.
        Assert.Equal(0, Run("-B -F """ & strFile & """ -FN"))
        Assert.Equal("Consultant", Outlook_Contact(Carla).JobTitle)

        Assert.Equal(0, Run("-B"))
        Assert.Equal("Partner", Outlook_Contact(Carla).JobTitle)
    End Sub

    <Fact>
    Public Sub FS_synchronizes_what_the_updater_date_passes_over()
        Assert.Equal(0, Run("-B"))
        Set_User_Setting("Contact_Updater_Enabled", True)
        ' With the updater on and a conversion date a day ahead, the change stamped one minute
        ' ahead falls before that date, so a plain -B run passes over it and -FS takes it.
        Set_User_Setting("Conversion_Date", Now.AddDays(1))
        Change_ACT_Contact(Carla, "TBL_CONTACT.JOBTITLE", "Partner", Now.AddMinutes(1))

        Assert.Equal(0, Run("-B"))
        Assert.Equal("Consultant", Outlook_Contact(Carla).JobTitle)

        Assert.Equal(0, Run("-B -FS"))
        Assert.Equal("Partner", Outlook_Contact(Carla).JobTitle)
    End Sub

End Class
