Partial Friend Class frmMainProfessional

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainProfessional))
        Me.AddProperty = New System.Windows.Forms.Button
        Me.RemoveProperty = New System.Windows.Forms.Button
        Me.RetrieveProperty = New System.Windows.Forms.Button
        Me.ResetFieldList = New System.Windows.Forms.Button
        Me.ComboConversionType = New System.Windows.Forms.ComboBox
        Me.chkConvertSubgroups = New System.Windows.Forms.CheckBox
        Me.SelectGroup = New System.Windows.Forms.Button
        Me.chkAddCompanyName = New System.Windows.Forms.CheckBox
        Me.chkAddDateToSubject = New System.Windows.Forms.CheckBox
        Me.chkAddPhoneNumberToActivity = New System.Windows.Forms.CheckBox
        Me.chkEnablePrivateActivities = New System.Windows.Forms.CheckBox
        Me.chkAddNameToEvent = New System.Windows.Forms.CheckBox
        Me.chkConvertAlarms = New System.Windows.Forms.CheckBox
        Me.chkConvertMeetings = New System.Windows.Forms.CheckBox
        Me.chkConvertCalls = New System.Windows.Forms.CheckBox
        Me.chkConvertToDo = New System.Windows.Forms.CheckBox
        Me.txtExtensionPhone = New System.Windows.Forms.TextBox
        Me.chkMergeAddressLines = New System.Windows.Forms.CheckBox
        Me.chkMergePhoneNumbers = New System.Windows.Forms.CheckBox
        Me.chkAddCountryCode = New System.Windows.Forms.CheckBox
        Me.txtCountryCode = New System.Windows.Forms.TextBox
        Me.chkIgnoreUpdateDates = New System.Windows.Forms.CheckBox
        Me.frameOnlyPrivateContacts = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.frameGroupConvert = New System.Windows.Forms.GroupBox
        Me.chkGroupOnlyRemoveA2O = New System.Windows.Forms.CheckBox
        Me.chkGroupRemoveOutlookActivities = New System.Windows.Forms.CheckBox
        Me.chkGroupRemoveInOutlook = New System.Windows.Forms.CheckBox
        Me.txtGroupID = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtGroupSelected = New System.Windows.Forms.TextBox
        Me.frameConvertFromFile = New System.Windows.Forms.GroupBox
        Me.chkFilenameOnlyRemoveA2O = New System.Windows.Forms.CheckBox
        Me.chkFilenameRemoveActivities = New System.Windows.Forms.CheckBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.ComboFileRenameOrDelete = New System.Windows.Forms.ComboBox
        Me.chkFileRemoveInOutlook = New System.Windows.Forms.CheckBox
        Me.txtContactsFilename = New System.Windows.Forms.TextBox
        Me.Label50 = New System.Windows.Forms.Label
        Me.Button10 = New System.Windows.Forms.Button
        Me.Label52 = New System.Windows.Forms.Label
        Me.frameConvertCalendar = New System.Windows.Forms.GroupBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.frameConvertAll = New System.Windows.Forms.GroupBox
        Me.Button8 = New System.Windows.Forms.Button
        Me.Label45 = New System.Windows.Forms.Label
        Me.chkContactIntelligentUpdater = New System.Windows.Forms.CheckBox
        Me.dContactUpdaterDate = New System.Windows.Forms.DateTimePicker
        Me.txtLastConversionlabel = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.frameConverLookup = New System.Windows.Forms.GroupBox
        Me.txtLookupFieldvalue = New System.Windows.Forms.TextBox
        Me.ComboLookupSelection = New System.Windows.Forms.ComboBox
        Me.txtLookupFieldType = New System.Windows.Forms.TextBox
        Me.txtLookupACTFieldID = New System.Windows.Forms.TextBox
        Me.ComboLookupField = New System.Windows.Forms.ComboBox
        Me.chkLookupRemoveOnlyA2O = New System.Windows.Forms.CheckBox
        Me.chkLookupRemoveActivities = New System.Windows.Forms.CheckBox
        Me.chkLookupMatchToOutlook = New System.Windows.Forms.CheckBox
        Me.Label54 = New System.Windows.Forms.Label
        Me.frameActivitesNote = New System.Windows.Forms.GroupBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.chkConvertClearedActivities = New System.Windows.Forms.CheckBox
        Me.DActivitiesFilterDate = New System.Windows.Forms.DateTimePicker
        Me.chkActivitiesFilterEnabled = New System.Windows.Forms.CheckBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.dNotesHistoryDateFilter = New System.Windows.Forms.DateTimePicker
        Me.chkNotesHistoryDateFilter = New System.Windows.Forms.CheckBox
        Me.txtBodyTextMaxSize = New System.Windows.Forms.TextBox
        Me.lblMaxHistory = New System.Windows.Forms.Label
        Me.chkNotesHistoryToBodyText = New System.Windows.Forms.CheckBox
        Me.ComboDominantDatabase = New System.Windows.Forms.ComboBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.ChkUpdateACTContactsFromOutlook = New System.Windows.Forms.CheckBox
        Me.chkSyncContacts = New System.Windows.Forms.CheckBox
        Me.chkRemoveOutlookWhenDelInACT = New System.Windows.Forms.CheckBox
        Me.chkRemoveACTWhenDelInOutlook = New System.Windows.Forms.CheckBox
        Me.chkAddNewOutlookToACT = New System.Windows.Forms.CheckBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.chkUpdateACTActivitiesFromOutlook = New System.Windows.Forms.CheckBox
        Me.chkSyncronizeCalendar = New System.Windows.Forms.CheckBox
        Me.chkActivitiesOutlookRemoveWhenDelInACT = New System.Windows.Forms.CheckBox
        Me.chkActivitiesRemoveInACTWhenDelInOutlook = New System.Windows.Forms.CheckBox
        Me.chkActivitiesOutlookAddToACT = New System.Windows.Forms.CheckBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.chkSyncTasksUpdateFromOutlook = New System.Windows.Forms.CheckBox
        Me.chkSynchronizeTasks = New System.Windows.Forms.CheckBox
        Me.chkSyncTasksRemoveOutlookWhenRemInACT = New System.Windows.Forms.CheckBox
        Me.chkSyncTasksRemoveFromACTWhenRemInOutlook = New System.Windows.Forms.CheckBox
        Me.chkSyncTasksAddNewOutlooktoACT = New System.Windows.Forms.CheckBox
        Me.ShowFieldMap = New System.Windows.Forms.Button
        Me.QuickCustomMap = New System.Windows.Forms.Button
        Me.ListFieldsToConvert = New System.Windows.Forms.ListView
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ListNewOutlookFields = New System.Windows.Forms.ListView
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.AddOutlookField = New System.Windows.Forms.Button
        Me.UnsetACTFieldMatch = New System.Windows.Forms.Button
        Me.txtRemoveAreaCodeException = New System.Windows.Forms.TextBox
        Me.chkRemoveLeadingZeroes = New System.Windows.Forms.CheckBox
        Me.txtDefaultAreaCode = New System.Windows.Forms.TextBox
        Me.chkDefaultAreaCode = New System.Windows.Forms.CheckBox
        Me.ComboWhatToPutInCategories = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.LabelDuplicateFoundActions = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.txtSalesOpportunitiesHeader = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtHistoryHeading = New System.Windows.Forms.TextBox
        Me.txtNotesHeading = New System.Windows.Forms.TextBox
        Me.txtAdminUsername = New System.Windows.Forms.TextBox
        Me.BrowseForDatabase = New System.Windows.Forms.Button
        Me.txtDatabase = New System.Windows.Forms.TextBox
        Me.lblACTUsername = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.mnuTools = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem76 = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.MenuItem51 = New System.Windows.Forms.MenuItem
        Me.MenuItem54 = New System.Windows.Forms.MenuItem
        Me.MenuItem69 = New System.Windows.Forms.MenuItem
        Me.MenuItem70 = New System.Windows.Forms.MenuItem
        Me.MenuItem71 = New System.Windows.Forms.MenuItem
        Me.MenuItem72 = New System.Windows.Forms.MenuItem
        Me.MenuItem73 = New System.Windows.Forms.MenuItem
        Me.MenuItem74 = New System.Windows.Forms.MenuItem
        Me.MenuItem75 = New System.Windows.Forms.MenuItem
        Me.MenuItem77 = New System.Windows.Forms.MenuItem
        Me.MenuItem79 = New System.Windows.Forms.MenuItem
        Me.MenuItem78 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem66 = New System.Windows.Forms.MenuItem
        Me.MenuItem67 = New System.Windows.Forms.MenuItem
        Me.MenuItem68 = New System.Windows.Forms.MenuItem
        Me.MenuItem52 = New System.Windows.Forms.MenuItem
        Me.MenuItem53 = New System.Windows.Forms.MenuItem
        Me.MenuItem55 = New System.Windows.Forms.MenuItem
        Me.MenuItem49 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuHelpTopics = New System.Windows.Forms.MenuItem
        Me.mnuOnlineHelp = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuSuggestImprovements = New System.Windows.Forms.MenuItem
        Me.mnuSeparator = New System.Windows.Forms.MenuItem
        Me.mnuAboutACT2OPro = New System.Windows.Forms.MenuItem
        Me.popupfieldoptions = New System.Windows.Forms.MenuItem
        Me.popupClearOutlookEntry = New System.Windows.Forms.MenuItem
        Me.popupOutlookUserFields = New System.Windows.Forms.MenuItem
        Me.Addoutlookuserdefinedfield = New System.Windows.Forms.MenuItem
        Me.RemoveOutlookUserDefineField = New System.Windows.Forms.MenuItem
        Me.RetrieveUserProperties = New System.Windows.Forms.MenuItem
        Me.mnuRegistration = New System.Windows.Forms.MenuItem
        Me.mnuPurchase = New System.Windows.Forms.MenuItem
        Me.mnuLicenseActivation = New System.Windows.Forms.MenuItem
        Me.mnuManualLicenseActivation = New System.Windows.Forms.MenuItem
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.InfoPanel = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
        Me.ViewButton = New System.Windows.Forms.Button
        Me.CommandsImages = New System.Windows.Forms.ImageList(Me.components)
        Me.Button6 = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.ACT_Field_Context_Menu = New System.Windows.Forms.ContextMenu
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.Outlook_Field_Context_Menu = New System.Windows.Forms.ContextMenu
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.txtAdminPassword = New System.Windows.Forms.TextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog
        Me.OpenFileDialog3 = New System.Windows.Forms.OpenFileDialog
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.lblCompaniesLabel = New System.Windows.Forms.Label
        Me.chkCompaniesConvertEnabled = New System.Windows.Forms.CheckBox
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.Button11 = New System.Windows.Forms.Button
        Me.Label53 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.txtCurrentUserID = New System.Windows.Forms.TextBox
        Me.ComboUserFileAsChoice = New System.Windows.Forms.ComboBox
        Me.TabControl4 = New System.Windows.Forms.TabControl
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TabPage9 = New System.Windows.Forms.TabPage
        Me.chkAbreviateTags = New System.Windows.Forms.CheckBox
        Me.TabPage10 = New System.Windows.Forms.TabPage
        Me.TabPage11 = New System.Windows.Forms.TabPage
        Me.TabPage15 = New System.Windows.Forms.TabPage
        Me.TabPage16 = New System.Windows.Forms.TabPage
        Me.frameOnlyPrivateContacts.SuspendLayout()
        Me.frameGroupConvert.SuspendLayout()
        Me.frameConvertFromFile.SuspendLayout()
        Me.frameConvertCalendar.SuspendLayout()
        Me.frameConvertAll.SuspendLayout()
        Me.frameConverLookup.SuspendLayout()
        Me.frameActivitesNote.SuspendLayout()
        CType(Me.InfoPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl4.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        Me.TabPage15.SuspendLayout()
        Me.TabPage16.SuspendLayout()
        Me.SuspendLayout()
        '
        'AddProperty
        '
        Me.AddProperty.BackColor = System.Drawing.SystemColors.Control
        Me.AddProperty.Cursor = System.Windows.Forms.Cursors.Default
        Me.AddProperty.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AddProperty.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AddProperty.Location = New System.Drawing.Point(488, 3)
        Me.AddProperty.Name = "AddProperty"
        Me.AddProperty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AddProperty.Size = New System.Drawing.Size(43, 19)
        Me.AddProperty.TabIndex = 91
        Me.AddProperty.Text = "Add"
        Me.ToolTip1.SetToolTip(Me.AddProperty, "Add Outlook User Defined Field")
        Me.AddProperty.UseVisualStyleBackColor = False
        Me.AddProperty.Visible = False
        '
        'RemoveProperty
        '
        Me.RemoveProperty.BackColor = System.Drawing.SystemColors.Control
        Me.RemoveProperty.Cursor = System.Windows.Forms.Cursors.Default
        Me.RemoveProperty.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RemoveProperty.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RemoveProperty.Location = New System.Drawing.Point(532, 3)
        Me.RemoveProperty.Name = "RemoveProperty"
        Me.RemoveProperty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RemoveProperty.Size = New System.Drawing.Size(55, 19)
        Me.RemoveProperty.TabIndex = 92
        Me.RemoveProperty.Text = "Remove"
        Me.ToolTip1.SetToolTip(Me.RemoveProperty, "Remove Selected User Fields")
        Me.RemoveProperty.UseVisualStyleBackColor = False
        Me.RemoveProperty.Visible = False
        '
        'RetrieveProperty
        '
        Me.RetrieveProperty.BackColor = System.Drawing.SystemColors.Control
        Me.RetrieveProperty.Cursor = System.Windows.Forms.Cursors.Default
        Me.RetrieveProperty.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RetrieveProperty.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RetrieveProperty.Location = New System.Drawing.Point(589, 3)
        Me.RetrieveProperty.Name = "RetrieveProperty"
        Me.RetrieveProperty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RetrieveProperty.Size = New System.Drawing.Size(59, 19)
        Me.RetrieveProperty.TabIndex = 93
        Me.RetrieveProperty.Text = "Retrieve"
        Me.ToolTip1.SetToolTip(Me.RetrieveProperty, "Retrieve User Fields from an Existing Contact")
        Me.RetrieveProperty.UseVisualStyleBackColor = False
        Me.RetrieveProperty.Visible = False
        '
        'ResetFieldList
        '
        Me.ResetFieldList.BackColor = System.Drawing.SystemColors.Control
        Me.ResetFieldList.Cursor = System.Windows.Forms.Cursors.Default
        Me.ResetFieldList.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResetFieldList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ResetFieldList.Location = New System.Drawing.Point(5, 3)
        Me.ResetFieldList.Name = "ResetFieldList"
        Me.ResetFieldList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ResetFieldList.Size = New System.Drawing.Size(185, 19)
        Me.ResetFieldList.TabIndex = 94
        Me.ResetFieldList.Text = "Reset Field Mapping To Default"
        Me.ToolTip1.SetToolTip(Me.ResetFieldList, "Revert to the default field map")
        Me.ResetFieldList.UseVisualStyleBackColor = False
        '
        'ComboConversionType
        '
        Me.ComboConversionType.Items.AddRange(New Object() {"Process All Contacts", "Process Only Contacts With Calendar", "Process Group", "Process Only Private Contacts", "Process Only Meetings/Todos/Calls", "Process Contacts From A File", "Process Contacts from a Lookup"})
        Me.ComboConversionType.Location = New System.Drawing.Point(6, 23)
        Me.ComboConversionType.Name = "ComboConversionType"
        Me.ComboConversionType.Size = New System.Drawing.Size(262, 22)
        Me.ComboConversionType.TabIndex = 196
        '
        'chkConvertSubgroups
        '
        Me.chkConvertSubgroups.Location = New System.Drawing.Point(58, 51)
        Me.chkConvertSubgroups.Name = "chkConvertSubgroups"
        Me.chkConvertSubgroups.Size = New System.Drawing.Size(188, 16)
        Me.chkConvertSubgroups.TabIndex = 3
        Me.chkConvertSubgroups.Text = "Convert Subgroups"
        '
        'SelectGroup
        '
        Me.SelectGroup.Location = New System.Drawing.Point(206, 27)
        Me.SelectGroup.Name = "SelectGroup"
        Me.SelectGroup.Size = New System.Drawing.Size(96, 20)
        Me.SelectGroup.TabIndex = 2
        Me.SelectGroup.Text = "Select Group"
        '
        'chkAddCompanyName
        '
        Me.chkAddCompanyName.BackColor = System.Drawing.Color.Transparent
        Me.chkAddCompanyName.Checked = True
        Me.chkAddCompanyName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAddCompanyName.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAddCompanyName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAddCompanyName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAddCompanyName.Location = New System.Drawing.Point(329, 63)
        Me.chkAddCompanyName.Name = "chkAddCompanyName"
        Me.chkAddCompanyName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAddCompanyName.Size = New System.Drawing.Size(150, 18)
        Me.chkAddCompanyName.TabIndex = 212
        Me.chkAddCompanyName.Text = "Add Company Name"
        Me.chkAddCompanyName.UseVisualStyleBackColor = False
        '
        'chkAddDateToSubject
        '
        Me.chkAddDateToSubject.BackColor = System.Drawing.Color.Transparent
        Me.chkAddDateToSubject.Checked = True
        Me.chkAddDateToSubject.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAddDateToSubject.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAddDateToSubject.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAddDateToSubject.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAddDateToSubject.Location = New System.Drawing.Point(329, 24)
        Me.chkAddDateToSubject.Name = "chkAddDateToSubject"
        Me.chkAddDateToSubject.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAddDateToSubject.Size = New System.Drawing.Size(164, 17)
        Me.chkAddDateToSubject.TabIndex = 211
        Me.chkAddDateToSubject.Text = "Add Date (Only to Tasks)"
        Me.chkAddDateToSubject.UseVisualStyleBackColor = False
        '
        'chkAddPhoneNumberToActivity
        '
        Me.chkAddPhoneNumberToActivity.BackColor = System.Drawing.Color.Transparent
        Me.chkAddPhoneNumberToActivity.Checked = True
        Me.chkAddPhoneNumberToActivity.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAddPhoneNumberToActivity.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAddPhoneNumberToActivity.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAddPhoneNumberToActivity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAddPhoneNumberToActivity.Location = New System.Drawing.Point(329, 81)
        Me.chkAddPhoneNumberToActivity.Name = "chkAddPhoneNumberToActivity"
        Me.chkAddPhoneNumberToActivity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAddPhoneNumberToActivity.Size = New System.Drawing.Size(150, 18)
        Me.chkAddPhoneNumberToActivity.TabIndex = 203
        Me.chkAddPhoneNumberToActivity.Text = "Add Phone Number"
        Me.chkAddPhoneNumberToActivity.UseVisualStyleBackColor = False
        '
        'chkEnablePrivateActivities
        '
        Me.chkEnablePrivateActivities.BackColor = System.Drawing.Color.Transparent
        Me.chkEnablePrivateActivities.Checked = True
        Me.chkEnablePrivateActivities.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnablePrivateActivities.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEnablePrivateActivities.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnablePrivateActivities.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEnablePrivateActivities.Location = New System.Drawing.Point(25, 121)
        Me.chkEnablePrivateActivities.Name = "chkEnablePrivateActivities"
        Me.chkEnablePrivateActivities.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEnablePrivateActivities.Size = New System.Drawing.Size(156, 20)
        Me.chkEnablePrivateActivities.TabIndex = 200
        Me.chkEnablePrivateActivities.Text = "Include Private Activities"
        Me.chkEnablePrivateActivities.UseVisualStyleBackColor = False
        '
        'chkAddNameToEvent
        '
        Me.chkAddNameToEvent.BackColor = System.Drawing.Color.Transparent
        Me.chkAddNameToEvent.Checked = True
        Me.chkAddNameToEvent.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAddNameToEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAddNameToEvent.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAddNameToEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAddNameToEvent.Location = New System.Drawing.Point(329, 41)
        Me.chkAddNameToEvent.Name = "chkAddNameToEvent"
        Me.chkAddNameToEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAddNameToEvent.Size = New System.Drawing.Size(137, 22)
        Me.chkAddNameToEvent.TabIndex = 199
        Me.chkAddNameToEvent.Text = "Add Name"
        Me.chkAddNameToEvent.UseVisualStyleBackColor = False
        '
        'chkConvertAlarms
        '
        Me.chkConvertAlarms.BackColor = System.Drawing.Color.Transparent
        Me.chkConvertAlarms.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkConvertAlarms.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConvertAlarms.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkConvertAlarms.Location = New System.Drawing.Point(25, 91)
        Me.chkConvertAlarms.Name = "chkConvertAlarms"
        Me.chkConvertAlarms.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkConvertAlarms.Size = New System.Drawing.Size(133, 17)
        Me.chkConvertAlarms.TabIndex = 198
        Me.chkConvertAlarms.Text = "Convert Alarms"
        Me.chkConvertAlarms.UseVisualStyleBackColor = False
        '
        'chkConvertMeetings
        '
        Me.chkConvertMeetings.BackColor = System.Drawing.Color.Transparent
        Me.chkConvertMeetings.Checked = True
        Me.chkConvertMeetings.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkConvertMeetings.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkConvertMeetings.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConvertMeetings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkConvertMeetings.Location = New System.Drawing.Point(25, 36)
        Me.chkConvertMeetings.Name = "chkConvertMeetings"
        Me.chkConvertMeetings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkConvertMeetings.Size = New System.Drawing.Size(115, 17)
        Me.chkConvertMeetings.TabIndex = 197
        Me.chkConvertMeetings.Text = "Convert Meetings"
        Me.chkConvertMeetings.UseVisualStyleBackColor = False
        '
        'chkConvertCalls
        '
        Me.chkConvertCalls.BackColor = System.Drawing.Color.Transparent
        Me.chkConvertCalls.Checked = True
        Me.chkConvertCalls.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkConvertCalls.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkConvertCalls.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConvertCalls.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkConvertCalls.Location = New System.Drawing.Point(25, 20)
        Me.chkConvertCalls.Name = "chkConvertCalls"
        Me.chkConvertCalls.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkConvertCalls.Size = New System.Drawing.Size(116, 17)
        Me.chkConvertCalls.TabIndex = 196
        Me.chkConvertCalls.Text = "Convert Calls"
        Me.chkConvertCalls.UseVisualStyleBackColor = False
        '
        'chkConvertToDo
        '
        Me.chkConvertToDo.BackColor = System.Drawing.Color.Transparent
        Me.chkConvertToDo.Checked = True
        Me.chkConvertToDo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkConvertToDo.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkConvertToDo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConvertToDo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkConvertToDo.Location = New System.Drawing.Point(25, 52)
        Me.chkConvertToDo.Name = "chkConvertToDo"
        Me.chkConvertToDo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkConvertToDo.Size = New System.Drawing.Size(116, 17)
        Me.chkConvertToDo.TabIndex = 195
        Me.chkConvertToDo.Text = "Convert To Do's"
        Me.chkConvertToDo.UseVisualStyleBackColor = False
        '
        'txtExtensionPhone
        '
        Me.txtExtensionPhone.Location = New System.Drawing.Point(563, 45)
        Me.txtExtensionPhone.Name = "txtExtensionPhone"
        Me.txtExtensionPhone.Size = New System.Drawing.Size(32, 20)
        Me.txtExtensionPhone.TabIndex = 143
        '
        'chkMergeAddressLines
        '
        Me.chkMergeAddressLines.BackColor = System.Drawing.Color.Transparent
        Me.chkMergeAddressLines.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMergeAddressLines.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMergeAddressLines.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMergeAddressLines.Location = New System.Drawing.Point(291, 29)
        Me.chkMergeAddressLines.Name = "chkMergeAddressLines"
        Me.chkMergeAddressLines.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMergeAddressLines.Size = New System.Drawing.Size(255, 17)
        Me.chkMergeAddressLines.TabIndex = 139
        Me.chkMergeAddressLines.Text = "Merge Address 1, 2, and 3 into one String"
        Me.chkMergeAddressLines.UseVisualStyleBackColor = False
        '
        'chkMergePhoneNumbers
        '
        Me.chkMergePhoneNumbers.BackColor = System.Drawing.Color.Transparent
        Me.chkMergePhoneNumbers.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMergePhoneNumbers.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMergePhoneNumbers.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMergePhoneNumbers.Location = New System.Drawing.Point(291, 46)
        Me.chkMergePhoneNumbers.Name = "chkMergePhoneNumbers"
        Me.chkMergePhoneNumbers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMergePhoneNumbers.Size = New System.Drawing.Size(268, 17)
        Me.chkMergePhoneNumbers.TabIndex = 138
        Me.chkMergePhoneNumbers.Text = "Add Phone Number Extension to Phone Number"
        Me.chkMergePhoneNumbers.UseVisualStyleBackColor = False
        '
        'chkAddCountryCode
        '
        Me.chkAddCountryCode.BackColor = System.Drawing.Color.Transparent
        Me.chkAddCountryCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAddCountryCode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAddCountryCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAddCountryCode.Location = New System.Drawing.Point(291, 63)
        Me.chkAddCountryCode.Name = "chkAddCountryCode"
        Me.chkAddCountryCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAddCountryCode.Size = New System.Drawing.Size(266, 28)
        Me.chkAddCountryCode.TabIndex = 137
        Me.chkAddCountryCode.Text = "Add Country Code to Phone Number except for: "
        Me.chkAddCountryCode.UseVisualStyleBackColor = False
        '
        'txtCountryCode
        '
        Me.txtCountryCode.AcceptsReturn = True
        Me.txtCountryCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtCountryCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCountryCode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCountryCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCountryCode.Location = New System.Drawing.Point(564, 66)
        Me.txtCountryCode.MaxLength = 0
        Me.txtCountryCode.Name = "txtCountryCode"
        Me.txtCountryCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCountryCode.Size = New System.Drawing.Size(31, 20)
        Me.txtCountryCode.TabIndex = 136
        '
        'chkIgnoreUpdateDates
        '
        Me.chkIgnoreUpdateDates.BackColor = System.Drawing.Color.Transparent
        Me.chkIgnoreUpdateDates.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIgnoreUpdateDates.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIgnoreUpdateDates.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIgnoreUpdateDates.Location = New System.Drawing.Point(15, 28)
        Me.chkIgnoreUpdateDates.Name = "chkIgnoreUpdateDates"
        Me.chkIgnoreUpdateDates.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIgnoreUpdateDates.Size = New System.Drawing.Size(236, 18)
        Me.chkIgnoreUpdateDates.TabIndex = 121
        Me.chkIgnoreUpdateDates.Text = "Force Overwrite of Outlook Items"
        Me.chkIgnoreUpdateDates.UseVisualStyleBackColor = False
        '
        'frameOnlyPrivateContacts
        '
        Me.frameOnlyPrivateContacts.Controls.Add(Me.Label5)
        Me.frameOnlyPrivateContacts.Controls.Add(Me.Label12)
        Me.frameOnlyPrivateContacts.Location = New System.Drawing.Point(6, 47)
        Me.frameOnlyPrivateContacts.Name = "frameOnlyPrivateContacts"
        Me.frameOnlyPrivateContacts.Size = New System.Drawing.Size(622, 155)
        Me.frameOnlyPrivateContacts.TabIndex = 243
        Me.frameOnlyPrivateContacts.TabStop = False
        Me.frameOnlyPrivateContacts.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(175, 78)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(226, 16)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "(Activities will be converted if enabled)"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(193, 48)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(275, 25)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Only Private Contacts"
        '
        'frameGroupConvert
        '
        Me.frameGroupConvert.Controls.Add(Me.chkGroupOnlyRemoveA2O)
        Me.frameGroupConvert.Controls.Add(Me.chkGroupRemoveOutlookActivities)
        Me.frameGroupConvert.Controls.Add(Me.chkGroupRemoveInOutlook)
        Me.frameGroupConvert.Controls.Add(Me.txtGroupID)
        Me.frameGroupConvert.Controls.Add(Me.chkConvertSubgroups)
        Me.frameGroupConvert.Controls.Add(Me.SelectGroup)
        Me.frameGroupConvert.Controls.Add(Me.Label11)
        Me.frameGroupConvert.Controls.Add(Me.txtGroupSelected)
        Me.frameGroupConvert.Location = New System.Drawing.Point(6, 47)
        Me.frameGroupConvert.Name = "frameGroupConvert"
        Me.frameGroupConvert.Size = New System.Drawing.Size(602, 155)
        Me.frameGroupConvert.TabIndex = 203
        Me.frameGroupConvert.TabStop = False
        Me.frameGroupConvert.Visible = False
        '
        'chkGroupOnlyRemoveA2O
        '
        Me.chkGroupOnlyRemoveA2O.AutoSize = True
        Me.chkGroupOnlyRemoveA2O.Location = New System.Drawing.Point(58, 113)
        Me.chkGroupOnlyRemoveA2O.Name = "chkGroupOnlyRemoveA2O"
        Me.chkGroupOnlyRemoveA2O.Size = New System.Drawing.Size(260, 18)
        Me.chkGroupOnlyRemoveA2O.TabIndex = 219
        Me.chkGroupOnlyRemoveA2O.Text = "Remove only Items created by 123 Synchronizer"
        Me.chkGroupOnlyRemoveA2O.UseVisualStyleBackColor = True
        '
        'chkGroupRemoveOutlookActivities
        '
        Me.chkGroupRemoveOutlookActivities.AutoSize = True
        Me.chkGroupRemoveOutlookActivities.Location = New System.Drawing.Point(58, 95)
        Me.chkGroupRemoveOutlookActivities.Name = "chkGroupRemoveOutlookActivities"
        Me.chkGroupRemoveOutlookActivities.Size = New System.Drawing.Size(465, 18)
        Me.chkGroupRemoveOutlookActivities.TabIndex = 218
        Me.chkGroupRemoveOutlookActivities.Text = "Enable Removal of Outlook activities related to Contact (ACT! Activities will not " & _
            "be removed)"
        Me.chkGroupRemoveOutlookActivities.UseVisualStyleBackColor = True
        '
        'chkGroupRemoveInOutlook
        '
        Me.chkGroupRemoveInOutlook.AutoSize = True
        Me.chkGroupRemoveInOutlook.Location = New System.Drawing.Point(32, 78)
        Me.chkGroupRemoveInOutlook.Name = "chkGroupRemoveInOutlook"
        Me.chkGroupRemoveInOutlook.Size = New System.Drawing.Size(489, 18)
        Me.chkGroupRemoveInOutlook.TabIndex = 215
        Me.chkGroupRemoveInOutlook.Text = "Enable Removal of Outlook Contacts not in Group/Subgroup (ACT! Contacts will not " & _
            "be removed)"
        Me.chkGroupRemoveInOutlook.UseVisualStyleBackColor = True
        '
        'txtGroupID
        '
        Me.txtGroupID.Location = New System.Drawing.Point(314, 31)
        Me.txtGroupID.Name = "txtGroupID"
        Me.txtGroupID.Size = New System.Drawing.Size(76, 20)
        Me.txtGroupID.TabIndex = 4
        Me.txtGroupID.Visible = False
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(6, 11)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 16)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Group Selected"
        '
        'txtGroupSelected
        '
        Me.txtGroupSelected.Location = New System.Drawing.Point(32, 27)
        Me.txtGroupSelected.Name = "txtGroupSelected"
        Me.txtGroupSelected.ReadOnly = True
        Me.txtGroupSelected.Size = New System.Drawing.Size(168, 20)
        Me.txtGroupSelected.TabIndex = 0
        '
        'frameConvertFromFile
        '
        Me.frameConvertFromFile.Controls.Add(Me.chkFilenameOnlyRemoveA2O)
        Me.frameConvertFromFile.Controls.Add(Me.chkFilenameRemoveActivities)
        Me.frameConvertFromFile.Controls.Add(Me.Label51)
        Me.frameConvertFromFile.Controls.Add(Me.ComboFileRenameOrDelete)
        Me.frameConvertFromFile.Controls.Add(Me.chkFileRemoveInOutlook)
        Me.frameConvertFromFile.Controls.Add(Me.txtContactsFilename)
        Me.frameConvertFromFile.Controls.Add(Me.Label50)
        Me.frameConvertFromFile.Controls.Add(Me.Button10)
        Me.frameConvertFromFile.Controls.Add(Me.Label52)
        Me.frameConvertFromFile.Location = New System.Drawing.Point(6, 47)
        Me.frameConvertFromFile.Name = "frameConvertFromFile"
        Me.frameConvertFromFile.Size = New System.Drawing.Size(602, 155)
        Me.frameConvertFromFile.TabIndex = 247
        Me.frameConvertFromFile.TabStop = False
        Me.frameConvertFromFile.Visible = False
        '
        'chkFilenameOnlyRemoveA2O
        '
        Me.chkFilenameOnlyRemoveA2O.AutoSize = True
        Me.chkFilenameOnlyRemoveA2O.Location = New System.Drawing.Point(105, 88)
        Me.chkFilenameOnlyRemoveA2O.Name = "chkFilenameOnlyRemoveA2O"
        Me.chkFilenameOnlyRemoveA2O.Size = New System.Drawing.Size(260, 18)
        Me.chkFilenameOnlyRemoveA2O.TabIndex = 220
        Me.chkFilenameOnlyRemoveA2O.Text = "Remove only Items created by 123 Synchronizer"
        Me.chkFilenameOnlyRemoveA2O.UseVisualStyleBackColor = True
        '
        'chkFilenameRemoveActivities
        '
        Me.chkFilenameRemoveActivities.AutoSize = True
        Me.chkFilenameRemoveActivities.Location = New System.Drawing.Point(105, 71)
        Me.chkFilenameRemoveActivities.Name = "chkFilenameRemoveActivities"
        Me.chkFilenameRemoveActivities.Size = New System.Drawing.Size(465, 18)
        Me.chkFilenameRemoveActivities.TabIndex = 217
        Me.chkFilenameRemoveActivities.Text = "Enable Removal of Outlook activities related to Contact (ACT! Activities will not " & _
            "be removed)"
        Me.chkFilenameRemoveActivities.UseVisualStyleBackColor = True
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(37, 110)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(144, 14)
        Me.Label51.TabIndex = 216
        Me.Label51.Text = "Post Processing Options"
        '
        'ComboFileRenameOrDelete
        '
        Me.ComboFileRenameOrDelete.FormattingEnabled = True
        Me.ComboFileRenameOrDelete.Items.AddRange(New Object() {"Do Nothing", "Rename the File", "Delete the File"})
        Me.ComboFileRenameOrDelete.Location = New System.Drawing.Point(40, 127)
        Me.ComboFileRenameOrDelete.Name = "ComboFileRenameOrDelete"
        Me.ComboFileRenameOrDelete.Size = New System.Drawing.Size(206, 22)
        Me.ComboFileRenameOrDelete.TabIndex = 215
        '
        'chkFileRemoveInOutlook
        '
        Me.chkFileRemoveInOutlook.AutoSize = True
        Me.chkFileRemoveInOutlook.Location = New System.Drawing.Point(88, 51)
        Me.chkFileRemoveInOutlook.Name = "chkFileRemoveInOutlook"
        Me.chkFileRemoveInOutlook.Size = New System.Drawing.Size(443, 18)
        Me.chkFileRemoveInOutlook.TabIndex = 214
        Me.chkFileRemoveInOutlook.Text = "Enable Removal of Outlook Contacts not in input file (ACT! Contact will not be re" & _
            "moved)"
        Me.chkFileRemoveInOutlook.UseVisualStyleBackColor = True
        '
        'txtContactsFilename
        '
        Me.txtContactsFilename.Location = New System.Drawing.Point(88, 27)
        Me.txtContactsFilename.Name = "txtContactsFilename"
        Me.txtContactsFilename.ReadOnly = True
        Me.txtContactsFilename.Size = New System.Drawing.Size(416, 20)
        Me.txtContactsFilename.TabIndex = 213
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(32, 28)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(49, 14)
        Me.Label50.TabIndex = 212
        Me.Label50.Text = "Filename"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(531, 26)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(57, 22)
        Me.Button10.TabIndex = 211
        Me.Button10.Text = "Browse"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Label52
        '
        Me.Label52.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(18, 10)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(459, 14)
        Me.Label52.TabIndex = 201
        Me.Label52.Text = "Process Contacts from a file"
        '
        'frameConvertCalendar
        '
        Me.frameConvertCalendar.Controls.Add(Me.Label18)
        Me.frameConvertCalendar.Location = New System.Drawing.Point(14, 55)
        Me.frameConvertCalendar.Name = "frameConvertCalendar"
        Me.frameConvertCalendar.Size = New System.Drawing.Size(580, 141)
        Me.frameConvertCalendar.TabIndex = 200
        Me.frameConvertCalendar.TabStop = False
        Me.frameConvertCalendar.Visible = False
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(64, 49)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(485, 44)
        Me.Label18.TabIndex = 199
        Me.Label18.Text = "Convert Calendar will only convert contacts with an appointment/call/todo in ACT!" & _
            ". No other contacts are converted."
        '
        'frameConvertAll
        '
        Me.frameConvertAll.Controls.Add(Me.Button8)
        Me.frameConvertAll.Controls.Add(Me.Label45)
        Me.frameConvertAll.Controls.Add(Me.chkContactIntelligentUpdater)
        Me.frameConvertAll.Controls.Add(Me.dContactUpdaterDate)
        Me.frameConvertAll.Controls.Add(Me.txtLastConversionlabel)
        Me.frameConvertAll.Controls.Add(Me.Label6)
        Me.frameConvertAll.Location = New System.Drawing.Point(6, 47)
        Me.frameConvertAll.Name = "frameConvertAll"
        Me.frameConvertAll.Size = New System.Drawing.Size(608, 155)
        Me.frameConvertAll.TabIndex = 209
        Me.frameConvertAll.TabStop = False
        Me.frameConvertAll.Visible = False
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(417, 79)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(124, 22)
        Me.Button8.TabIndex = 211
        Me.Button8.Text = "Reset Update Date"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(24, 37)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(197, 14)
        Me.Label45.TabIndex = 206
        Me.Label45.Text = "Contact Intelligent Update Settings"
        '
        'chkContactIntelligentUpdater
        '
        Me.chkContactIntelligentUpdater.AutoSize = True
        Me.chkContactIntelligentUpdater.Location = New System.Drawing.Point(26, 58)
        Me.chkContactIntelligentUpdater.Name = "chkContactIntelligentUpdater"
        Me.chkContactIntelligentUpdater.Size = New System.Drawing.Size(146, 18)
        Me.chkContactIntelligentUpdater.TabIndex = 205
        Me.chkContactIntelligentUpdater.Text = "Enable Intelligent Updater"
        Me.chkContactIntelligentUpdater.UseVisualStyleBackColor = True
        '
        'dContactUpdaterDate
        '
        Me.dContactUpdaterDate.CustomFormat = "yyyy/MM/dd HH:mm:ss"
        Me.dContactUpdaterDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dContactUpdaterDate.Location = New System.Drawing.Point(149, 79)
        Me.dContactUpdaterDate.Name = "dContactUpdaterDate"
        Me.dContactUpdaterDate.Size = New System.Drawing.Size(252, 20)
        Me.dContactUpdaterDate.TabIndex = 204
        Me.dContactUpdaterDate.Value = New Date(1754, 1, 1, 0, 0, 0, 0)
        '
        'txtLastConversionlabel
        '
        Me.txtLastConversionlabel.AutoSize = True
        Me.txtLastConversionlabel.Location = New System.Drawing.Point(23, 83)
        Me.txtLastConversionlabel.Name = "txtLastConversionlabel"
        Me.txtLastConversionlabel.Size = New System.Drawing.Size(115, 14)
        Me.txtLastConversionlabel.TabIndex = 203
        Me.txtLastConversionlabel.Text = "Modification Date Filter"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(18, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(459, 22)
        Me.Label6.TabIndex = 201
        Me.Label6.Text = "Process All will process all the contacts and enabled Activities in the database." & _
            ""
        '
        'frameConverLookup
        '
        Me.frameConverLookup.Controls.Add(Me.txtLookupFieldvalue)
        Me.frameConverLookup.Controls.Add(Me.ComboLookupSelection)
        Me.frameConverLookup.Controls.Add(Me.txtLookupFieldType)
        Me.frameConverLookup.Controls.Add(Me.txtLookupACTFieldID)
        Me.frameConverLookup.Controls.Add(Me.ComboLookupField)
        Me.frameConverLookup.Controls.Add(Me.chkLookupRemoveOnlyA2O)
        Me.frameConverLookup.Controls.Add(Me.chkLookupRemoveActivities)
        Me.frameConverLookup.Controls.Add(Me.chkLookupMatchToOutlook)
        Me.frameConverLookup.Controls.Add(Me.Label54)
        Me.frameConverLookup.Location = New System.Drawing.Point(6, 49)
        Me.frameConverLookup.Name = "frameConverLookup"
        Me.frameConverLookup.Size = New System.Drawing.Size(608, 155)
        Me.frameConverLookup.TabIndex = 249
        Me.frameConverLookup.TabStop = False
        Me.frameConverLookup.Visible = False
        '
        'txtLookupFieldvalue
        '
        Me.txtLookupFieldvalue.AcceptsReturn = True
        Me.txtLookupFieldvalue.Location = New System.Drawing.Point(401, 24)
        Me.txtLookupFieldvalue.Name = "txtLookupFieldvalue"
        Me.txtLookupFieldvalue.Size = New System.Drawing.Size(187, 20)
        Me.txtLookupFieldvalue.TabIndex = 233
        '
        'ComboLookupSelection
        '
        Me.ComboLookupSelection.FormattingEnabled = True
        Me.ComboLookupSelection.Items.AddRange(New Object() {"Field Value", "Empty Value", "Non-Empty Value", "Greater Than", "Less Than", "Equal To"})
        Me.ComboLookupSelection.Location = New System.Drawing.Point(233, 25)
        Me.ComboLookupSelection.Name = "ComboLookupSelection"
        Me.ComboLookupSelection.Size = New System.Drawing.Size(153, 22)
        Me.ComboLookupSelection.TabIndex = 232
        '
        'txtLookupFieldType
        '
        Me.txtLookupFieldType.Location = New System.Drawing.Point(104, 124)
        Me.txtLookupFieldType.Name = "txtLookupFieldType"
        Me.txtLookupFieldType.Size = New System.Drawing.Size(24, 20)
        Me.txtLookupFieldType.TabIndex = 231
        Me.txtLookupFieldType.Visible = False
        '
        'txtLookupACTFieldID
        '
        Me.txtLookupACTFieldID.Location = New System.Drawing.Point(49, 125)
        Me.txtLookupACTFieldID.Name = "txtLookupACTFieldID"
        Me.txtLookupACTFieldID.Size = New System.Drawing.Size(16, 20)
        Me.txtLookupACTFieldID.TabIndex = 223
        Me.txtLookupACTFieldID.Visible = False
        '
        'ComboLookupField
        '
        Me.ComboLookupField.FormattingEnabled = True
        Me.ComboLookupField.Location = New System.Drawing.Point(3, 25)
        Me.ComboLookupField.Name = "ComboLookupField"
        Me.ComboLookupField.Size = New System.Drawing.Size(224, 22)
        Me.ComboLookupField.TabIndex = 221
        '
        'chkLookupRemoveOnlyA2O
        '
        Me.chkLookupRemoveOnlyA2O.AutoSize = True
        Me.chkLookupRemoveOnlyA2O.Location = New System.Drawing.Point(24, 100)
        Me.chkLookupRemoveOnlyA2O.Name = "chkLookupRemoveOnlyA2O"
        Me.chkLookupRemoveOnlyA2O.Size = New System.Drawing.Size(258, 18)
        Me.chkLookupRemoveOnlyA2O.TabIndex = 219
        Me.chkLookupRemoveOnlyA2O.Text = "Restrict only items created by 123 Synchronizer"
        Me.chkLookupRemoveOnlyA2O.UseVisualStyleBackColor = True
        '
        'chkLookupRemoveActivities
        '
        Me.chkLookupRemoveActivities.AutoSize = True
        Me.chkLookupRemoveActivities.Location = New System.Drawing.Point(24, 82)
        Me.chkLookupRemoveActivities.Name = "chkLookupRemoveActivities"
        Me.chkLookupRemoveActivities.Size = New System.Drawing.Size(444, 18)
        Me.chkLookupRemoveActivities.TabIndex = 218
        Me.chkLookupRemoveActivities.Text = "Enable Removal of Outlook activities not in Lookup (ACT! Activities will not be r" & _
            "emoved)"
        Me.chkLookupRemoveActivities.UseVisualStyleBackColor = True
        '
        'chkLookupMatchToOutlook
        '
        Me.chkLookupMatchToOutlook.AutoSize = True
        Me.chkLookupMatchToOutlook.Location = New System.Drawing.Point(6, 62)
        Me.chkLookupMatchToOutlook.Name = "chkLookupMatchToOutlook"
        Me.chkLookupMatchToOutlook.Size = New System.Drawing.Size(462, 18)
        Me.chkLookupMatchToOutlook.TabIndex = 215
        Me.chkLookupMatchToOutlook.Text = "Enable Removal of Outlook Contacts not in the Lookup (ACT! Contacts will not be r" & _
            "emoved)"
        Me.chkLookupMatchToOutlook.UseVisualStyleBackColor = True
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(2, 9)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(96, 16)
        Me.Label54.TabIndex = 1
        Me.Label54.Text = "Lookup Field"
        '
        'frameActivitesNote
        '
        Me.frameActivitesNote.Controls.Add(Me.Label46)
        Me.frameActivitesNote.Location = New System.Drawing.Point(6, 47)
        Me.frameActivitesNote.Name = "frameActivitesNote"
        Me.frameActivitesNote.Size = New System.Drawing.Size(622, 155)
        Me.frameActivitesNote.TabIndex = 245
        Me.frameActivitesNote.TabStop = False
        Me.frameActivitesNote.Visible = False
        '
        'Label46
        '
        Me.Label46.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(54, 48)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(508, 62)
        Me.Label46.TabIndex = 0
        Me.Label46.Text = "Only Calendar/Tasks will be Synchronizer/Converted"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(6, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 16)
        Me.Label9.TabIndex = 197
        Me.Label9.Text = "Processing Type"
        Me.Label9.Visible = False
        '
        'chkConvertClearedActivities
        '
        Me.chkConvertClearedActivities.BackColor = System.Drawing.Color.Transparent
        Me.chkConvertClearedActivities.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkConvertClearedActivities.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConvertClearedActivities.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkConvertClearedActivities.Location = New System.Drawing.Point(25, 106)
        Me.chkConvertClearedActivities.Name = "chkConvertClearedActivities"
        Me.chkConvertClearedActivities.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkConvertClearedActivities.Size = New System.Drawing.Size(156, 17)
        Me.chkConvertClearedActivities.TabIndex = 250
        Me.chkConvertClearedActivities.Text = "Convert Cleared Activities"
        Me.chkConvertClearedActivities.UseVisualStyleBackColor = False
        '
        'DActivitiesFilterDate
        '
        Me.DActivitiesFilterDate.Location = New System.Drawing.Point(35, 180)
        Me.DActivitiesFilterDate.Name = "DActivitiesFilterDate"
        Me.DActivitiesFilterDate.Size = New System.Drawing.Size(218, 20)
        Me.DActivitiesFilterDate.TabIndex = 245
        '
        'chkActivitiesFilterEnabled
        '
        Me.chkActivitiesFilterEnabled.BackColor = System.Drawing.Color.Transparent
        Me.chkActivitiesFilterEnabled.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkActivitiesFilterEnabled.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkActivitiesFilterEnabled.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkActivitiesFilterEnabled.Location = New System.Drawing.Point(25, 159)
        Me.chkActivitiesFilterEnabled.Name = "chkActivitiesFilterEnabled"
        Me.chkActivitiesFilterEnabled.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkActivitiesFilterEnabled.Size = New System.Drawing.Size(156, 15)
        Me.chkActivitiesFilterEnabled.TabIndex = 244
        Me.chkActivitiesFilterEnabled.Text = "Filter Activities By Date"
        Me.chkActivitiesFilterEnabled.UseVisualStyleBackColor = False
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(12, 144)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(66, 13)
        Me.Label44.TabIndex = 243
        Me.Label44.Text = "Date Filter"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(9, 4)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(136, 16)
        Me.Label13.TabIndex = 210
        Me.Label13.Text = "Activities to Convert"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(312, 5)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(208, 16)
        Me.Label15.TabIndex = 202
        Me.Label15.Text = "Subject Line Modification Settings"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(9, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(136, 16)
        Me.Label4.TabIndex = 201
        Me.Label4.Text = "Other Options"
        '
        'dNotesHistoryDateFilter
        '
        Me.dNotesHistoryDateFilter.Location = New System.Drawing.Point(173, 61)
        Me.dNotesHistoryDateFilter.Name = "dNotesHistoryDateFilter"
        Me.dNotesHistoryDateFilter.Size = New System.Drawing.Size(243, 20)
        Me.dNotesHistoryDateFilter.TabIndex = 253
        '
        'chkNotesHistoryDateFilter
        '
        Me.chkNotesHistoryDateFilter.AutoSize = True
        Me.chkNotesHistoryDateFilter.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNotesHistoryDateFilter.Location = New System.Drawing.Point(9, 63)
        Me.chkNotesHistoryDateFilter.Name = "chkNotesHistoryDateFilter"
        Me.chkNotesHistoryDateFilter.Size = New System.Drawing.Size(158, 18)
        Me.chkNotesHistoryDateFilter.TabIndex = 252
        Me.chkNotesHistoryDateFilter.Text = "Notes/History Date Filter"
        Me.chkNotesHistoryDateFilter.UseVisualStyleBackColor = True
        '
        'txtBodyTextMaxSize
        '
        Me.txtBodyTextMaxSize.BackColor = System.Drawing.SystemColors.Window
        Me.txtBodyTextMaxSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBodyTextMaxSize.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBodyTextMaxSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBodyTextMaxSize.Location = New System.Drawing.Point(364, 26)
        Me.txtBodyTextMaxSize.MaxLength = 0
        Me.txtBodyTextMaxSize.Name = "txtBodyTextMaxSize"
        Me.txtBodyTextMaxSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBodyTextMaxSize.Size = New System.Drawing.Size(52, 20)
        Me.txtBodyTextMaxSize.TabIndex = 239
        Me.txtBodyTextMaxSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblMaxHistory
        '
        Me.lblMaxHistory.BackColor = System.Drawing.Color.Transparent
        Me.lblMaxHistory.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxHistory.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxHistory.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxHistory.Location = New System.Drawing.Point(21, 29)
        Me.lblMaxHistory.Name = "lblMaxHistory"
        Me.lblMaxHistory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxHistory.Size = New System.Drawing.Size(337, 20)
        Me.lblMaxHistory.TabIndex = 240
        Me.lblMaxHistory.Text = "Maximum Size of Body Text Per Contact (in Kbytes)"
        '
        'chkNotesHistoryToBodyText
        '
        Me.chkNotesHistoryToBodyText.AutoSize = True
        Me.chkNotesHistoryToBodyText.Checked = True
        Me.chkNotesHistoryToBodyText.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNotesHistoryToBodyText.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNotesHistoryToBodyText.Location = New System.Drawing.Point(10, 8)
        Me.chkNotesHistoryToBodyText.Name = "chkNotesHistoryToBodyText"
        Me.chkNotesHistoryToBodyText.Size = New System.Drawing.Size(309, 18)
        Me.chkNotesHistoryToBodyText.TabIndex = 237
        Me.chkNotesHistoryToBodyText.Text = "Convert Notes/History to Outlook Contact Body Text"
        Me.chkNotesHistoryToBodyText.UseVisualStyleBackColor = True
        '
        'ComboDominantDatabase
        '
        Me.ComboDominantDatabase.FormattingEnabled = True
        Me.ComboDominantDatabase.Items.AddRange(New Object() {"ACT!", "Outlook"})
        Me.ComboDominantDatabase.Location = New System.Drawing.Point(340, 146)
        Me.ComboDominantDatabase.Name = "ComboDominantDatabase"
        Me.ComboDominantDatabase.Size = New System.Drawing.Size(224, 22)
        Me.ComboDominantDatabase.TabIndex = 13
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(324, 126)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(112, 14)
        Me.Label28.TabIndex = 12
        Me.Label28.Text = "Dominant Database"
        '
        'ChkUpdateACTContactsFromOutlook
        '
        Me.ChkUpdateACTContactsFromOutlook.AutoSize = True
        Me.ChkUpdateACTContactsFromOutlook.Location = New System.Drawing.Point(46, 66)
        Me.ChkUpdateACTContactsFromOutlook.Name = "ChkUpdateACTContactsFromOutlook"
        Me.ChkUpdateACTContactsFromOutlook.Size = New System.Drawing.Size(196, 18)
        Me.ChkUpdateACTContactsFromOutlook.TabIndex = 36
        Me.ChkUpdateACTContactsFromOutlook.Text = "Update ACT! Contacts from Outlook"
        Me.ChkUpdateACTContactsFromOutlook.UseVisualStyleBackColor = True
        '
        'chkSyncContacts
        '
        Me.chkSyncContacts.AutoSize = True
        Me.chkSyncContacts.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSyncContacts.Location = New System.Drawing.Point(21, 9)
        Me.chkSyncContacts.Name = "chkSyncContacts"
        Me.chkSyncContacts.Size = New System.Drawing.Size(146, 18)
        Me.chkSyncContacts.TabIndex = 35
        Me.chkSyncContacts.Text = "Synchronize Contacts"
        Me.chkSyncContacts.UseVisualStyleBackColor = True
        '
        'chkRemoveOutlookWhenDelInACT
        '
        Me.chkRemoveOutlookWhenDelInACT.AutoSize = True
        Me.chkRemoveOutlookWhenDelInACT.Location = New System.Drawing.Point(46, 84)
        Me.chkRemoveOutlookWhenDelInACT.Name = "chkRemoveOutlookWhenDelInACT"
        Me.chkRemoveOutlookWhenDelInACT.Size = New System.Drawing.Size(263, 18)
        Me.chkRemoveOutlookWhenDelInACT.TabIndex = 25
        Me.chkRemoveOutlookWhenDelInACT.Text = "Remove Outlook Contacts when removed in ACT!"
        Me.chkRemoveOutlookWhenDelInACT.UseVisualStyleBackColor = True
        '
        'chkRemoveACTWhenDelInOutlook
        '
        Me.chkRemoveACTWhenDelInOutlook.AutoSize = True
        Me.chkRemoveACTWhenDelInOutlook.Location = New System.Drawing.Point(46, 102)
        Me.chkRemoveACTWhenDelInOutlook.Name = "chkRemoveACTWhenDelInOutlook"
        Me.chkRemoveACTWhenDelInOutlook.Size = New System.Drawing.Size(260, 18)
        Me.chkRemoveACTWhenDelInOutlook.TabIndex = 24
        Me.chkRemoveACTWhenDelInOutlook.Text = "Remove ACT! Contact When Removed in Outlook"
        Me.chkRemoveACTWhenDelInOutlook.UseVisualStyleBackColor = True
        '
        'chkAddNewOutlookToACT
        '
        Me.chkAddNewOutlookToACT.AutoSize = True
        Me.chkAddNewOutlookToACT.Location = New System.Drawing.Point(46, 48)
        Me.chkAddNewOutlookToACT.Name = "chkAddNewOutlookToACT"
        Me.chkAddNewOutlookToACT.Size = New System.Drawing.Size(195, 18)
        Me.chkAddNewOutlookToACT.TabIndex = 23
        Me.chkAddNewOutlookToACT.Text = "Add New Outlook Contacts to ACT!"
        Me.chkAddNewOutlookToACT.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(44, 30)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(186, 14)
        Me.Label26.TabIndex = 20
        Me.Label26.Text = "Contact Synchronization Options"
        '
        'chkUpdateACTActivitiesFromOutlook
        '
        Me.chkUpdateACTActivitiesFromOutlook.AutoSize = True
        Me.chkUpdateACTActivitiesFromOutlook.Location = New System.Drawing.Point(46, 182)
        Me.chkUpdateACTActivitiesFromOutlook.Name = "chkUpdateACTActivitiesFromOutlook"
        Me.chkUpdateACTActivitiesFromOutlook.Size = New System.Drawing.Size(199, 18)
        Me.chkUpdateACTActivitiesFromOutlook.TabIndex = 19
        Me.chkUpdateACTActivitiesFromOutlook.Text = "Update ACT! Activities From Outlook"
        Me.chkUpdateACTActivitiesFromOutlook.UseVisualStyleBackColor = True
        '
        'chkSyncronizeCalendar
        '
        Me.chkSyncronizeCalendar.AutoSize = True
        Me.chkSyncronizeCalendar.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSyncronizeCalendar.Location = New System.Drawing.Point(21, 125)
        Me.chkSyncronizeCalendar.Name = "chkSyncronizeCalendar"
        Me.chkSyncronizeCalendar.Size = New System.Drawing.Size(239, 18)
        Me.chkSyncronizeCalendar.TabIndex = 17
        Me.chkSyncronizeCalendar.Text = "Synchronize Calendar (Meetings/Calls)"
        Me.chkSyncronizeCalendar.UseVisualStyleBackColor = True
        '
        'chkActivitiesOutlookRemoveWhenDelInACT
        '
        Me.chkActivitiesOutlookRemoveWhenDelInACT.AutoSize = True
        Me.chkActivitiesOutlookRemoveWhenDelInACT.Location = New System.Drawing.Point(46, 200)
        Me.chkActivitiesOutlookRemoveWhenDelInACT.Name = "chkActivitiesOutlookRemoveWhenDelInACT"
        Me.chkActivitiesOutlookRemoveWhenDelInACT.Size = New System.Drawing.Size(257, 18)
        Me.chkActivitiesOutlookRemoveWhenDelInACT.TabIndex = 14
        Me.chkActivitiesOutlookRemoveWhenDelInACT.Text = "Remove Outlook Calendar when Deleted in ACT!"
        Me.chkActivitiesOutlookRemoveWhenDelInACT.UseVisualStyleBackColor = True
        '
        'chkActivitiesRemoveInACTWhenDelInOutlook
        '
        Me.chkActivitiesRemoveInACTWhenDelInOutlook.AutoSize = True
        Me.chkActivitiesRemoveInACTWhenDelInOutlook.Location = New System.Drawing.Point(46, 218)
        Me.chkActivitiesRemoveInACTWhenDelInOutlook.Name = "chkActivitiesRemoveInACTWhenDelInOutlook"
        Me.chkActivitiesRemoveInACTWhenDelInOutlook.Size = New System.Drawing.Size(257, 18)
        Me.chkActivitiesRemoveInACTWhenDelInOutlook.TabIndex = 13
        Me.chkActivitiesRemoveInACTWhenDelInOutlook.Text = "Remove ACT! Calendar when Deleted in Outlook"
        Me.chkActivitiesRemoveInACTWhenDelInOutlook.UseVisualStyleBackColor = True
        '
        'chkActivitiesOutlookAddToACT
        '
        Me.chkActivitiesOutlookAddToACT.AutoSize = True
        Me.chkActivitiesOutlookAddToACT.Location = New System.Drawing.Point(46, 164)
        Me.chkActivitiesOutlookAddToACT.Name = "chkActivitiesOutlookAddToACT"
        Me.chkActivitiesOutlookAddToACT.Size = New System.Drawing.Size(198, 18)
        Me.chkActivitiesOutlookAddToACT.TabIndex = 12
        Me.chkActivitiesOutlookAddToACT.Text = "Add New Outlook Calendar To ACT!"
        Me.chkActivitiesOutlookAddToACT.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(44, 146)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(193, 14)
        Me.Label27.TabIndex = 11
        Me.Label27.Text = "Calendar Synchronization Options"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(349, 30)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(178, 14)
        Me.Label31.TabIndex = 25
        Me.Label31.Text = "Tasks Synchronization Options"
        '
        'chkSyncTasksUpdateFromOutlook
        '
        Me.chkSyncTasksUpdateFromOutlook.AutoSize = True
        Me.chkSyncTasksUpdateFromOutlook.Location = New System.Drawing.Point(352, 66)
        Me.chkSyncTasksUpdateFromOutlook.Name = "chkSyncTasksUpdateFromOutlook"
        Me.chkSyncTasksUpdateFromOutlook.Size = New System.Drawing.Size(187, 18)
        Me.chkSyncTasksUpdateFromOutlook.TabIndex = 24
        Me.chkSyncTasksUpdateFromOutlook.Text = "Update ACT! Todo's From Outlook"
        Me.chkSyncTasksUpdateFromOutlook.UseVisualStyleBackColor = True
        '
        'chkSynchronizeTasks
        '
        Me.chkSynchronizeTasks.AutoSize = True
        Me.chkSynchronizeTasks.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSynchronizeTasks.Location = New System.Drawing.Point(327, 9)
        Me.chkSynchronizeTasks.Name = "chkSynchronizeTasks"
        Me.chkSynchronizeTasks.Size = New System.Drawing.Size(180, 18)
        Me.chkSynchronizeTasks.TabIndex = 23
        Me.chkSynchronizeTasks.Text = "Synchronize Tasks (Todo's)"
        Me.chkSynchronizeTasks.UseVisualStyleBackColor = True
        '
        'chkSyncTasksRemoveOutlookWhenRemInACT
        '
        Me.chkSyncTasksRemoveOutlookWhenRemInACT.AutoSize = True
        Me.chkSyncTasksRemoveOutlookWhenRemInACT.Location = New System.Drawing.Point(352, 84)
        Me.chkSyncTasksRemoveOutlookWhenRemInACT.Name = "chkSyncTasksRemoveOutlookWhenRemInACT"
        Me.chkSyncTasksRemoveOutlookWhenRemInACT.Size = New System.Drawing.Size(243, 18)
        Me.chkSyncTasksRemoveOutlookWhenRemInACT.TabIndex = 22
        Me.chkSyncTasksRemoveOutlookWhenRemInACT.Text = "Remove Outlook Tasks when Deleted in ACT!"
        Me.chkSyncTasksRemoveOutlookWhenRemInACT.UseVisualStyleBackColor = True
        '
        'chkSyncTasksRemoveFromACTWhenRemInOutlook
        '
        Me.chkSyncTasksRemoveFromACTWhenRemInOutlook.AutoSize = True
        Me.chkSyncTasksRemoveFromACTWhenRemInOutlook.Location = New System.Drawing.Point(352, 102)
        Me.chkSyncTasksRemoveFromACTWhenRemInOutlook.Name = "chkSyncTasksRemoveFromACTWhenRemInOutlook"
        Me.chkSyncTasksRemoveFromACTWhenRemInOutlook.Size = New System.Drawing.Size(243, 18)
        Me.chkSyncTasksRemoveFromACTWhenRemInOutlook.TabIndex = 21
        Me.chkSyncTasksRemoveFromACTWhenRemInOutlook.Text = "Remove ACT! Tasks when Deleted in Outlook"
        Me.chkSyncTasksRemoveFromACTWhenRemInOutlook.UseVisualStyleBackColor = True
        '
        'chkSyncTasksAddNewOutlooktoACT
        '
        Me.chkSyncTasksAddNewOutlooktoACT.AutoSize = True
        Me.chkSyncTasksAddNewOutlooktoACT.Location = New System.Drawing.Point(352, 48)
        Me.chkSyncTasksAddNewOutlooktoACT.Name = "chkSyncTasksAddNewOutlooktoACT"
        Me.chkSyncTasksAddNewOutlooktoACT.Size = New System.Drawing.Size(184, 18)
        Me.chkSyncTasksAddNewOutlooktoACT.TabIndex = 20
        Me.chkSyncTasksAddNewOutlooktoACT.Text = "Add New Outlook Tasks To ACT!"
        Me.chkSyncTasksAddNewOutlooktoACT.UseVisualStyleBackColor = True
        '
        'ShowFieldMap
        '
        Me.ShowFieldMap.Image = CType(resources.GetObject("ShowFieldMap.Image"), System.Drawing.Image)
        Me.ShowFieldMap.Location = New System.Drawing.Point(441, 2)
        Me.ShowFieldMap.Name = "ShowFieldMap"
        Me.ShowFieldMap.Size = New System.Drawing.Size(41, 25)
        Me.ShowFieldMap.TabIndex = 100
        Me.ToolTip1.SetToolTip(Me.ShowFieldMap, "Display Field Matching for Export")
        Me.ShowFieldMap.UseVisualStyleBackColor = True
        '
        'QuickCustomMap
        '
        Me.QuickCustomMap.BackColor = System.Drawing.SystemColors.Control
        Me.QuickCustomMap.Cursor = System.Windows.Forms.Cursors.Default
        Me.QuickCustomMap.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QuickCustomMap.ForeColor = System.Drawing.SystemColors.ControlText
        Me.QuickCustomMap.Location = New System.Drawing.Point(323, 3)
        Me.QuickCustomMap.Name = "QuickCustomMap"
        Me.QuickCustomMap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.QuickCustomMap.Size = New System.Drawing.Size(115, 19)
        Me.QuickCustomMap.TabIndex = 99
        Me.QuickCustomMap.Text = "Quick Custom Map"
        Me.ToolTip1.SetToolTip(Me.QuickCustomMap, "Click to generate a quick custom field map")
        Me.QuickCustomMap.UseVisualStyleBackColor = False
        Me.QuickCustomMap.Visible = False
        '
        'ListFieldsToConvert
        '
        Me.ListFieldsToConvert.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListFieldsToConvert.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.ListFieldsToConvert.FullRowSelect = True
        Me.ListFieldsToConvert.Location = New System.Drawing.Point(5, 23)
        Me.ListFieldsToConvert.Name = "ListFieldsToConvert"
        Me.ListFieldsToConvert.ContextMenu = Me.ACT_Field_Context_Menu
        Me.ListFieldsToConvert.Size = New System.Drawing.Size(433, 210)
        Me.ListFieldsToConvert.TabIndex = 98
        Me.ListFieldsToConvert.UseCompatibleStateImageBehavior = False
        Me.ListFieldsToConvert.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "ACT Field Name"
        Me.ColumnHeader2.Width = 147
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Type"
        Me.ColumnHeader3.Width = 42
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Outlook Field"
        Me.ColumnHeader4.Width = 234
        '
        'ListNewOutlookFields
        '
        Me.ListNewOutlookFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListNewOutlookFields.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader6})
        Me.ListNewOutlookFields.FullRowSelect = True
        Me.ListNewOutlookFields.Location = New System.Drawing.Point(488, 23)
        Me.ListNewOutlookFields.Name = "ListNewOutlookFields"
        Me.ListNewOutlookFields.ContextMenu = Me.Outlook_Field_Context_Menu
        Me.ListNewOutlookFields.Size = New System.Drawing.Size(196, 210)
        Me.ListNewOutlookFields.TabIndex = 97
        Me.ListNewOutlookFields.UseCompatibleStateImageBehavior = False
        Me.ListNewOutlookFields.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Outlook Fields"
        Me.ColumnHeader5.Width = 133
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Type"
        Me.ColumnHeader6.Width = 59
        '
        'AddOutlookField
        '
        Me.AddOutlookField.BackColor = System.Drawing.SystemColors.Control
        Me.AddOutlookField.Cursor = System.Windows.Forms.Cursors.Default
        Me.AddOutlookField.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AddOutlookField.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AddOutlookField.Location = New System.Drawing.Point(454, 34)
        Me.AddOutlookField.Name = "AddOutlookField"
        Me.AddOutlookField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AddOutlookField.Size = New System.Drawing.Size(18, 23)
        Me.AddOutlookField.TabIndex = 95
        Me.AddOutlookField.Text = "<"
        Me.ToolTip1.SetToolTip(Me.AddOutlookField, "Match Outlook Field to ACT!")
        Me.AddOutlookField.UseVisualStyleBackColor = False
        '
        'UnsetACTFieldMatch
        '
        Me.UnsetACTFieldMatch.BackColor = System.Drawing.SystemColors.Control
        Me.UnsetACTFieldMatch.Cursor = System.Windows.Forms.Cursors.Default
        Me.UnsetACTFieldMatch.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnsetACTFieldMatch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UnsetACTFieldMatch.Location = New System.Drawing.Point(454, 56)
        Me.UnsetACTFieldMatch.Name = "UnsetACTFieldMatch"
        Me.UnsetACTFieldMatch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UnsetACTFieldMatch.Size = New System.Drawing.Size(18, 25)
        Me.UnsetACTFieldMatch.TabIndex = 96
        Me.UnsetACTFieldMatch.Text = ">"
        Me.ToolTip1.SetToolTip(Me.UnsetACTFieldMatch, "Remove Selected Match")
        Me.UnsetACTFieldMatch.UseVisualStyleBackColor = False
        '
        'txtRemoveAreaCodeException
        '
        Me.txtRemoveAreaCodeException.Location = New System.Drawing.Point(609, 89)
        Me.txtRemoveAreaCodeException.Name = "txtRemoveAreaCodeException"
        Me.txtRemoveAreaCodeException.Size = New System.Drawing.Size(75, 20)
        Me.txtRemoveAreaCodeException.TabIndex = 153
        '
        'chkRemoveLeadingZeroes
        '
        Me.chkRemoveLeadingZeroes.AutoSize = True
        Me.chkRemoveLeadingZeroes.Location = New System.Drawing.Point(300, 91)
        Me.chkRemoveLeadingZeroes.Name = "chkRemoveLeadingZeroes"
        Me.chkRemoveLeadingZeroes.Size = New System.Drawing.Size(303, 18)
        Me.chkRemoveLeadingZeroes.TabIndex = 152
        Me.chkRemoveLeadingZeroes.Text = "Remove Area Code Leading Zeroes except for countries:"
        Me.chkRemoveLeadingZeroes.UseVisualStyleBackColor = True
        '
        'txtDefaultAreaCode
        '
        Me.txtDefaultAreaCode.AcceptsReturn = True
        Me.txtDefaultAreaCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtDefaultAreaCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDefaultAreaCode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDefaultAreaCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDefaultAreaCode.Location = New System.Drawing.Point(572, 122)
        Me.txtDefaultAreaCode.MaxLength = 0
        Me.txtDefaultAreaCode.Name = "txtDefaultAreaCode"
        Me.txtDefaultAreaCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDefaultAreaCode.Size = New System.Drawing.Size(31, 20)
        Me.txtDefaultAreaCode.TabIndex = 150
        '
        'chkDefaultAreaCode
        '
        Me.chkDefaultAreaCode.BackColor = System.Drawing.Color.Transparent
        Me.chkDefaultAreaCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDefaultAreaCode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDefaultAreaCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDefaultAreaCode.Location = New System.Drawing.Point(291, 122)
        Me.chkDefaultAreaCode.Name = "chkDefaultAreaCode"
        Me.chkDefaultAreaCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDefaultAreaCode.Size = New System.Drawing.Size(276, 20)
        Me.chkDefaultAreaCode.TabIndex = 151
        Me.chkDefaultAreaCode.Text = "Default Area Code when area code does not exist:"
        Me.chkDefaultAreaCode.UseVisualStyleBackColor = False
        '
        'ComboWhatToPutInCategories
        '
        Me.ComboWhatToPutInCategories.FormattingEnabled = True
        Me.ComboWhatToPutInCategories.Items.AddRange(New Object() {"Do Nothing", "Transfer ACT! Groups to Categories", "Transfer ACT! ID-Status to Categories"})
        Me.ComboWhatToPutInCategories.Location = New System.Drawing.Point(15, 89)
        Me.ComboWhatToPutInCategories.Name = "ComboWhatToPutInCategories"
        Me.ComboWhatToPutInCategories.Size = New System.Drawing.Size(228, 22)
        Me.ComboWhatToPutInCategories.TabIndex = 149
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(3, 70)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(169, 13)
        Me.Label10.TabIndex = 147
        Me.Label10.Text = "Outlook Categories Field"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(275, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(147, 15)
        Me.Label2.TabIndex = 141
        Me.Label2.Text = "Addressing Options"
        '
        'LabelDuplicateFoundActions
        '
        Me.LabelDuplicateFoundActions.BackColor = System.Drawing.Color.Transparent
        Me.LabelDuplicateFoundActions.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelDuplicateFoundActions.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDuplicateFoundActions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelDuplicateFoundActions.Location = New System.Drawing.Point(3, 9)
        Me.LabelDuplicateFoundActions.Name = "LabelDuplicateFoundActions"
        Me.LabelDuplicateFoundActions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelDuplicateFoundActions.Size = New System.Drawing.Size(169, 13)
        Me.LabelDuplicateFoundActions.TabIndex = 125
        Me.LabelDuplicateFoundActions.Text = "Duplicate Found Actions"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(10, 93)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(139, 14)
        Me.Label21.TabIndex = 150
        Me.Label21.Text = "Sales Opportunities Header"
        '
        'txtSalesOpportunitiesHeader
        '
        Me.txtSalesOpportunitiesHeader.Location = New System.Drawing.Point(173, 90)
        Me.txtSalesOpportunitiesHeader.MaxLength = 254
        Me.txtSalesOpportunitiesHeader.Name = "txtSalesOpportunitiesHeader"
        Me.txtSalesOpportunitiesHeader.Size = New System.Drawing.Size(243, 20)
        Me.txtSalesOpportunitiesHeader.TabIndex = 149
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(10, 139)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(79, 14)
        Me.Label36.TabIndex = 147
        Me.Label36.Text = "History Header"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(10, 116)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(73, 14)
        Me.Label22.TabIndex = 146
        Me.Label22.Text = "Notes Header"
        '
        'txtHistoryHeading
        '
        Me.txtHistoryHeading.Location = New System.Drawing.Point(173, 136)
        Me.txtHistoryHeading.MaxLength = 254
        Me.txtHistoryHeading.Name = "txtHistoryHeading"
        Me.txtHistoryHeading.Size = New System.Drawing.Size(243, 20)
        Me.txtHistoryHeading.TabIndex = 145
        '
        'txtNotesHeading
        '
        Me.txtNotesHeading.Location = New System.Drawing.Point(173, 113)
        Me.txtNotesHeading.MaxLength = 254
        Me.txtNotesHeading.Name = "txtNotesHeading"
        Me.txtNotesHeading.Size = New System.Drawing.Size(243, 20)
        Me.txtNotesHeading.TabIndex = 144
        '
        'txtAdminUsername
        '
        Me.txtAdminUsername.AcceptsReturn = True
        Me.txtAdminUsername.BackColor = System.Drawing.SystemColors.Window
        Me.txtAdminUsername.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAdminUsername.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAdminUsername.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAdminUsername.Location = New System.Drawing.Point(276, 32)
        Me.txtAdminUsername.MaxLength = 0
        Me.txtAdminUsername.Name = "txtAdminUsername"
        Me.txtAdminUsername.ReadOnly = True
        Me.txtAdminUsername.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAdminUsername.Size = New System.Drawing.Size(133, 20)
        Me.txtAdminUsername.TabIndex = 11
        '
        'BrowseForDatabase
        '
        Me.BrowseForDatabase.BackColor = System.Drawing.SystemColors.Control
        Me.BrowseForDatabase.Cursor = System.Windows.Forms.Cursors.Default
        Me.BrowseForDatabase.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BrowseForDatabase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BrowseForDatabase.Location = New System.Drawing.Point(648, 12)
        Me.BrowseForDatabase.Name = "BrowseForDatabase"
        Me.BrowseForDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BrowseForDatabase.Size = New System.Drawing.Size(63, 20)
        Me.BrowseForDatabase.TabIndex = 1
        Me.BrowseForDatabase.Text = "Browse"
        Me.BrowseForDatabase.UseVisualStyleBackColor = False
        '
        'txtDatabase
        '
        Me.txtDatabase.AcceptsReturn = True
        Me.txtDatabase.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatabase.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatabase.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatabase.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatabase.Location = New System.Drawing.Point(276, 12)
        Me.txtDatabase.MaxLength = 0
        Me.txtDatabase.Name = "txtDatabase"
        Me.txtDatabase.ReadOnly = True
        Me.txtDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatabase.Size = New System.Drawing.Size(366, 20)
        Me.txtDatabase.TabIndex = 0
        '
        'lblACTUsername
        '
        Me.lblACTUsername.BackColor = System.Drawing.SystemColors.Control
        Me.lblACTUsername.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblACTUsername.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblACTUsername.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblACTUsername.Location = New System.Drawing.Point(156, 32)
        Me.lblACTUsername.Name = "lblACTUsername"
        Me.lblACTUsername.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblACTUsername.Size = New System.Drawing.Size(100, 15)
        Me.lblACTUsername.TabIndex = 9
        Me.lblACTUsername.Text = "Username"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(156, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(80, 17)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "ACT! Database"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuTools, Me.mnuHelp, Me.popupfieldoptions, Me.popupOutlookUserFields, Me.mnuRegistration})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuExit})
        Me.mnuFile.Text = "File"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 0
        Me.mnuExit.Text = "Exit"
        '
        'mnuTools
        '
        Me.mnuTools.Index = 1
        Me.mnuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem8, Me.MenuItem66, Me.MenuItem52, Me.MenuItem49, Me.MenuItem4, Me.MenuItem2})
        Me.mnuTools.Text = "Tools"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 0
        Me.MenuItem8.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem76, Me.MenuItem18, Me.MenuItem51, Me.MenuItem54, Me.MenuItem69, Me.MenuItem70, Me.MenuItem71, Me.MenuItem72, Me.MenuItem73, Me.MenuItem74, Me.MenuItem75, Me.MenuItem77, Me.MenuItem79, Me.MenuItem78, Me.MenuItem5})
        Me.MenuItem8.Text = "Background Processing"
        '
        'MenuItem76
        '
        Me.MenuItem76.Index = 0
        Me.MenuItem76.Text = "Disabled"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 1
        Me.MenuItem18.Text = "Sync Every 5 Minutes"
        '
        'MenuItem51
        '
        Me.MenuItem51.Index = 2
        Me.MenuItem51.Text = "Sync Every 15 Minutes"
        '
        'MenuItem54
        '
        Me.MenuItem54.Index = 3
        Me.MenuItem54.Text = "Sync Every 30 Minutes"
        '
        'MenuItem69
        '
        Me.MenuItem69.Index = 4
        Me.MenuItem69.Text = "Sync Every Hour"
        '
        'MenuItem70
        '
        Me.MenuItem70.Index = 5
        Me.MenuItem70.Text = "Sync Every 2 Hours"
        '
        'MenuItem71
        '
        Me.MenuItem71.Index = 6
        Me.MenuItem71.Text = "Sync Every 4 Hours"
        '
        'MenuItem72
        '
        Me.MenuItem72.Index = 7
        Me.MenuItem72.Text = "Sync Once a Day"
        '
        'MenuItem73
        '
        Me.MenuItem73.Index = 8
        Me.MenuItem73.Text = "-"
        '
        'MenuItem74
        '
        Me.MenuItem74.Index = 9
        Me.MenuItem74.Text = "Exclude Weekends"
        '
        'MenuItem75
        '
        Me.MenuItem75.Index = 10
        Me.MenuItem75.Text = "Do Not Run From 6pm to 8am"
        '
        'MenuItem77
        '
        Me.MenuItem77.Index = 11
        Me.MenuItem77.Text = "-"
        '
        'MenuItem79
        '
        Me.MenuItem79.Index = 12
        Me.MenuItem79.Text = "Background Processor Enabled"
        '
        'MenuItem78
        '
        Me.MenuItem78.Index = 13
        Me.MenuItem78.Text = "Help on Background Processing"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 14
        Me.MenuItem5.Text = "Start Background Processor"
        '
        'MenuItem66
        '
        Me.MenuItem66.Index = 1
        Me.MenuItem66.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem67, Me.MenuItem68})
        Me.MenuItem66.Text = "Processing Log"
        '
        'MenuItem67
        '
        Me.MenuItem67.Index = 0
        Me.MenuItem67.Text = "Open Log"
        '
        'MenuItem68
        '
        Me.MenuItem68.Index = 1
        Me.MenuItem68.Text = "Clear Log"
        '
        'MenuItem52
        '
        Me.MenuItem52.Index = 2
        Me.MenuItem52.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem53, Me.MenuItem55})
        Me.MenuItem52.Text = "Advanced and Specialized"
        Me.MenuItem52.Visible = False
        '
        'MenuItem53
        '
        Me.MenuItem53.Index = 0
        Me.MenuItem53.Text = "Activities"
        '
        'MenuItem55
        '
        Me.MenuItem55.Index = 1
        Me.MenuItem55.Text = "Companies"
        '
        'MenuItem49
        '
        Me.MenuItem49.Index = 3
        Me.MenuItem49.Text = "-"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 4
        Me.MenuItem4.Text = "Outlook Clean ..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 5
        Me.MenuItem2.Text = "Show Status Form"
        Me.MenuItem2.Visible = False
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 2
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpTopics, Me.mnuOnlineHelp, Me.MenuItem1, Me.MenuItem6, Me.MenuItem9, Me.MenuItem7, Me.MenuItem3, Me.mnuSuggestImprovements, Me.mnuSeparator, Me.mnuAboutACT2OPro})
        Me.mnuHelp.Text = "Help"
        '
        'mnuHelpTopics
        '
        Me.mnuHelpTopics.Index = 0
        Me.mnuHelpTopics.Text = "Help Topics"
        '
        'mnuOnlineHelp
        '
        Me.mnuOnlineHelp.Index = 1
        Me.mnuOnlineHelp.Text = "Online Help"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 2
        Me.MenuItem1.Text = "Printable .pdf Manual"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 3
        Me.MenuItem6.Text = "Product Updates"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 4
        Me.MenuItem9.Text = "Product Home Page"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 5
        Me.MenuItem7.Text = "-"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 6
        Me.MenuItem3.Text = "Problem Report"
        '
        'mnuSuggestImprovements
        '
        Me.mnuSuggestImprovements.Index = 7
        Me.mnuSuggestImprovements.Text = "Suggest Improvements"
        '
        'mnuSeparator
        '
        Me.mnuSeparator.Index = 8
        Me.mnuSeparator.Text = "-"
        '
        'mnuAboutACT2OPro
        '
        Me.mnuAboutACT2OPro.Index = 9
        Me.mnuAboutACT2OPro.Text = "About 123 Synchronizer"
        '
        'popupfieldoptions
        '
        Me.popupfieldoptions.Index = 3
        Me.popupfieldoptions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.popupClearOutlookEntry})
        Me.popupfieldoptions.Text = "popupfieldoptions"
        Me.popupfieldoptions.Visible = False
        '
        'popupClearOutlookEntry
        '
        Me.popupClearOutlookEntry.Index = 0
        Me.popupClearOutlookEntry.Text = "Clear Outlook Entry"
        '
        'popupOutlookUserFields
        '
        Me.popupOutlookUserFields.Index = 4
        Me.popupOutlookUserFields.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Addoutlookuserdefinedfield, Me.RemoveOutlookUserDefineField, Me.RetrieveUserProperties})
        Me.popupOutlookUserFields.Text = "popupOutlookUserFields"
        Me.popupOutlookUserFields.Visible = False
        '
        'Addoutlookuserdefinedfield
        '
        Me.Addoutlookuserdefinedfield.Index = 0
        Me.Addoutlookuserdefinedfield.Text = "Add Outlook User Defined Field"
        '
        'RemoveOutlookUserDefineField
        '
        Me.RemoveOutlookUserDefineField.Index = 1
        Me.RemoveOutlookUserDefineField.Text = "Remove Outlook User Defined Field"
        '
        'RetrieveUserProperties
        '
        Me.RetrieveUserProperties.Index = 2
        Me.RetrieveUserProperties.Text = "Retrieve User Properties from Existing Contacts"
        '
        'mnuRegistration
        '
        Me.mnuRegistration.Index = 5
        Me.mnuRegistration.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPurchase, Me.mnuLicenseActivation, Me.mnuManualLicenseActivation})
        Me.mnuRegistration.Text = "Registration"
        '
        'mnuPurchase
        '
        Me.mnuPurchase.Index = 0
        Me.mnuPurchase.Text = "Purchase"
        '
        'mnuLicenseActivation
        '
        Me.mnuLicenseActivation.Index = 1
        Me.mnuLicenseActivation.Text = "Internet License Activation"
        '
        'mnuManualLicenseActivation
        '
        Me.mnuManualLicenseActivation.Index = 2
        Me.mnuManualLicenseActivation.Text = "Email License Activation"
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 338)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.InfoPanel, Me.StatusBarPanel1, Me.StatusBarPanel2})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(716, 24)
        Me.StatusBar1.TabIndex = 15
        '
        'InfoPanel
        '
        Me.InfoPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.InfoPanel.Name = "InfoPanel"
        Me.InfoPanel.Width = 233
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel1.Name = "StatusBarPanel1"
        Me.StatusBarPanel1.Width = 233
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel2.Name = "StatusBarPanel2"
        Me.StatusBarPanel2.Width = 233
        '
        'ViewButton
        '
        Me.ViewButton.BackColor = System.Drawing.SystemColors.Control
        Me.ViewButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ViewButton.Location = New System.Drawing.Point(4, 4)
        Me.ViewButton.Name = "ViewButton"
        Me.ViewButton.Size = New System.Drawing.Size(57, 40)
        Me.ViewButton.TabIndex = 16
        Me.ViewButton.Text = "Preview"
        Me.ViewButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ViewButton.UseVisualStyleBackColor = False
        '
        'CommandsImages
        '
        Me.CommandsImages.ImageStream = CType(resources.GetObject("CommandsImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.CommandsImages.TransparentColor = System.Drawing.Color.Transparent
        Me.CommandsImages.Images.SetKeyName(0, "")
        Me.CommandsImages.Images.SetKeyName(1, "")
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.SystemColors.Control
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button6.Location = New System.Drawing.Point(67, 4)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(77, 40)
        Me.Button6.TabIndex = 22
        Me.Button6.Text = "Synchronize"
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button6.UseVisualStyleBackColor = False
        '
        'ACT_Field_Context_Menu
        '
        Me.ACT_Field_Context_Menu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem19})
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 0
        Me.MenuItem19.Text = "Clear Outlook Map"
        '
        'Outlook_Field_Context_Menu
        '
        Me.Outlook_Field_Context_Menu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem20, Me.MenuItem21, Me.MenuItem22})
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 0
        Me.MenuItem20.Text = "Add Outlook User Field"
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 1
        Me.MenuItem21.Text = "Remove Selected Outlook User Field"
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 2
        Me.MenuItem22.Text = "Retrieve Outlook User Field From Outlook Contact"
        '
        'txtAdminPassword
        '
        Me.txtAdminPassword.Location = New System.Drawing.Point(480, 33)
        Me.txtAdminPassword.Name = "txtAdminPassword"
        Me.txtAdminPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(43)
        Me.txtAdminPassword.Size = New System.Drawing.Size(92, 20)
        Me.txtAdminPassword.TabIndex = 189
        Me.txtAdminPassword.Visible = False
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.FileName = "OpenFileDialog2"
        '
        'OpenFileDialog3
        '
        Me.OpenFileDialog3.FileName = "OpenFileDialog3"
        '
        'lblCompaniesLabel
        '
        Me.lblCompaniesLabel.AutoSize = True
        Me.lblCompaniesLabel.Location = New System.Drawing.Point(126, 9)
        Me.lblCompaniesLabel.Name = "lblCompaniesLabel"
        Me.lblCompaniesLabel.Size = New System.Drawing.Size(139, 13)
        Me.lblCompaniesLabel.TabIndex = 228
        Me.lblCompaniesLabel.Text = "Destination Company Folder"
        '
        'chkCompaniesConvertEnabled
        '
        Me.chkCompaniesConvertEnabled.BackColor = System.Drawing.Color.Transparent
        Me.chkCompaniesConvertEnabled.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCompaniesConvertEnabled.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCompaniesConvertEnabled.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCompaniesConvertEnabled.Location = New System.Drawing.Point(3, 26)
        Me.chkCompaniesConvertEnabled.Name = "chkCompaniesConvertEnabled"
        Me.chkCompaniesConvertEnabled.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCompaniesConvertEnabled.Size = New System.Drawing.Size(121, 20)
        Me.chkCompaniesConvertEnabled.TabIndex = 225
        Me.chkCompaniesConvertEnabled.Text = "Convert Companies"
        Me.chkCompaniesConvertEnabled.UseVisualStyleBackColor = False
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(58, 113)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(350, 17)
        Me.CheckBox2.TabIndex = 219
        Me.CheckBox2.Text = "Remove only Items created by 123 Synchronizer"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(58, 95)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(459, 17)
        Me.CheckBox3.TabIndex = 218
        Me.CheckBox3.Text = "Enable Removal of Outlook activities related to Contact (ACT! Activities will not " & _
            "be removed)"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(32, 78)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(485, 17)
        Me.CheckBox4.TabIndex = 215
        Me.CheckBox4.Text = "Enable Removal of Outlook Contacts not in Group/Subgroup (ACT! Contacts will not " & _
            "be removed)"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(314, 31)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(76, 20)
        Me.TextBox2.TabIndex = 4
        Me.TextBox2.Visible = False
        '
        'CheckBox5
        '
        Me.CheckBox5.Location = New System.Drawing.Point(58, 51)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(188, 16)
        Me.CheckBox5.TabIndex = 3
        Me.CheckBox5.Text = "Convert Subgroups"
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(206, 27)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(96, 20)
        Me.Button11.TabIndex = 2
        Me.Button11.Text = "Select Group"
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(6, 11)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(96, 16)
        Me.Label53.TabIndex = 1
        Me.Label53.Text = "Group Selected"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(32, 27)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(168, 20)
        Me.TextBox3.TabIndex = 0
        '
        'txtCurrentUserID
        '
        Me.txtCurrentUserID.Location = New System.Drawing.Point(648, 29)
        Me.txtCurrentUserID.Name = "txtCurrentUserID"
        Me.txtCurrentUserID.Size = New System.Drawing.Size(13, 20)
        Me.txtCurrentUserID.TabIndex = 211
        Me.txtCurrentUserID.Visible = False
        '
        'ComboUserFileAsChoice
        '
        Me.ComboUserFileAsChoice.BackColor = System.Drawing.SystemColors.Window
        Me.ComboUserFileAsChoice.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboUserFileAsChoice.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboUserFileAsChoice.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboUserFileAsChoice.ItemHeight = 14
        Me.ComboUserFileAsChoice.Items.AddRange(New Object() {"Build FileAs", "Company", "(Company) Last, First", "First Last", "Last, First", "Last, First (Company) ", "Last, First - Company", "Last, First Company", "Force_Last, Remainder (Company)", "Force_Last, Remainder - Company", "Force_Last, Remainder  Company"})
        Me.ComboUserFileAsChoice.Location = New System.Drawing.Point(677, 32)
        Me.ComboUserFileAsChoice.Name = "ComboUserFileAsChoice"
        Me.ComboUserFileAsChoice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboUserFileAsChoice.Size = New System.Drawing.Size(38, 22)
        Me.ComboUserFileAsChoice.TabIndex = 224
        Me.ComboUserFileAsChoice.Text = "Last, First"
        Me.ComboUserFileAsChoice.Visible = False
        '
        'TabControl4
        '
        Me.TabControl4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl4.Controls.Add(Me.TabPage3)
        Me.TabControl4.Controls.Add(Me.TabPage9)
        Me.TabControl4.Controls.Add(Me.TabPage10)
        Me.TabControl4.Controls.Add(Me.TabPage11)
        Me.TabControl4.Controls.Add(Me.TabPage15)
        Me.TabControl4.Controls.Add(Me.TabPage16)
        Me.TabControl4.Location = New System.Drawing.Point(4, 53)
        Me.TabControl4.Name = "TabControl4"
        Me.TabControl4.SelectedIndex = 0
        Me.TabControl4.Size = New System.Drawing.Size(712, 283)
        Me.TabControl4.TabIndex = 225
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.frameConvertAll)
        Me.TabPage3.Controls.Add(Me.frameGroupConvert)
        Me.TabPage3.Controls.Add(Me.frameOnlyPrivateContacts)
        Me.TabPage3.Controls.Add(Me.ComboConversionType)
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Controls.Add(Me.frameConvertFromFile)
        Me.TabPage3.Controls.Add(Me.frameConvertCalendar)
        Me.TabPage3.Controls.Add(Me.frameActivitesNote)
        Me.TabPage3.Controls.Add(Me.frameConverLookup)
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(704, 256)
        Me.TabPage3.TabIndex = 0
        Me.TabPage3.Text = "Contact Filters"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.chkAbreviateTags)
        Me.TabPage9.Controls.Add(Me.chkConvertClearedActivities)
        Me.TabPage9.Controls.Add(Me.chkConvertCalls)
        Me.TabPage9.Controls.Add(Me.DActivitiesFilterDate)
        Me.TabPage9.Controls.Add(Me.chkConvertToDo)
        Me.TabPage9.Controls.Add(Me.chkActivitiesFilterEnabled)
        Me.TabPage9.Controls.Add(Me.chkConvertMeetings)
        Me.TabPage9.Controls.Add(Me.Label44)
        Me.TabPage9.Controls.Add(Me.chkConvertAlarms)
        Me.TabPage9.Controls.Add(Me.chkAddNameToEvent)
        Me.TabPage9.Controls.Add(Me.chkEnablePrivateActivities)
        Me.TabPage9.Controls.Add(Me.Label4)
        Me.TabPage9.Controls.Add(Me.Label15)
        Me.TabPage9.Controls.Add(Me.chkAddCompanyName)
        Me.TabPage9.Controls.Add(Me.chkAddPhoneNumberToActivity)
        Me.TabPage9.Controls.Add(Me.chkAddDateToSubject)
        Me.TabPage9.Controls.Add(Me.Label13)
        Me.TabPage9.Location = New System.Drawing.Point(4, 23)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(704, 256)
        Me.TabPage9.TabIndex = 1
        Me.TabPage9.Text = "Activities"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'chkAbreviateTags
        '
        Me.chkAbreviateTags.AutoSize = True
        Me.chkAbreviateTags.Location = New System.Drawing.Point(329, 105)
        Me.chkAbreviateTags.Name = "chkAbreviateTags"
        Me.chkAbreviateTags.Size = New System.Drawing.Size(106, 18)
        Me.chkAbreviateTags.TabIndex = 251
        Me.chkAbreviateTags.Text = "Abbreviate Tags"
        Me.chkAbreviateTags.UseVisualStyleBackColor = True
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.Label21)
        Me.TabPage10.Controls.Add(Me.dNotesHistoryDateFilter)
        Me.TabPage10.Controls.Add(Me.txtSalesOpportunitiesHeader)
        Me.TabPage10.Controls.Add(Me.Label36)
        Me.TabPage10.Controls.Add(Me.chkNotesHistoryToBodyText)
        Me.TabPage10.Controls.Add(Me.Label22)
        Me.TabPage10.Controls.Add(Me.chkNotesHistoryDateFilter)
        Me.TabPage10.Controls.Add(Me.txtHistoryHeading)
        Me.TabPage10.Controls.Add(Me.lblMaxHistory)
        Me.TabPage10.Controls.Add(Me.txtNotesHeading)
        Me.TabPage10.Controls.Add(Me.txtBodyTextMaxSize)
        Me.TabPage10.Location = New System.Drawing.Point(4, 23)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(704, 256)
        Me.TabPage10.TabIndex = 2
        Me.TabPage10.Text = "Notes/History"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'TabPage11
        '
        Me.TabPage11.Controls.Add(Me.Label31)
        Me.TabPage11.Controls.Add(Me.chkUpdateACTActivitiesFromOutlook)
        Me.TabPage11.Controls.Add(Me.chkSyncTasksUpdateFromOutlook)
        Me.TabPage11.Controls.Add(Me.ChkUpdateACTContactsFromOutlook)
        Me.TabPage11.Controls.Add(Me.chkSynchronizeTasks)
        Me.TabPage11.Controls.Add(Me.chkSyncronizeCalendar)
        Me.TabPage11.Controls.Add(Me.chkSyncTasksRemoveOutlookWhenRemInACT)
        Me.TabPage11.Controls.Add(Me.ComboDominantDatabase)
        Me.TabPage11.Controls.Add(Me.chkSyncTasksRemoveFromACTWhenRemInOutlook)
        Me.TabPage11.Controls.Add(Me.chkActivitiesOutlookRemoveWhenDelInACT)
        Me.TabPage11.Controls.Add(Me.chkSyncTasksAddNewOutlooktoACT)
        Me.TabPage11.Controls.Add(Me.chkSyncContacts)
        Me.TabPage11.Controls.Add(Me.chkActivitiesRemoveInACTWhenDelInOutlook)
        Me.TabPage11.Controls.Add(Me.Label28)
        Me.TabPage11.Controls.Add(Me.chkActivitiesOutlookAddToACT)
        Me.TabPage11.Controls.Add(Me.Label27)
        Me.TabPage11.Controls.Add(Me.chkRemoveOutlookWhenDelInACT)
        Me.TabPage11.Controls.Add(Me.chkAddNewOutlookToACT)
        Me.TabPage11.Controls.Add(Me.chkRemoveACTWhenDelInOutlook)
        Me.TabPage11.Controls.Add(Me.Label26)
        Me.TabPage11.Location = New System.Drawing.Point(4, 23)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Size = New System.Drawing.Size(704, 256)
        Me.TabPage11.TabIndex = 3
        Me.TabPage11.Text = "Synchronization Settings"
        Me.TabPage11.UseVisualStyleBackColor = True
        '
        'TabPage15
        '
        Me.TabPage15.Controls.Add(Me.ShowFieldMap)
        Me.TabPage15.Controls.Add(Me.QuickCustomMap)
        Me.TabPage15.Controls.Add(Me.UnsetACTFieldMatch)
        Me.TabPage15.Controls.Add(Me.ListFieldsToConvert)
        Me.TabPage15.Controls.Add(Me.AddOutlookField)
        Me.TabPage15.Controls.Add(Me.ListNewOutlookFields)
        Me.TabPage15.Controls.Add(Me.ResetFieldList)
        Me.TabPage15.Controls.Add(Me.AddProperty)
        Me.TabPage15.Controls.Add(Me.RetrieveProperty)
        Me.TabPage15.Controls.Add(Me.RemoveProperty)
        Me.TabPage15.Location = New System.Drawing.Point(4, 23)
        Me.TabPage15.Name = "TabPage15"
        Me.TabPage15.Size = New System.Drawing.Size(704, 256)
        Me.TabPage15.TabIndex = 4
        Me.TabPage15.Text = "Field Mapping"
        Me.TabPage15.UseVisualStyleBackColor = True
        '
        'TabPage16
        '
        Me.TabPage16.Controls.Add(Me.txtRemoveAreaCodeException)
        Me.TabPage16.Controls.Add(Me.LabelDuplicateFoundActions)
        Me.TabPage16.Controls.Add(Me.chkRemoveLeadingZeroes)
        Me.TabPage16.Controls.Add(Me.chkIgnoreUpdateDates)
        Me.TabPage16.Controls.Add(Me.txtDefaultAreaCode)
        Me.TabPage16.Controls.Add(Me.chkDefaultAreaCode)
        Me.TabPage16.Controls.Add(Me.Label2)
        Me.TabPage16.Controls.Add(Me.ComboWhatToPutInCategories)
        Me.TabPage16.Controls.Add(Me.chkAddCountryCode)
        Me.TabPage16.Controls.Add(Me.Label10)
        Me.TabPage16.Controls.Add(Me.chkMergePhoneNumbers)
        Me.TabPage16.Controls.Add(Me.txtCountryCode)
        Me.TabPage16.Controls.Add(Me.chkMergeAddressLines)
        Me.TabPage16.Controls.Add(Me.txtExtensionPhone)
        Me.TabPage16.Location = New System.Drawing.Point(4, 23)
        Me.TabPage16.Name = "TabPage16"
        Me.TabPage16.Size = New System.Drawing.Size(704, 256)
        Me.TabPage16.TabIndex = 5
        Me.TabPage16.Text = "Other Options"
        Me.TabPage16.UseVisualStyleBackColor = True
        '
        'frmMainProfessional
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(716, 362)
        Me.Controls.Add(Me.TabControl4)
        Me.Controls.Add(Me.ComboUserFileAsChoice)
        Me.Controls.Add(Me.txtCurrentUserID)
        Me.Controls.Add(Me.txtAdminPassword)
        Me.Controls.Add(Me.txtAdminUsername)
        Me.Controls.Add(Me.txtDatabase)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.ViewButton)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.BrowseForDatabase)
        Me.Controls.Add(Me.lblACTUsername)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 41)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmMainProfessional"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "123 Synchronizer for ACT! and Outlook"
        Me.frameOnlyPrivateContacts.ResumeLayout(False)
        Me.frameOnlyPrivateContacts.PerformLayout()
        Me.frameGroupConvert.ResumeLayout(False)
        Me.frameGroupConvert.PerformLayout()
        Me.frameConvertFromFile.ResumeLayout(False)
        Me.frameConvertFromFile.PerformLayout()
        Me.frameConvertCalendar.ResumeLayout(False)
        Me.frameConvertAll.ResumeLayout(False)
        Me.frameConvertAll.PerformLayout()
        Me.frameConverLookup.ResumeLayout(False)
        Me.frameConverLookup.PerformLayout()
        Me.frameActivitesNote.ResumeLayout(False)
        CType(Me.InfoPanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl4.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage9.PerformLayout()
        Me.TabPage10.ResumeLayout(False)
        Me.TabPage10.PerformLayout()
        Me.TabPage11.ResumeLayout(False)
        Me.TabPage11.PerformLayout()
        Me.TabPage15.ResumeLayout(False)
        Me.TabPage16.ResumeLayout(False)
        Me.TabPage16.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub
End Class
