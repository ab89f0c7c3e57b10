Imports QuabeRel

' 002_QuabeRel: Outlook changes reaching ACT!, and deletions on either side with their preview.
Public Class OutlookToACTTests

    ''' <summary>
    ''' IDs of a contact and a group in the sample database; the linked Outlook item is found
    ''' through the contact's ID.
    ''' </summary>
    Private Const Carla As String = "00000000-0000-0000-0000-000000001002"
    Private Const Customers As String = "00000000-0000-0000-0000-000000002001"

    Public Sub New()
        Start()
        Fresh_Synchronization()
        Synchronize()
    End Sub

    Private Function Outlook_Folder() As Object
        ' Folder 10 is the contacts folder, as Outlook_Items also reads it.
        Return CreateObject("Outlook.Application").GetNamespace("MAPI").GetDefaultFolder(10)
    End Function

    Private Sub Change_Outlook_Contact(ByVal strField As String, ByVal strValue As String)
        Dim contact As Object = Outlook_Contact(Carla)
        ' CallByName with Let sets the named property late-bound, so one helper changes any string
        ' field; Save stores the change for the next synchronization.
        CallByName(contact, strField, CallType.Let, strValue)
        contact.Save()
    End Sub

    <Fact>
    Public Sub Outlook_to_ACT_new_contacts_changes_by_option_and_the_dominant_database()
        ' A contact added in Outlook joins ACT! and, when a group is synchronized, the group.
        Set_User_Setting("Conversion_Type", ContactFilterType.ConvertGroupsOnly)
        ' Customers is the group whose membership is checked after the sync.
        Set_User_Setting("Conversion_Group_ID", Customers)
        Dim added As Object = Outlook_Folder().Items.Add()
        added.FirstName = "Nina"
        added.LastName = "Novak"
        added.CompanyName = "Novak Partners"
        added.Save()
        Synchronize()
        ' Single fails the test unless the synchronization made exactly one contact named Novak.
        Dim nina As XElement = ACT_Contacts().Values.Single(Function(c) ACT_Field(c, "TBL_CONTACT.LASTNAME") = "Novak")
        Assert.Equal("Nina Novak", ACT_Field(nina, "TBL_CONTACT.FULLNAME"))
        Assert.Equal("Novak Partners", ACT_Field(nina, "TBL_CONTACT.COMPANYNAME"))
        ' Membership is read straight from the saved sample file, not through the program.
        Assert.Contains(XDocument.Load(Pad).Root.Element("Groups").Elements("Group").Single(Function(g) g.@id = Customers).Elements("Member"), Function(m) m.@contact = nina.@id)
        ' The new Outlook item now carries the new ACT! ID in BillingInformation, which links the
        ' two.
        Assert.Equal(nina.@id, Outlook_Items(10).Single(Function(i) i.LastName = "Novak").BillingInformation)

        ' A changed Outlook name reaches ACT! only when updating ACT! from Outlook is chosen.
        Set_User_Setting("SynUpdateACTContactsFromOutlook", False)
        Change_Outlook_Contact("JobTitle", "Owner")
        Synchronize()
        ' Consultant is the sample's value, so with the option off, Owner never reached ACT!.
        Assert.Equal("Consultant", ACT_Field(ACT_Contacts()(Carla), "TBL_CONTACT.JOBTITLE"))
        Set_User_Setting("SynUpdateACTContactsFromOutlook", True)
        Change_Outlook_Contact("JobTitle", "Managing Owner")
        Synchronize()
        Assert.Equal("Managing Owner", ACT_Field(ACT_Contacts()(Carla), "TBL_CONTACT.JOBTITLE"))

        ' Both sides changed: the dominant database wins.
        Set_User_Setting("SyncDominantDatabase", 1)
        ' ACT!'s change is given a later modified time, so the Outlook value wins through the
        ' dominant setting and not by being newer.
        Change_ACT_Contact(Carla, "TBL_CONTACT.DEPARTMENT", "ACT Side", Now.AddMinutes(1))
        Change_Outlook_Contact("Department", "Outlook Side")
        Synchronize()
        Assert.Equal("Outlook Side", ACT_Field(ACT_Contacts()(Carla), "TBL_CONTACT.DEPARTMENT"))
        Set_User_Setting("SyncDominantDatabase", 0)
        ' With 0, ACT!'s value is written to Outlook even though Outlook was changed too.
        Change_ACT_Contact(Carla, "TBL_CONTACT.DEPARTMENT", "ACT Wins", Now.AddMinutes(2))
        Change_Outlook_Contact("Department", "Outlook Loses")
        Synchronize()
        Assert.Equal("ACT Wins", Outlook_Contact(Carla).Department)
    End Sub

    <Fact>
    Public Sub Deletions_are_offered_in_the_preview_and_carried_out_dropped_or_kept_for_next_time()
        Const Kim As String = "00000000-0000-0000-0000-00000000100a"
        Const Jack As String = "00000000-0000-0000-0000-000000001009"
        Dim rows As New List(Of String)
        ' Each preview row becomes "type|action|name", so rows compare as plain strings.
        Dim Read_Rows As Action(Of frmPreviewSyncItems) = Sub(f)
                                                              rows.Clear()
                                                              For Each row As ListViewItem In f.ListItemsToBeDeleted.Items
                                                                  rows.Add(row.Text & "|" & row.SubItems(1).Text & "|" & row.SubItems(2).Text)
                                                              Next
                                                          End Sub

        ' A contact deleted in ACT! and one deleted in Outlook; Cancel keeps both for next time.
        Dim doc As XDocument = XDocument.Load(Pad)
        ' Removing Kim from the sample file deletes it in ACT!, and deleting Jack's Outlook item
        ' deletes it in Outlook.
        doc.Root.Element("Contacts").Elements("Contact").Single(Function(c) c.@id = Kim).Remove()
        doc.Save(Pad)
        Outlook_Contact(Jack).Delete()
        Synchronize(Sub(f)
                        Read_Rows(f)
                        f.CancelDelete.PerformClick()
                    End Sub)
        ' The preview's order is not checked, so the rows are sorted before comparing.
        rows.Sort()
        Assert.Equal({"Contact|Delete in ACT!|Jack Jones", "Contact|Delete in Outlook|Kowalski, Kim (Kowalski Tools)"}, rows)
        ' After Cancel, Kim's Outlook item and Jack's ACT! contact are both still there.
        Assert.Equal(1, Outlook_Items(10).Where(Function(i) CStr(i.BillingInformation) = Kim).Count())
        Assert.True(ACT_Contacts().ContainsKey(Jack))

        ' Offered again; the ACT! row is dropped with the Delete key, the other is carried out.
        Synchronize(Sub(f)
                        Read_Rows(f)
                        For Each row As ListViewItem In f.ListItemsToBeDeleted.Items
                            ' Only the Delete in ACT! row is selected; the private KeyUp handler
                            ' is then called by reflection with the Delete key, as pressing it
                            ' would.
                            row.Selected = row.SubItems(1).Text = "Delete in ACT!"
                        Next
                        Dim keyUp As Reflection.MethodInfo = GetType(frmPreviewSyncItems).GetMethod("ListItemsToBeDeleted_KeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        keyUp.Invoke(f, {f.ListItemsToBeDeleted, New KeyEventArgs(Keys.Delete)})
                        f.DeleteItems.PerformClick()
                    End Sub)
        ' rows were read before the Delete key, so both rows were offered again.
        Assert.Equal(2, rows.Count)
        Assert.Equal(0, Outlook_Items(10).Where(Function(i) CStr(i.BillingInformation) = Kim).Count())
        ' Jack stays in ACT! because its row was dropped; Kim's Outlook item is deleted and
        ' counted once in the statistics.
        Assert.True(ACT_Contacts().ContainsKey(Jack))
        Assert.Equal(1, User_Database_Settings(0).Statistics.iOutlookContactsRemoved)
    End Sub

End Class
