Partial Friend Class frmMainProfessional

#Region "Windows Form Designer generated code "

    Friend WithEvents MenuItem73 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem74 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem75 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem76 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem77 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem78 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem79 As System.Windows.Forms.MenuItem
    Public WithEvents chkConvertClearedActivities As System.Windows.Forms.CheckBox
    Friend WithEvents frameConvertFromFile As System.Windows.Forms.GroupBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents txtContactsFilename As System.Windows.Forms.TextBox
    Friend WithEvents chkFileRemoveInOutlook As System.Windows.Forms.CheckBox
    Friend WithEvents chkGroupRemoveInOutlook As System.Windows.Forms.CheckBox
    Friend WithEvents ComboFileRenameOrDelete As System.Windows.Forms.ComboBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents chkFilenameRemoveActivities As System.Windows.Forms.CheckBox
    Friend WithEvents chkGroupRemoveOutlookActivities As System.Windows.Forms.CheckBox
    Friend WithEvents chkFilenameOnlyRemoveA2O As System.Windows.Forms.CheckBox
    Friend WithEvents chkGroupOnlyRemoveA2O As System.Windows.Forms.CheckBox
    Friend WithEvents frameConverLookup As System.Windows.Forms.GroupBox
    Friend WithEvents chkLookupRemoveOnlyA2O As System.Windows.Forms.CheckBox
    Friend WithEvents chkLookupRemoveActivities As System.Windows.Forms.CheckBox
    Friend WithEvents chkLookupMatchToOutlook As System.Windows.Forms.CheckBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents ComboLookupField As System.Windows.Forms.ComboBox
    Friend WithEvents txtLookupACTFieldID As System.Windows.Forms.TextBox
    Friend WithEvents txtLookupFieldType As System.Windows.Forms.TextBox
    Friend WithEvents txtLookupFieldvalue As System.Windows.Forms.TextBox
    Friend WithEvents ComboLookupSelection As System.Windows.Forms.ComboBox
    Friend WithEvents txtCurrentUserID As System.Windows.Forms.TextBox
    Friend WithEvents TabControl4 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage11 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage15 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage16 As System.Windows.Forms.TabPage
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents chkAbreviateTags As System.Windows.Forms.CheckBox
    Public WithEvents ComboUserFileAsChoice As System.Windows.Forms.ComboBox
#End Region

End Class
