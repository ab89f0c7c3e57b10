Imports QuabeRel

' 002_QuabeRel: Tools, Outlook Clean after a synchronization.
Public Class OutlookCleanTests

    ''' <summary>
    ''' Each test starts after one synchronization of a fresh evaluation and sample database, so
    ''' Outlook holds 11 contacts and the index tables have rows.
    ''' </summary>
    Public Sub New()
        Start()
        Fresh_Synchronization()
        Synchronize()
    End Sub

    ' Outlook Clean with these choices, confirmed with Clean.
    Private Sub Clean(ByVal bolFolders As Boolean, ByVal bolTagsOnly As Boolean)
        Dim form As New frmOutlookClean
        ' The confirmation form is answered in the handler; Button1 is the button that confirms
        ' the clean.
        Dialogs_Shown(Sub()
                          form.Show()
                          form.chkCleanContacts.Checked = bolFolders
                          form.chkCleanTasks.Checked = bolFolders
                          ' The tags-only choice is separate from the folder choices: Clean(False,
                          ' True) clears tags and indexes but keeps the items.
                          form.chkCleanSyncIndexesAndTags.Checked = bolTagsOnly
                          form.CleanAllItems.PerformClick()
                      End Sub,
                      Sub(f As Form)
                          Dim confirmation As frmOutlookCleanConfirmation = f
                          confirmation.Button1.PerformClick()
                          confirmation.Close()
                      End Sub)
    End Sub

    ''' <summary>
    ''' Adds up the rows of all three index tables, so 0 means every index is gone.
    ''' </summary>
    Private Function Index_Rows() As Integer
        Dim iRows As Integer = 0
        For Each strTable As String In {"SyncContacts_User1", "User1_Activities", "User1_Tasks"}
            Dim rst As New ADODB.Recordset
            Open_Records(strTable, ADODB.CursorLocationEnum.adUseServer, "test", rst)
            iRows += rst.RecordCount
            Close_Records(rst)
        Next
        Return iRows
    End Function

    <Fact>
    Public Sub Cleaning_empties_the_folders_and_indexes_or_clears_only_the_tags()
        Assert.Equal(11, Outlook_Items(10).Count)
        Assert.True(Index_Rows() > 0)

        Clean(False, True)
        Assert.Equal(11, Outlook_Items(10).Count)
        ' BillingInformation holds an item's ACT! ID, as Outlook_Contact uses it, so an empty
        ' value on every contact, calendar item and task means no tag is left.
        Assert.All(Outlook_Items(10).Concat(Outlook_Items(9)).Concat(Outlook_Items(13)), Sub(i) Assert.Equal("", i.BillingInformation))
        Assert.Equal(0, Index_Rows())
        ' Cleaning resets the conversion date to d_ACT_BeginDate, and the last synchronization
        ' below then adds all 11 contacts again.
        Assert.Equal(d_ACT_BeginDate, Stored("Users", "Conversion_Date"))

        Clean(True, False)
        Assert.Empty(Outlook_Items(10))
        Assert.Empty(Outlook_Items(9))
        Assert.Empty(Outlook_Items(13))
        Assert.Equal(0, Index_Rows())
        Assert.Equal(d_ACT_BeginDate, Stored("Users", "Conversion_Date"))
        Assert.Equal(d_ACT_BeginDate, Stored("Users", "ActivitiesUpdaterDate"))

        ' A database can be opened after it, and the next synchronization adds everything again.
        Log_In_To_Sample()
        Synchronize()
        Assert.Equal(11, Outlook_Items(10).Count)
    End Sub

End Class
