Imports QuabeRel

' 002_QuabeRel: Synchronize! from ACT! to Outlook on the sample database, read back from the
' Outlook stand-in's folders and the index table.
Public Class SynchronizationTests

    ''' <summary>
    ''' Carla's contact ID in the text form that c.ID.ToString gives; Outlook_Contact,
    ''' Change_ACT_Contact and the ACT! lookup further down all find her by it.
    ''' </summary>
    Private Const Carla As String = "00000000-0000-0000-0000-000000001002"

    ''' <summary>
    ''' Every test gets a new instance of this class, so each one runs Start and
    ''' Fresh_Synchronization first and begins from the state they leave.
    ''' </summary>
    Public Sub New()
        Start()
        Fresh_Synchronization()
    End Sub

    ''' <summary>
    ''' Statistics of the first user database setting. They count only the latest run: after a
    ''' second Synchronize the added count reads 0, not 11.
    ''' </summary>
    Private Function Counted() As Conversion_Statistic
        Return User_Database_Settings(0).Statistics
    End Function

    <Fact>
    Public Sub A_first_synchronization_puts_the_contacts_into_Outlook_through_the_field_map()
        Synchronize()

        ' Eleven items in the folder match the eleven contacts counted as added, so each ACT!
        ' contact becomes exactly one item.
        Assert.Equal(11, Outlook_Items(10).Count)
        Dim contact As Object = Outlook_Contact(Carla)
        Assert.Equal("Carla", contact.FirstName)
        Assert.Equal("Cortez", contact.LastName)
        Assert.Equal("Cortez Consulting", contact.CompanyName)
        Assert.Equal("102 Main Street", contact.BusinessAddressStreet)
        Assert.Equal("Austin", contact.BusinessAddressCity)
        Assert.Equal("Consultant", contact.JobTitle)
        ' FileAs comes out as "Last, First (Company)", the same form that choice 8 of
        ' Construct_FileAs gives below.
        Assert.Equal("Cortez, Carla (Cortez Consulting)", contact.FileAs)
        Assert.Contains("Prefers e-mail over phone.", contact.Body)
        Assert.Contains("Call completed - Discussed the kickoff agenda.", contact.Body)
        Assert.DoesNotContain("Changed the address.", contact.Body)
        ' An evaluation copy synchronizes no phone numbers or e-mail addresses.
        Assert.Equal("", contact.BusinessTelephoneNumber)
        Assert.Equal("", contact.Email1Address)
        Assert.Equal(11, Counted().iOutlookContactsAdded)
    End Sub

    <Fact>
    Public Sub A_second_run_changes_nothing_and_a_changed_ACT_contact_updates_its_item()
        Synchronize()
        Synchronize()
        ' On an unchanged database the second run checks all 11 contacts but adds and updates
        ' none.
        Assert.Equal(0, Counted().iOutlookContactsAdded)
        Assert.Equal(0, Counted().iOutlookContactsUpdated)
        Assert.Equal(11, Counted().iACTContactsNumberChecked)

        ' A change dated before the updater's date is passed over while the updater is on.
        Change_ACT_Contact(Carla, "TBL_CONTACT.JOBTITLE", "Partner", #12/10/2026#)
        Synchronize()
        Assert.Equal(0, Counted().iOutlookContactsUpdated)

        ' This change is dated a minute after now, so it passes the updater's date and exactly one
        ' item is updated.
        Change_ACT_Contact(Carla, "TBL_CONTACT.JOBTITLE", "Senior Partner", Now.AddMinutes(1))
        Synchronize()
        Assert.Equal(1, Counted().iOutlookContactsUpdated)
        Assert.Equal("Senior Partner", Outlook_Contact(Carla).JobTitle)
        ' The count stays at 11, so the change updated Carla's existing item and did not add a
        ' second one.
        Assert.Equal(11, Outlook_Items(10).Count)
    End Sub

    <Fact>
    Public Sub Settings_changed_on_the_main_form_take_effect_at_the_next_synchronization()
        ' The user's settings on the form, as Browse shows them after the login.
        Main.Display_User_Information(Anna, "Anna Admin")
        ' Index 1 of the categories combo shows up as "Customers" in Categories, and index 1 of
        ' the dominant database combo is stored as 1 in Users.SyncDominantDatabase.
        Main.ComboWhatToPutInCategories.SelectedIndex = 1
        Main.ComboDominantDatabase.SelectedIndex = 1
        Try
            ' The Synchronize button saves the changed settings before it opens its screen.
            Dialogs_Shown(Sub() Main.Button6.PerformClick(),
                          Sub(f As Form)
                              ' Each form that is shown reaches this callback; only the
                              ' pre-convert screen has Button1 clicked, and every form is closed.
                              If TypeOf f Is frmPreConvertScreen Then CType(f, frmPreConvertScreen).Button1.PerformClick()
                              f.Close()
                          End Sub)
            Assert.Equal("Customers", Outlook_Contact(Carla).Categories)
            Assert.Equal("Cortez, Carla (Cortez Consulting)", Outlook_Contact(Carla).FileAs)
            Assert.Equal(1, Stored("Users", "SyncDominantDatabase"))
        Finally
            ' The combo, the in-memory setting and the stored setting are all put back, because
            ' the other tests expect no groups in Categories.
            Main.ComboWhatToPutInCategories.SelectedIndex = 0
            Current_Database_Settings.iConvertGroupsToCategories = 0
            Set_User_Setting("Groups_Into_Outlook_Categories", 0, "Database_Setting")
        End Try
    End Sub

    <Fact>
    Public Sub An_evaluation_takes_each_converted_contact_off_its_counter_and_converts_none_at_zero()
        Synchronize()
        ' With 11 contacts added by the run, 89 remain on the counter.
        Assert.Equal(89, Our_License_Manager.Counter_Remain)

        ' Changed after the last run and before the next one, as in ACT!.
        Set_User_Setting("Conversion_Date", Now.AddMinutes(-10))
        Change_ACT_Contact(Carla, "TBL_CONTACT.JOBTITLE", "Partner", Now.AddMinutes(-5))
        Change_ACT_Contact("00000000-0000-0000-0000-000000001004", "TBL_CONTACT.JOBTITLE", "Partner", Now.AddMinutes(-5))
        ' Running the counter down to 1 leaves room for only one of the two changed contacts: one
        ' update, the counter at 0, and the quota warning in the status list.
        Do While Our_License_Manager.Counter_Remain > 1
            Our_License_Manager.Decrease_Counter()
        Loop
        Synchronize()
        Assert.Equal(1, Counted().iOutlookContactsUpdated)
        Assert.Equal(0, Our_License_Manager.Counter_Remain)
        Assert.Contains("No eval convert quota left!", frmStatusFormDisplay.listErrorWarnings.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))

        ' The refused change is sent once the counter allows it.
        Fresh_Evaluation()
        ' Only one item is updated here, yet both contacts end up as Partner. The contact sent on
        ' the last run stays as it is, and the refused one is sent now.
        Synchronize()
        Assert.Equal(1, Counted().iOutlookContactsUpdated)
        Assert.Equal("Partner", Outlook_Contact(Carla).JobTitle)
        Assert.Equal("Partner", Outlook_Contact("00000000-0000-0000-0000-000000001004").JobTitle)
    End Sub

    <Fact>
    Public Sub Phone_numbers_FileAs_and_the_evaluation_limit_follow_their_settings()
        Synchronize()
        ' The Finally puts this object back into Current_Database_Settings, so the phone settings
        ' changed below are undone even if an assertion fails.
        Dim saved As Database_Settings = Current_Database_Settings
        Try
            ' By default the " x204" extension is dropped. With merging on and " ext. " as the
            ' separator, it is kept as "(512) 555-0102 ext. 204".
            Assert.Equal("(512) 555-0102", Format_Phone_Number("5125550102 x204", "United States"))
            Current_Database_Settings.bolMergePhoneNumbers = True
            Current_Database_Settings.strExtensionPhone = " ext. "
            Assert.Equal("(512) 555-0102 ext. 204", Format_Phone_Number("5125550102 x204", "United States"))
            Current_Database_Settings.bolAreaCodeDefaultEnabled = True
            Current_Database_Settings.strAreaCodeToUse = "617"
            ' A seven-digit number gets the default area code, so 555-0199 becomes (617) 555-0199.
            Assert.Equal("(617) 555-0199", Format_Phone_Number("555-0199", "United States"))
            Current_Database_Settings.bolAddCountryCode = True
            Current_Database_Settings.strCountryCode = "1"
            Assert.Equal("+1 (512) 555-0102", Format_Phone_Number("512 555 0102", "United States"))
            Current_Database_Settings.bolAddCountryCode = False
            Current_Database_Settings.bolRemoveAreaCodeLeadingZeroes = True
            Current_Database_Settings.strRemoveAreaCodeLeadingZeroesException = {"Italy"}
            ' The leading zero of 030 is removed for Germany, giving 305550105. Italy is in the
            ' exception list, so it keeps (030).
            Assert.Equal("305550105", Format_Phone_Number("030 5550105", "Germany"))
            Assert.Equal("(030) 555-0105", Format_Phone_Number("030 5550105", "Italy"))
        Finally
            Current_Database_Settings = saved
        End Try

        ' Single throws unless exactly one ACT! contact has Carla's ID.
        Dim contact As Act.Framework.Contacts.Contact = ACTFM.Contacts.GetContacts(Nothing).Single(Function(c) c.ID.ToString = Carla)
        Dim FileAs As Func(Of Integer, String) = Function(iChoice)
                                                      ' The lambda sets the choice on the first user
                                                      ' setting before each build. Choices 1, 3, 6 and 8
                                                      ' give the four forms asserted below.
                                                      User_Database_Settings(0).iUserFileAsCustomSetting = iChoice
                                                      Return Construct_FileAs(contact, 0)
                                                  End Function
        Assert.Equal("Cortez Consulting", FileAs(1))
        Assert.Equal("Carla Cortez", FileAs(3))
        Assert.Equal("Cortez, Carla - Cortez Consulting", FileAs(6))
        Assert.Equal("Cortez, Carla (Cortez Consulting)", FileAs(8))
        User_Database_Settings(0).strUserFileasBuildString = "<[FIRSTNAME] ><[Middle Name] ><[Last Name]>"
        Construct_FileAs_Structure(0)
        ' The empty middle name contributes nothing, so "Carla " is followed directly by "Cortez".
        Assert.Equal("Carla Cortez", FileAs(0))
        ' A "]" with no ">" after it is a syntax error, found at once and not after the walk to
        ' the ">" has run out of numbers.
        User_Database_Settings(0).strUserFileasBuildString = "<[FIRSTNAME] [Last Name]"
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Assert.False(Construct_FileAs_Structure(0))
        ' The 0 to 2 second range is what separates a prompt refusal from a walk that runs on
        ' before failing.
        Assert.InRange(watch.Elapsed.TotalSeconds, 0, 2)

        ' A licensed copy writes the phone numbers and e-mail addresses that an evaluation leaves out.
        Dim item As Object = CreateObject("Outlook.Application").GetNamespace("MAPI").GetDefaultFolder(10).Items.Add()
        ' The flag is cleared only around this one write, and the Finally sets it back to True
        ' because the other tests rely on evaluation behaviour.
        bolTemporary_License = False
        Try
            Write_ACT_Contact_To_Outlook(contact, item, 0)
        Finally
            bolTemporary_License = True
        End Try
        ' Licensed, the business phone is written in the default format and the e-mail address is
        ' filled in; both stay empty in the evaluation run of the first test.
        Assert.Equal("(512) 555-0102", item.BusinessTelephoneNumber)
        Assert.Equal("carla@cortez.example", item.Email1Address)
    End Sub

End Class
