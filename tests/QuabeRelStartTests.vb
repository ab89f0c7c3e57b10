Imports QuabeRel

' 002_QuabeRel: first start, ACT! login and per-user settings, through the main form as the
' program runs it.
Public Class QuabeRelStartTests

    ''' <summary>
    ''' Start runs only once per test run, so every test here shares one main form and its state.
    ''' </summary>
    Public Sub New()
        Start()
    End Sub

    <Fact>
    Public Sub First_start_creates_the_evaluation_and_asks_for_the_index_database()
        ' Start_Dialogs was filled during Start, so these assertions check the first start's
        ' dialogs, not anything this test did.
        Assert.Contains("Failed to find the Index and Settings database. Contact support." & vbCrLf & "Do you want to select the index database?", Start_Dialogs)
        Assert.Contains("frmWelcomeScreen", Start_Dialogs)
        Assert.Equal(melvaRex.Melritra54123.licStatus.licEval, Start_Licence)
        Assert.Equal(15, Start_Days_Left)
        ' Registry value 1 holds the index database's folder with a trailing backslash.
        Assert.Equal(Folder & "\", Get_Application_Registry_Data(1))
        Assert.Equal(Index_Database, MainSyncDBPath)
    End Sub

    <Fact>
    Public Sub Login_to_the_sample_database_builds_the_user_and_the_field_map()
        ' The stored admin details are emptied first, so the program must ask for them through
        ' frmValidateUser.
        Dim shown As List(Of String) = Log_In_To_Sample()

        Assert.Contains("frmValidateUser", shown)
        Assert.Equal(Anna, Main.txtCurrentUserID.Text)
        Assert.Equal("Anna Admin", Main.txtAdminUsername.Text)
        ' The username is stored encrypted; the manager's VBarDecrypt gives the plain name back.
        Assert.Equal("Anna Admin", Our_License_Manager.VBarDecrypt(Stored("Database_Setting", "Username")))
        Assert.Equal(Anna, Stored("Users", "ACT_Item_ID"))
        Assert.Equal("Anna Admin", Stored("Users", "UserName"))
        Dim rstMatches As New ADODB.Recordset
        Open_Records("Field_Match", ADODB.CursorLocationEnum.adUseServer, "test", rstMatches)
        Assert.Equal(35, rstMatches.RecordCount)
        Close_Records(rstMatches)
        ' The sample's 42 fields less the five that are never listed.
        Assert.Equal(37, Main.ListFieldsToConvert.Items.Count)
    End Sub

    <Fact>
    Public Sub A_wrong_password_asks_again_and_a_second_wrong_one_fails()
        Dim strDatabase As String = Sample_Database()
        Dim result As Login_Record

        ' The wrong password brings up the retry form; Cancel there ends the login and shows the
        ' failure message.
        Dim shown As List(Of String) = Dialogs_Shown(Sub() result = ACT_Login_With_Username_And_Password("Anna Admin", "wrong", strDatabase),
            Sub(f As Form) CType(f, frmValidateUser).btnCancel.PerformClick())

        Assert.False(result.bolLoginSuccess)
        Assert.Equal({"frmValidateUser", "Failed to login to ACT! Database!"}, shown)
    End Sub

    <Fact>
    Public Sub A_changed_user_setting_is_saved_and_shown_again()
        Log_In_To_Sample()
        ' Flipping the current value makes the check meaningful whatever state the box started in.
        Dim bolUpdater As Boolean = Not Main.chkContactIntelligentUpdater.Checked

        Dialogs_Shown(Sub()
                          Main.chkContactIntelligentUpdater.Checked = bolUpdater
                          ' Display_Selected_User(True) stores the change and then shows the
                          ' stored row again.
                          Main.Display_Selected_User(True)
                      End Sub)

        Assert.Equal(bolUpdater, Stored("Users", "Contact_Updater_Enabled"))
        Assert.Equal(bolUpdater, Main.chkContactIntelligentUpdater.Checked)

        ' A user with no row yet gets one, and the screen shows its stored values, not those of
        ' the user shown before.
        Const Bert As String = "00000000-0000-0000-0000-000000009999"
        Main.chkSyncContacts.Checked = True
        Main.txtCurrentUserID.Text = Bert
        ' Bert has no row, so one is made; the box reading False shows the screen took the new
        ' row's value, not the True set just before.
        Main.Display_Selected_User(True)
        Assert.False(Main.chkSyncContacts.Checked)
        ' Bert's row is removed and Anna shown again, so later tests see the same user.
        Act_On_Records("Delete * from Users where ACT_Item_ID = '" & Bert & "'", "test")
        Main.txtCurrentUserID.Text = Anna
        Main.Display_Selected_User(True)
    End Sub

    <Fact>
    Public Sub Update_Conversion_Date_For_User_writes_the_dates_its_bits_name()
        Log_In_To_Sample()
        Dim dContacts As Date = #12/1/2026 8:00:00 AM#
        Dim dActivities As Date = #12/2/2026 9:00:00 AM#

        ' The third argument chooses which date column is written, so the two calls fill two
        ' columns.
        Update_Conversion_Date_For_User(Anna, dContacts, Updater_DB_Contacts.Update_Contacts_Date)
        Update_Conversion_Date_For_User(Anna, dActivities, Updater_DB_Contacts.Update_Activities_Date)

        Assert.Equal(dContacts, Stored("Users", "Conversion_Date"))
        Assert.Equal(dActivities, Stored("Users", "ActivitiesUpdaterDate"))
        ' The contact date also reaches the main form's date picker.
        Assert.Equal(dContacts, Main.dContactUpdaterDate.Value)
    End Sub

    <Fact>
    Public Sub A_quote_in_a_searched_value_is_kept()
        Dim rstFields As New ADODB.Recordset
        Open_Records("Outlook_Fields", ADODB.CursorLocationEnum.adUseServer, "test", rstFields)
        rstFields.AddNew()
        rstFields.Fields("Outlook_Field").Value = "Owner's Note"
        rstFields.Fields("Outlook_Field_Type").Value = 1
        rstFields.Update()
        rstFields.MoveFirst()

        ' Search_String_Quote_Fixer prepares the value so that Find still matches it with its
        ' apostrophe, instead of the quote ending the criteria string.
        rstFields.Find("Outlook_Field = " & Search_String_Quote_Fixer("Owner's Note"))

        Assert.False(rstFields.EOF)
        Assert.Equal("Owner's Note", rstFields.Fields("Outlook_Field").Value)
        ' The added row is deleted, so Outlook_Fields is left as it was.
        rstFields.Delete()
        Close_Records(rstFields)
    End Sub

End Class
