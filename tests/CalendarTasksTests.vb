Imports QuabeRel

' 002_QuabeRel: meetings and calls to the Outlook calendar, to-dos to Outlook tasks, and back.
Public Class CalendarTasksTests

    ''' <summary>
    ''' Each test starts from Fresh_Synchronization, so the user settings one test changes don't
    ''' carry into the next.
    ''' </summary>
    Public Sub New()
        Start()
        Fresh_Synchronization()
    End Sub

    Private Function Subjects(ByVal iFolder As Integer) As List(Of String)
        ' Sorting makes the comparison with the literal arrays independent of the order in which
        ' Outlook returns its items.
        Dim names As List(Of String) = Outlook_Items(iFolder).Select(Function(i) CStr(i.Subject)).ToList()
        names.Sort()
        Return names
    End Function

    Private Function Item_Of(ByVal iFolder As Integer, ByVal strSubjectStart As String) As Object
        ' Single fails the test when no subject, or more than one, starts with the given text.
        Return Outlook_Items(iFolder).Single(Function(i) CStr(i.Subject).StartsWith(strSubjectStart))
    End Function

    <Fact>
    Public Sub The_activity_options_choose_what_goes_to_Outlook_and_how()
        Set_User_Setting("Include_Private_Activities", False)
        Set_User_Setting("Convert_Cleared_Activities", True)
        Set_User_Setting("Convert_Alarms", True)
        Set_User_Setting("Abbreviate_Tags", True)
        Set_User_Setting("Add_Name_To_Subject_Line", True)
        Set_User_Setting("Add_Company_Name_To_Subject_Line", True)
        Set_User_Setting("Add_Date_To_Subject_Line", True)
        Set_User_Setting("Tag_Todos", True)
        Synchronize()

        ' The private call and to-do stay out; the cleared to-do goes in.
        Assert.Equal({"C: Follow-up call - Dan Dubois - Dubois Freight", "M: Contract review - Frank Fischer - Fischer GmbH", "M: Project kickoff - Carla Cortez - Cortez Consulting"}, Subjects(9))
        ' Folder 13 is Outlook's tasks; Tag_Todos adds "T:" and Add_Date_To_Subject_Line adds the
        ' due date.
        Assert.Equal({"T: Renew contract - 12/10/2026", "T: Send proposal - 12/19/2026"}, Subjects(13))
        Dim kickoff As Object = Item_Of(9, "M: Project kickoff")
        Assert.Equal(#12/16/2026 10:00:00 AM#, kickoff.Start)
        Assert.Equal(#12/16/2026 11:00:00 AM#, kickoff.End)
        Assert.True(kickoff.ReminderSet)
        Assert.Equal(olImportance.olImportanceNormal, kickoff.Importance)
        ' The contract review takes high importance from its activity, while the kickoff keeps
        ' normal importance.
        Assert.Equal(olImportance.olImportanceHigh, Item_Of(9, "M: Contract review").Importance)
        Assert.True(Item_Of(13, "T: Renew contract").Complete)

        ' With the defaults of the first start the private ones are included, untagged to-dos,
        ' unabbreviated tags, and name and company in the calendar's subjects only.
        Fresh_Synchronization()
        Synchronize()
        Assert.Contains("Call: Price check - Hank Hill - Hill Propane", Subjects(9))
        ' An included private activity is marked private in Outlook.
        Assert.Equal(olSensitivity.olPrivate, Item_Of(9, "Call: Price check").Sensitivity)
        Assert.Equal({"Order samples - 12/22/2026", "Send proposal - 12/19/2026"}, Subjects(13))
    End Sub

    <Fact>
    Public Sub A_rerun_changes_nothing_a_changed_activity_updates_its_item_and_Outlook_items_reach_ACT()
        Synchronize()
        ' A second run over unchanged data must add and update nothing in either folder.
        Synchronize()
        With User_Database_Settings(0).Statistics
            Assert.Equal(0, .iOutlookCalendarAdded + .iOutlookCalendarUpdated + .iOutlookTasksAdded + .iOutlookTasksUpdated)
        End With

        Dim doc As XDocument = XDocument.Load(Pad)
        Dim kickoff As XElement = doc.Root.Element("Activities").Elements("Activity").Single(Function(a) a.@regarding = "Project kickoff")
        kickoff.SetAttributeValue("regarding", "Project start")
        ' The lastModified stamp one minute ahead is what marks the activity as changed since the
        ' last run.
        kickoff.SetAttributeValue("lastModified", Now.AddMinutes(1))
        doc.Save(Pad)
        Synchronize()
        Assert.Equal(1, User_Database_Settings(0).Statistics.iOutlookCalendarUpdated)
        ' Without Abbreviate_Tags, the meeting's subject starts with "Mtng:".
        Assert.Contains("Mtng: Project start - Carla Cortez - Cortez Consulting", Subjects(9))

        ' Folder 9 is Outlook's calendar; the item is added through late binding, the same way the
        ' program reaches Outlook.
        Dim appointment As Object = CreateObject("Outlook.Application").GetNamespace("MAPI").GetDefaultFolder(9).Items.Add()
        appointment.Subject = "Board meeting"
        appointment.Start = #12/28/2026 9:00:00 AM#
        appointment.End = #12/28/2026 10:00:00 AM#
        appointment.Save()
        Synchronize()
        Dim board As XElement = XDocument.Load(Pad).Root.Element("Activities").Elements("Activity").Single(Function(a) a.@regarding = "Board meeting")
        Assert.Equal("Meeting", board.@type)
        ' The new activity is assigned to the contact held in Anna.
        Assert.Equal(Anna, board.@contact)
        Assert.Equal(1, User_Database_Settings(0).Statistics.iACTCalendarAdded)

        ' An index table that can't be opened is reported as not open.
        Assert.False(Open_Activity_Synchronization_Database("Missing_Activities"))
        Assert.False(Open_Tasks_Synchronization_Database("Missing_Tasks"))
    End Sub

End Class
