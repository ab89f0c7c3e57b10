' Declares the controls and form-level state of the main window as fields of a partial Windows
' Forms class. Each control is held in a field so event handlers and other code in the class can
' reach it. A shared pair of fields can keep one default instance of the form for the whole type.
' Option Strict Off allows late binding and implicit narrowing conversions, so type mismatches in
' such code show up only at run time.
Option Strict Off
Option Explicit On

Partial Friend Class frmMainProfessional
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Holds non-visual components in a container, the usual Windows Forms way to dispose them with
    ''' the form; it stays Nothing until assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Declared Public and without WithEvents, so no Handles clause can bind to its events;
    ''' handlers would have to be attached with AddHandler.
    ''' </summary>
    Public MainMenu1 As System.Windows.Forms.MainMenu
    ''' <summary>
    ''' WithEvents lets methods bind to this field's events through Handles clauses. Assigning
    ''' another control to the field moves those handlers to the new object, and setting it to
    ''' Nothing detaches them. This holds for every WithEvents field here.
    ''' </summary>
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents ViewButton As System.Windows.Forms.Button
    Friend WithEvents CommandsImages As System.Windows.Forms.ImageList
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents ListFieldsToConvert As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListNewOutlookFields As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtExtensionPhone As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Three open-file dialogs and a folder browser are kept as separate fields, so each can keep
    ''' its own filter and path settings between uses.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ACT_Field_Context_Menu As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents Outlook_Field_Context_Menu As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ComboConversionType As System.Windows.Forms.ComboBox
    Friend WithEvents frameConvertCalendar As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtGroupSelected As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents SelectGroup As System.Windows.Forms.Button
    Friend WithEvents frameGroupConvert As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents chkConvertSubgroups As System.Windows.Forms.CheckBox
    Friend WithEvents txtGroupID As System.Windows.Forms.TextBox
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Panels appear only when the status bar's ShowPanels is True; otherwise the bar shows its
    ''' Text instead.
    ''' </summary>
    Friend WithEvents InfoPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents txtAdminPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtNotesHeading As System.Windows.Forms.TextBox
    Friend WithEvents txtHistoryHeading As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem49 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem52 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem53 As System.Windows.Forms.MenuItem
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuItem55 As System.Windows.Forms.MenuItem
    Friend WithEvents OpenFileDialog3 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lblCompaniesLabel As System.Windows.Forms.Label
    Friend WithEvents chkNotesHistoryToBodyText As System.Windows.Forms.CheckBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents frameConvertAll As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComboDominantDatabase As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents chkRemoveOutlookWhenDelInACT As System.Windows.Forms.CheckBox
    Friend WithEvents chkRemoveACTWhenDelInOutlook As System.Windows.Forms.CheckBox
    Friend WithEvents chkAddNewOutlookToACT As System.Windows.Forms.CheckBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
#Region "Windows Form Designer generated code "
	''' <summary>
	''' Shared, so one value exists for the class as a whole rather than per form, and any code in
	''' the class can reach it without a form reference.
	''' </summary>
	Private Shared m_vb6FormDefInstance As frmMainProfessional
	Private Shared m_InitializingDefInstance As Boolean
#End Region 

	''' <summary>
	''' Starts at the type defaults: Nothing for the GroupBox and ListViewItem references, False for
	''' each Boolean and 0 for the Short, until code assigns them.
	''' </summary>
	Private Current_Tab_Frame_Selected As System.Windows.Forms.GroupBox
	Private bolCancelConvert As Boolean
	Private bolSettings_Changed As Boolean
	''' <summary>
	''' Public, unlike the Private fields around it, so other code can read or replace the current
	''' items directly; because the class is Friend, that access stops at the assembly.
	''' </summary>
	Public Current_Field_To_Convert As System.Windows.Forms.ListViewItem
	Public Current_Outlook_Item As System.Windows.Forms.ListViewItem
	Public iDateSelection As Short
	Private Current_Conversion_Frame As System.Windows.Forms.GroupBox
	Private bolQueryChanged As Boolean
	Private bolAccessingUsersDatabase As Boolean
	Private bolAccessingDatabaseSettings As Boolean
	Public bolUserSettingsChanged As Boolean
	Public bolDatabaseSettingsChanged As Boolean
    Private bolDisplayingUserInfo As Boolean
    Private bolRestart As Boolean


End Class
