Imports QuabeRel

' 002_QuabeRel: the Field Mapping tab.
Public Class FieldMapTests

    Public Sub New()
        ' Each test logs in to the sample database afresh.
        Start()
        Log_In_To_Sample()
        ' The user opens the Field Mapping tab, where these buttons are.
        Dim page As Control = Main.AddOutlookField.Parent
        ' Walks up from the button to the TabPage that holds it; a button outside any TabPage
        ' would walk to Nothing and throw.
        Do Until TypeOf page Is TabPage
            page = page.Parent
        Loop
        CType(page.Parent, TabControl).SelectedTab = page
    End Sub

    Private Function ACT_Item(ByVal strField As String) As ListViewItem
        ' ACT! items are found by their Tag, which is the field name between "-:::-" markers;
        ' Single needs exactly one match.
        Return Main.ListFieldsToConvert.Items.Cast(Of ListViewItem).Single(Function(i) CStr(i.Tag) = "-:::-" & strField & "-:::-")
    End Function

    Private Function Outlook_Field(ByVal strName As String) As ListViewItem
        ' FirstOrDefault gives Nothing for a field that isn't listed, which the removal checks
        ' rely on.
        Return Main.ListNewOutlookFields.Items.Cast(Of ListViewItem).FirstOrDefault(Function(i) i.Text = strName)
    End Function

    ' The Outlook field that Field_Match stores for an ACT! field, "" for none.
    Private Function Stored_Match(ByVal strField As String) As String
        Dim rst As New ADODB.Recordset
        Open_Records("Field_Match", ADODB.CursorLocationEnum.adUseServer, "test", rst)
        ' Seek on the ACT_Field_Number index needs the server-side cursor opened above; EOF after
        ' the seek means no match is stored.
        rst.Index = "ACT_Field_Number"
        rst.Seek(strField, ADODB.SeekEnum.adSeekFirstEQ)
        Stored_Match = If(rst.EOF, "", rst.Fields("Outlook_Field_Name").Value)
        Close_Records(rst)
    End Function

    Private Function Map(ByVal strField As String, ByVal strOutlookField As String) As List(Of String)
        ' AddOutlookField works on these two current items, so both are set before the click, and
        ' the messages it shows are returned.
        Main.Current_Field_To_Convert = ACT_Item(strField)
        Main.Current_Outlook_Item = Outlook_Field(strOutlookField)
        Return Dialogs_Shown(Sub() Main.AddOutlookField.PerformClick())
    End Function

    <Fact>
    Public Sub A_match_is_saved_read_back_unmapped_and_reset_to_the_defaults()
        Assert.Empty(Map("TBL_CONTACT.SPOUSENAME", "NickName"))
        Assert.Equal("NickName", Stored_Match("TBL_CONTACT.SPOUSENAME"))
        ' A mapping between fields of different types draws a warning but is still stored.
        Assert.Equal({"Warning. The field types are different. You may have conversion innequalities."}, Map("TBL_CONTACT.BIRTHDAY", "Hobby"))
        Assert.Equal("Hobby", Stored_Match("TBL_CONTACT.BIRTHDAY"))

        ' Rebuilding the list from the tables shows the stored match in the third column,
        ' SubItems(2).
        Dialogs_Shown(Sub() Initialize_Database_Fields())
        Assert.Equal("NickName", ACT_Item("TBL_CONTACT.SPOUSENAME").SubItems(2).Text)

        Main.Current_Field_To_Convert = ACT_Item("TBL_CONTACT.SPOUSENAME")
        ' The Unset button clears both the table row and the list entry.
        Main.UnsetACTFieldMatch.PerformClick()
        Assert.Equal("", Stored_Match("TBL_CONTACT.SPOUSENAME"))
        Assert.Equal("", ACT_Item("TBL_CONTACT.SPOUSENAME").SubItems(2).Text)
        Main.Current_Field_To_Convert = ACT_Item("TBL_CONTACT.BIRTHDAY")
        ' The popup handler is called directly, and only the list entry is checked afterwards.
        Main.popupClearOutlookEntry_Click(Nothing, EventArgs.Empty)
        Assert.Equal("", ACT_Item("TBL_CONTACT.BIRTHDAY").SubItems(2).Text)

        ' Resetting brings back the default matches: Spouse for the spouse field and no match for
        ' the birth date.
        Dialogs_Shown(Sub() Main.ResetFieldList.PerformClick())
        Assert.Equal("Spouse", Stored_Match("TBL_CONTACT.SPOUSENAME"))
        Assert.Equal("", Stored_Match("TBL_CONTACT.BIRTHDAY"))
        Assert.Equal("Spouse", ACT_Item("TBL_CONTACT.SPOUSENAME").SubItems(2).Text)
    End Sub

    <Fact>
    Public Sub User_properties_are_added_with_their_type_removed_and_retrieved_from_Outlook_contacts()
        Dim form As New frmAddOutlookUserProperty
        ' The form is shown inside the action so that Dialogs_Shown catches the message the Create
        ' button shows.
        Dim shown As List(Of String) = Dialogs_Shown(Sub()
                                                         form.Show()
                                                         form.txtOutlookUserField.Text = "Region Code"
                                                         form.ComboUserFieldType.Text = "Number"
                                                         form.CreateUserfield.PerformClick()
                                                     End Sub)
        form.Close()
        Assert.Equal({"Field Region Code added to Outlook User fields."}, shown)
        Dim rst As New ADODB.Recordset
        Open_Records("Outlook_Fields", ADODB.CursorLocationEnum.adUseServer, "test", rst)
        rst.Find("Outlook_Field = " & Search_String_Quote_Fixer("Region Code"))
        ' A Number property is stored as olNumber and listed with the type letter "n".
        Assert.Equal(Olly_Fields.olNumber, rst.Fields("Outlook_Field_Type").Value)
        Close_Records(rst)
        Assert.Equal("n", Outlook_Field("Region Code").SubItems(1).Text)

        Main.ListNewOutlookFields.SelectedItems.Clear()
        Outlook_Field("Region Code").Selected = True
        ' MenuItem21 removes the selected user property; the table is checked only after the
        ' list's following Click.
        Dialogs_Shown(Sub() Main.MenuItem21.PerformClick())
        Assert.Null(Outlook_Field("Region Code"))
        ' Under Mono the list's Click follows its context menu, with nothing selected any more.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Main.ListNewOutlookFields, {EventArgs.Empty})
        rst = New ADODB.Recordset
        Open_Records("Outlook_Fields", ADODB.CursorLocationEnum.adUseServer, "test", rst)
        ' With the one property removed, Outlook_Fields holds no rows.
        Assert.Equal(0, rst.RecordCount)
        Close_Records(rst)

        ' An Outlook contact's own user property is retrieved into the list and the table.
        Dim contact As Object = CreateObject("Outlook.Application").GetNamespace("MAPI").GetDefaultFolder(10).Items.Add()
        contact.LastName = "Holder"
        ' The property exists only on this one contact, so the retrieval reports exactly one
        ' addition.
        contact.UserProperties.Add("Favorite Color", Olly_Fields.olText).Value = "Green"
        contact.Save()
        shown = Dialogs_Shown(Sub() Main.MenuItem22.PerformClick(),
                              Sub(f As Form)
                                  CType(f, frmRetrieveUserFields).btnRetrieve.PerformClick()
                                  f.Close()
                              End Sub)
        Assert.Equal({"frmRetrieveUserFields", "1 user properties added to the Outlook fields."}, shown)
        ' A text property is listed with the type letter "s".
        Assert.Equal("s", Outlook_Field("Favorite Color").SubItems(1).Text)
        rst = New ADODB.Recordset
        Open_Records("Outlook_Fields", ADODB.CursorLocationEnum.adUseServer, "test", rst)
        Assert.Equal("Favorite Color", rst.Fields("Outlook_Field").Value)
        Close_Records(rst)
    End Sub

    <Fact>
    Public Sub The_field_map_is_shown_and_saved_as_CSV()
        Map("TBL_CONTACT.SPOUSENAME", "NickName")
        ' A user property that is removed after a field was mapped to it.
        Add_Outlook_Field("Region Code", Olly_Fields.olNumber, True)
        ' Region Code is removed after Birth Date was mapped to it, so the saved map still names a
        ' field that is no longer in the list.
        Map("TBL_CONTACT.BIRTHDAY", "Region Code")
        Main.ListNewOutlookFields.SelectedItems.Clear()
        Outlook_Field("Region Code").Selected = True
        Dialogs_Shown(Sub() Main.MenuItem21.PerformClick())
        ' The name is typed without its extension.
        Dim strFile As String = IO.Path.Combine(Folder, "map")

        Dialogs_Shown(Sub() Main.ShowFieldMap.PerformClick(),
            Sub(f As Form)
                ' Two modal forms appear: the field map, whose Save As CSV button opens the save
                ' dialog, and then that dialog.
                If TypeOf f Is frmFieldMap Then
                    CType(f, frmFieldMap).SaveAsCSV.PerformClick()
                    f.Close()
                Else
                    ' The first combo box with the DropDown style takes the typed file name before
                    ' Save is clicked.
                    All_Controls(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = strFile
                    CType(Find_Control(f, "Save"), Button).PerformClick()
                End If
            End Sub)

        Dim lines() As String = IO.File.ReadAllLines(strFile & ".csv")
        Assert.Equal("ACT! Field Name,Outlook Field Name,Outlook User Defined?", lines(0))
        Assert.Contains("Spouse,NickName,No", lines)
        Assert.Contains("Last Name,LastName,No", lines)
        ' A field with no match has an empty Outlook name and "-" in the user-defined column.
        Assert.Contains("Number of Employees,,-", lines)
        Assert.Contains("Birth Date,Region Code,No", lines)
    End Sub

    Private Function All_Controls(ByVal parent As Control) As IEnumerable(Of Control)
        ' Depth first: each control comes before its own children.
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(All_Controls(c)))
    End Function

End Class
