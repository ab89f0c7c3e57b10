Imports QuabeRel

' 002_QuabeRel: the contacts each conversion type selects, listed by View (frmSelectContacts) from
' the user's stored settings on the sample database.
Public Class SelectionTests

    ''' <summary>
    ''' Log_In_To_Sample gives each test a fresh copy of the sample database, with Anna as the user.
    ''' </summary>
    Public Sub New()
        Start()
        Log_In_To_Sample()
    End Sub

    ' Stores the user's filter settings, then lists the contacts as View does.
    Private Function Listed(ByVal iType As ContactFilterType, ByVal ParamArray settings() As Object) As List(Of String)
        Dim rstUser As New ADODB.Recordset
        Open_Records("Users", ADODB.CursorLocationEnum.adUseServer, "test", rstUser)
        rstUser.Fields("Conversion_Type").Value = iType
        ' The private settings are reset to False on every call, so only the pairs passed in can
        ' turn them on.
        rstUser.Fields("Convert_Private_Contacts").Value = False
        rstUser.Fields("Include_Private_Activities").Value = False
        ' settings are name/value pairs: ("Conversion_Group_ID", id) sets one column, so an even
        ' index is a column name and the next item is its value.
        For i As Integer = 0 To settings.Length - 1 Step 2
            rstUser.Fields(CStr(settings(i))).Value = settings(i + 1)
        Next
        rstUser.Update()
        Close_Records(rstUser)
        Dim form As New frmSelectContacts
        Dim names As New List(Of String)
        ' The messages shown while listing are kept so a test can check them after the call.
        Listed_Messages = Dialogs_Shown(Sub()
                                            form.Show()
                                            form.List_Selected_Contacts_For_User(Anna)
                                        End Sub)
        For Each item As ListViewItem In form.ListContacts.Items
            names.Add(item.Text)
        Next
        ' The status bar total is checked only when something was listed.
        If names.Count > 0 Then Assert.Equal("Total Contacts: " & names.Count, form.StatusBar1.Panels(0).Text)
        form.Close()
        ' Sorting makes the result independent of the order the form lists contacts in.
        names.Sort()
        Return names
    End Function

    ''' <summary>
    ''' Holds only the messages of the latest Listed call.
    ''' </summary>
    Private Listed_Messages As List(Of String)

    <Fact>
    Public Sub Each_conversion_type_lists_its_contacts()
        Assert.Equal(10, Listed(ContactFilterType.ConvertAllContacts).Count)
        ' Including private contacts adds one; ConvertOnlyPrivate shows it is Iris Ito.
        Assert.Equal(11, Listed(ContactFilterType.ConvertAllContacts, "Convert_Private_Contacts", True).Count)
        Assert.Equal({"Iris Ito"}, Listed(ContactFilterType.ConvertOnlyPrivate))

        ' Contacts with a meeting, call or to-do; the private call and to-do count only when
        ' private activities are included.
        Assert.Equal({"Carla Cortez", "Dan Dubois", "Eve Evans", "Frank Fischer", "Jack Jones"}, Listed(ContactFilterType.ConvertCalendarOnly))
        ' Including private activities adds two contacts to the five above.
        Assert.Equal(7, Listed(ContactFilterType.ConvertCalendarOnly, "Include_Private_Activities", True).Count)

        Dim strCustomers As String = "00000000-0000-0000-0000-000000002001"
        Assert.Equal({"Carla Cortez", "Dan Dubois", "Eve Evans"}, Listed(ContactFilterType.ConvertGroupsOnly, "Conversion_Group_ID", strCustomers, "Conversion_Group_Subgroups", False))
        ' With subgroups, Frank Fischer and Gina Garcia are added to the group's three members.
        Assert.Equal({"Carla Cortez", "Dan Dubois", "Eve Evans", "Frank Fischer", "Gina Garcia"}, Listed(ContactFilterType.ConvertGroupsOnly, "Conversion_Group_ID", strCustomers, "Conversion_Group_Subgroups", True))
        ' An empty group ID lists no one and asks for the group name, which the next line checks.
        Assert.Empty(Listed(ContactFilterType.ConvertGroupsOnly, "Conversion_Group_ID", ""))
        Assert.Contains("Please set the group name for the user: Anna Admin", Listed_Messages)

        Dim strFile As String = IO.Path.Combine(Folder, "contacts.txt")
        ' The blank line in the file lists no one; two IDs give two contacts.
        IO.File.WriteAllLines(strFile, {"00000000-0000-0000-0000-000000001004", "", "00000000-0000-0000-0000-000000001009"})
        Assert.Equal({"Eve Evans", "Jack Jones"}, Listed(ContactFilterType.ConvertFromFile, "Convert_Filename_File", strFile))

        ' Each lookup names an ACT! field, a comparer, a value and a field type; these three lines
        ' cover equal, greater and non-empty.
        Assert.Equal({"Carla Cortez", "Hank Hill"}, Listed(ContactFilterType.ConvertFromLookup, "Convert_Lookup_ACT_Field_ID", "TBL_CONTACT.BUSINESS_STATE", "Convert_Lookup_Comparer", LookupComparer.Equal_To, "Convert_Lookup_Field_Value", "tx", "Convert_Lookup_ACT_Field_Type", "s"))
        Assert.Equal({"Dan Dubois", "Eve Evans", "Frank Fischer", "Gina Garcia", "Hank Hill", "Jack Jones", "Kim Kowalski"}, Listed(ContactFilterType.ConvertFromLookup, "Convert_Lookup_ACT_Field_ID", "TBL_CONTACT.BUSINESS_POSTALCODE", "Convert_Lookup_Comparer", LookupComparer.Greate_Than, "Convert_Lookup_Field_Value", "60002", "Convert_Lookup_ACT_Field_Type", "n"))
        Assert.Equal({"Dan Dubois"}, Listed(ContactFilterType.ConvertFromLookup, "Convert_Lookup_ACT_Field_ID", "TBL_CONTACT.BUSINESS_LINE2", "Convert_Lookup_Comparer", LookupComparer.Non_Empty_Value, "Convert_Lookup_Field_Value", "", "Convert_Lookup_ACT_Field_Type", "s"))
        ' DonotConvert lists no one.
        Assert.Empty(Listed(ContactFilterType.DonotConvert))

        ' The group picker that Select Group opens: Select with no node chosen keeps it open, with
        ' a node it hands the group to the main form.
        Dim picker As New frmSelectGroup
        picker.Show()
        ' With no node chosen, Select leaves the picker open.
        picker.TreeViewGroup.SelectedNode = Nothing
        picker.SelectGroup.PerformClick()
        Assert.True(picker.Visible)
        picker.TreeViewGroup.SelectedNode = picker.TreeViewGroup.Nodes.Find("00000000-0000-0000-0000-000000002002", True).Single()
        picker.SelectGroup.PerformClick()
        ' Choosing a node writes the group's name and ID to the main form.
        Assert.Equal("Key Customers", Main.txtGroupSelected.Text)
        Assert.Equal("00000000-0000-0000-0000-000000002002", Main.txtGroupID.Text)
    End Sub

End Class
