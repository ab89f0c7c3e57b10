<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectContacts
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents CancelConvert As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents ListContacts As System.Windows.Forms.ListView
	Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
	Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
	Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ListContacts2 As System.Windows.Forms.ListView
	Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
	Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents ComboConversionType As System.Windows.Forms.ComboBox
	Friend WithEvents txtSelectionCriteria As System.Windows.Forms.TextBox
	Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
	Friend WithEvents txtUserSelectedID As System.Windows.Forms.TextBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectContacts))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.ComboConversionType = New System.Windows.Forms.ComboBox
		Me.CancelConvert = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.ListContacts = New System.Windows.Forms.ListView
		Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
		Me.StatusBar1 = New System.Windows.Forms.StatusBar
		Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
		Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
		Me.ListContacts2 = New System.Windows.Forms.ListView
		Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
		Me.txtUserSelectedID = New System.Windows.Forms.TextBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.txtSelectionCriteria = New System.Windows.Forms.TextBox
		Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
		CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ComboConversionType
		'
		Me.ComboConversionType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
		Me.ComboConversionType.Items.AddRange(New Object() {"Process All Contacts", "Process Only Contacts With Calendar", "Process Group", "Process Only Private Contacts", "Process Only Meetings/Todos/Calls", "Process Contacts From A File", "Process Contacts from a Lookup", "Do Not Process Contacts"})
		Me.ComboConversionType.Location = New System.Drawing.Point(9, 52)
		Me.ComboConversionType.Name = "ComboConversionType"
		Me.ComboConversionType.Size = New System.Drawing.Size(176, 22)
		Me.ComboConversionType.TabIndex = 197
		Me.ToolTip1.SetToolTip(Me.ComboConversionType, "Select contact filtering options")
		'
		'CancelConvert
		'
		Me.CancelConvert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CancelConvert.BackColor = System.Drawing.SystemColors.Control
		Me.CancelConvert.Cursor = System.Windows.Forms.Cursors.Default
		Me.CancelConvert.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CancelConvert.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CancelConvert.Location = New System.Drawing.Point(523, 448)
		Me.CancelConvert.Name = "CancelConvert"
		Me.CancelConvert.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CancelConvert.Size = New System.Drawing.Size(69, 23)
		Me.CancelConvert.TabIndex = 2
		Me.CancelConvert.Text = "Close"
		Me.CancelConvert.UseVisualStyleBackColor = False
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(218, 9)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(349, 33)
		Me.Label1.TabIndex = 4
		Me.Label1.Text = "Contacts To Be Synchronized"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'ListContacts
		'
		Me.ListContacts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ListContacts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
		Me.ListContacts.FullRowSelect = True
		Me.ListContacts.Location = New System.Drawing.Point(191, 52)
		Me.ListContacts.Name = "ListContacts"
		Me.ListContacts.Size = New System.Drawing.Size(392, 384)
		Me.ListContacts.Sorting = System.Windows.Forms.SortOrder.Ascending
		Me.ListContacts.TabIndex = 5
		Me.ListContacts.UseCompatibleStateImageBehavior = False
		Me.ListContacts.View = System.Windows.Forms.View.Details
		'
		'ColumnHeader1
		'
		Me.ColumnHeader1.Text = "Name"
		Me.ColumnHeader1.Width = 198
		'
		'ColumnHeader2
		'
		Me.ColumnHeader2.Text = "Company"
		Me.ColumnHeader2.Width = 192
		'
		'StatusBar1
		'
		Me.StatusBar1.Location = New System.Drawing.Point(0, 477)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2})
		Me.StatusBar1.ShowPanels = True
		Me.StatusBar1.Size = New System.Drawing.Size(595, 22)
		Me.StatusBar1.SizingGrip = False
		Me.StatusBar1.TabIndex = 7
		Me.StatusBar1.Text = "StatusBar1"
		'
		'StatusBarPanel1
		'
		Me.StatusBarPanel1.Name = "StatusBarPanel1"
		Me.StatusBarPanel1.Width = 400
		'
		'StatusBarPanel2
		'
		Me.StatusBarPanel2.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
		Me.StatusBarPanel2.Name = "StatusBarPanel2"
		Me.StatusBarPanel2.Width = 195
		'
		'ListContacts2
		'
		Me.ListContacts2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4})
		Me.ListContacts2.Location = New System.Drawing.Point(200, 52)
		Me.ListContacts2.Name = "ListContacts2"
		Me.ListContacts2.Size = New System.Drawing.Size(388, 384)
		Me.ListContacts2.TabIndex = 8
		Me.ListContacts2.UseCompatibleStateImageBehavior = False
		Me.ListContacts2.View = System.Windows.Forms.View.Details
		'
		'ColumnHeader3
		'
		Me.ColumnHeader3.Text = "Company"
		Me.ColumnHeader3.Width = 198
		'
		'ColumnHeader4
		'
		Me.ColumnHeader4.Text = "Name"
		Me.ColumnHeader4.Width = 192
		'
		'txtUserSelectedID
		'
		Me.txtUserSelectedID.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtUserSelectedID.Location = New System.Drawing.Point(285, 449)
		Me.txtUserSelectedID.Name = "txtUserSelectedID"
		Me.txtUserSelectedID.Size = New System.Drawing.Size(160, 22)
		Me.txtUserSelectedID.TabIndex = 9
		Me.txtUserSelectedID.Visible = False
		'
		'Label3
		'
		Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.Location = New System.Drawing.Point(6, 29)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(128, 20)
		Me.Label3.TabIndex = 12
		Me.Label3.Text = "Contact Filter"
		'
		'txtSelectionCriteria
		'
		Me.txtSelectionCriteria.Location = New System.Drawing.Point(9, 80)
		Me.txtSelectionCriteria.Multiline = True
		Me.txtSelectionCriteria.Name = "txtSelectionCriteria"
		Me.txtSelectionCriteria.Size = New System.Drawing.Size(176, 120)
		Me.txtSelectionCriteria.TabIndex = 198
		'
		'frmSelectContacts
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(595, 499)
		Me.Controls.Add(Me.txtSelectionCriteria)
		Me.Controls.Add(Me.ComboConversionType)
		Me.Controls.Add(Me.txtUserSelectedID)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.ListContacts)
		Me.Controls.Add(Me.ListContacts2)
		Me.Controls.Add(Me.StatusBar1)
		Me.Controls.Add(Me.CancelConvert)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmSelectContacts"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Select Contacts to Convert"
		CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
