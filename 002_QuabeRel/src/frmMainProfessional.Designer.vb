Partial Class frmMainProfessional
    Inherits System.Windows.Forms.Form

    Friend WithEvents chkActivitiesOutlookRemoveWhenDelInACT As System.Windows.Forms.CheckBox
    Friend WithEvents chkActivitiesRemoveInACTWhenDelInOutlook As System.Windows.Forms.CheckBox

    Friend WithEvents chkActivitiesOutlookAddToACT As System.Windows.Forms.CheckBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents ComboWhatToPutInCategories As System.Windows.Forms.ComboBox
    Public WithEvents txtDefaultAreaCode As System.Windows.Forms.TextBox
    Public WithEvents chkDefaultAreaCode As System.Windows.Forms.CheckBox
    Friend WithEvents chkSyncContacts As System.Windows.Forms.CheckBox
    Friend WithEvents chkSyncronizeCalendar As System.Windows.Forms.CheckBox
    Friend WithEvents MenuItem66 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem67 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem68 As System.Windows.Forms.MenuItem
    Friend WithEvents ShowFieldMap As System.Windows.Forms.Button
    Friend WithEvents chkRemoveLeadingZeroes As System.Windows.Forms.CheckBox
    Friend WithEvents txtRemoveAreaCodeException As System.Windows.Forms.TextBox
    Friend WithEvents ChkUpdateACTContactsFromOutlook As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpdateACTActivitiesFromOutlook As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtSalesOpportunitiesHeader As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents chkSyncTasksUpdateFromOutlook As System.Windows.Forms.CheckBox
    Friend WithEvents chkSynchronizeTasks As System.Windows.Forms.CheckBox
    Friend WithEvents chkSyncTasksRemoveOutlookWhenRemInACT As System.Windows.Forms.CheckBox
    Friend WithEvents chkSyncTasksRemoveFromACTWhenRemInOutlook As System.Windows.Forms.CheckBox
    Friend WithEvents chkSyncTasksAddNewOutlooktoACT As System.Windows.Forms.CheckBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents frameOnlyPrivateContacts As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Public WithEvents chkActivitiesFilterEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents DActivitiesFilterDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dNotesHistoryDateFilter As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkNotesHistoryDateFilter As System.Windows.Forms.CheckBox
    Friend WithEvents frameActivitesNote As System.Windows.Forms.GroupBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents txtLastConversionlabel As System.Windows.Forms.Label
    Friend WithEvents dContactUpdaterDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkContactIntelligentUpdater As System.Windows.Forms.CheckBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem51 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem54 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem69 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem70 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem71 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem72 As System.Windows.Forms.MenuItem
End Class
