''' <summary>
''' Shows, for one stored user row, which contacts that user's conversion settings would select.
''' List_Selected_Contacts_For_User seeks the user in the "Users" table, logs into the contact
''' database with the admin credentials and database path held on frmMainInterface, and then
''' branches on the stored conversion type. Each branch fills txtSelectionCriteria and passes its
''' filter arguments to List_Selected_2005Contacts, which fills ListContacts. Load must run first,
''' because it copies the conversion-type items from the main form's combo box, and the stored type
''' is applied as an index into that list. Cancel either raises a stop flag for a listing in
''' progress or closes the form.
''' </summary>
Friend Class frmSelectContacts
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' While bolListingContacts is True, Cancel only sets bolStopListingContacts instead of closing
	''' the form.
	''' </summary>
	Dim bolListingContacts As Boolean
	Dim bolStopListingContacts As Boolean
	Dim MyRecordContactID As String
	Dim bolIncludePrivateContacts As Boolean
	''' <summary>
	''' These three flags are loaded from the user row on each call to
	''' List_Selected_Contacts_For_User and passed on when the calendar conversion array is built.
	''' </summary>
	Dim bolIncludePrivateActivites As Boolean
	Dim bolMatchRecordManager As Boolean
	Dim bolRetrievingList As Boolean

#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As frmSelectContacts
	Private Shared m_InitializingDefInstance As Boolean
	''' <summary>
	''' Creates one shared form lazily and creates a new one after the old one is disposed.
	''' m_InitializingDefInstance is True only while that constructor runs. Setting the property to
	''' Nothing makes the next Get build a fresh form.
	''' </summary>
	Public Shared Property DefInstance() As frmSelectContacts
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmSelectContacts()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmSelectContacts)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region

	Private Sub CancelConvert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelConvert.Click
		If bolListingContacts = True Then
			bolStopListingContacts = True
		Else
			Me.Close()
		End If
	End Sub

	''' <summary>
	''' Takes the user's contact item ID and looks it up in the "Users" table. If no row matches,
	''' nothing is shown and control falls through to the cleanup label.
	''' </summary>
	Public Sub List_Selected_Contacts_For_User(ByVal strContactID As String)
        Dim rsUsers As New ADODB.Recordset
        Dim strConvertGroupName As String
        Dim bolConvertGroupSubgroups As Boolean
        Dim strConvertLookupValue As String
        Dim strConvertLookupCompKey As Integer
        Dim strFilterLabel As String = ""
        Dim strConvertLookupMatchKey As String
		' Any runtime error goes to ErrorHandler2, which shows the message and resumes at
		' ErrorHandler so the recordset is still closed. A DBNull in any of the Boolean or String
		' fields read below also ends up there.
		On Error GoTo ErrorHandler2

        Open_Records("Users", ADODB.CursorLocationEnum.adUseServer, "Display User Information 1", rsUsers)
        ' ADO's Seek needs a server-side cursor and a named index, which is why the table is
        ' opened with adUseServer. adSeekFirstEQ moves to the first row whose key equals
        ' strContactID and leaves EOF True when there is none.
        rsUsers.Index = "ACT_Item_ID"
        rsUsers.Seek(strContactID, ADODB.SeekEnum.adSeekFirstEQ)
        If rsUsers.EOF = False Then
            txtUserSelectedID.Text = strContactID

            StatusBar1.Panels(1).Text = "Opening Act Database ..."


            ' The database path is checked before any login attempt. The GoTo skips everything
            ' else but still clears the status text and closes rsUsers.
            If My.Computer.FileSystem.FileExists(frmMainInterface.txtDatabase.Text) = False Then
                MsgBox("Database does not exist in the path. Cannot list.")
                GoTo ErrorHandler
            End If

            bolIncludePrivateContacts = rsUsers.Fields("Convert_Private_Contacts").Value
            bolIncludePrivateActivites = rsUsers.Fields("Include_Private_Activities").Value
            bolMatchRecordManager = rsUsers.Fields("Match_Record_Manager_Field").Value

            Dim ActUserName As String = frmMainInterface.txtAdminUsername.Text
            Dim ActUserPassword As String = frmMainInterface.txtAdminPassword.Text
            Dim myLogin As Login_Record
            myLogin = Act_Login_With_Username_And_Password(ActUserName, ActUserPassword, frmMainInterface.txtDatabase.Text)

            ' A failed login clears the list and resets the count panel to 0. The conversion
            ' settings are never shown in that case.
            If myLogin.bolLoginSuccess = False Then
                MsgBox("Failed to login to the ACT! Database")
                ListContacts.Items.Clear()
                StatusBar1.Panels(0).Text = "Total Contacts: 0"
            Else
                ' New credentials from the login are written back to the user row, with the
                ' password encrypted. This has to happen while rsUsers is still open, because every
                ' branch below closes it.
                If myLogin.bolLoginPasswordChanged Then
                    rsUsers.Fields("UsernameLogin").Value = myLogin.strUsername
                    rsUsers.Fields("Password").Value = Our_License_Manager.VBarEncrypt(myLogin.strPassword)
                    rsUsers.Update()
                End If

                ' The selection is reset to -1 first, so the next assignment is a change even when
                ' the stored type equals the current selection. A stored value outside the items
                ' copied in Load raises an error and goes to the error handler.
                ComboConversionType.SelectedIndex = -1
                ComboConversionType.SelectedIndex = rsUsers.Fields("Conversion_Type").Value

                Dim strPrivateRecords As String
                Dim bolListPrivateRecords As Boolean
                Dim strMatchRecordManager As String

                ' bolListPrivateRecords comes from the same field as bolIncludePrivateContacts and
                ' is passed to every listing call below. For example, a stored True gives the line
                ' "Include Private Records: True" and passes True.
                If rsUsers.Fields("Convert_Private_Contacts").Value = False Then
                    strPrivateRecords = "Include Private Records: False"
                    bolListPrivateRecords = False
                Else
                    strPrivateRecords = "Include Private Records: True"
                    bolListPrivateRecords = True
                End If

                If rsUsers.Fields("Match_Record_Manager_Field").Value = False Then
                    strMatchRecordManager = "Match Record Manager: False"
                Else
                    strMatchRecordManager = "Match Record Manager: True"
                End If

                ' Each case is matched against a ContactFilterType value. Each case closes rsUsers
                ' only after reading every field it needs.
                Select Case ComboConversionType.SelectedIndex
                    Case ContactFilterType.ConvertAllContacts
                        txtSelectionCriteria.Text = "Synchronize All" & vbNewLine & strPrivateRecords & vbNewLine & strMatchRecordManager

                        rsUsers.Close()

                        'Display Selected Contacts
                        List_Selected_2005Contacts(ContactFilterType.ConvertAllContacts, "", ActUserName, ActUserPassword, "", "", LookupComparer.Field_Value, "", bolListPrivateRecords, "", "")

                    ' The calendar case first builds the conversion array from the ID stored in
                    ' txtUserSelectedID and the three private or manager flags, and only then
                    ' lists the contacts.
                    Case ContactFilterType.ConvertCalendarOnly
                        Dim bolIncludeRecordsWithCalendar As Boolean
                        bolIncludeRecordsWithCalendar = True

                        rsUsers.Close()

                        txtSelectionCriteria.Text = "Synchronize Calendar Only Contacts." & vbNewLine & strPrivateRecords & vbNewLine & strMatchRecordManager
                        'Create the conversion array of contacts with calendar only
                        Call Create_Calendar_Conversion_Array(txtUserSelectedID.Text, bolIncludePrivateActivites, bolIncludePrivateContacts, bolMatchRecordManager)

                        'Display Selected Contacts
                        List_Selected_2005Contacts(ContactFilterType.ConvertCalendarOnly, strFilterLabel, ActUserName, ActUserPassword, "", "", LookupComparer.Field_Value, "", bolListPrivateRecords, "", "")

                    Case ContactFilterType.ConvertGroupsOnly
                        ' Every field a branch needs has to be read before rsUsers is closed,
                        ' because closed recordset fields cannot be read.
                        strConvertGroupName = rsUsers.Fields("Conversion_Group_ID").Value
                        ' An empty group ID stops this branch with a prompt naming the admin
                        ' username, and the list is left empty. No listing call is made.
                        If strConvertGroupName.Length = 0 Then
                            MsgBox("Please set the group name for the user: " & ActUserName)
                            txtSelectionCriteria.Text = "Group name not set for group conversion."
                            rsUsers.Close()
                            ListContacts.Items.Clear()
                        Else
                            ' The subgroup flag is passed as an extra trailing argument that only
                            ' this case supplies.
                            bolConvertGroupSubgroups = rsUsers.Fields("Conversion_Group_Subgroups").Value
                            txtSelectionCriteria.Text = "Group: " & rsUsers.Fields("Conversion_Group_Name").Value & vbNewLine & strPrivateRecords & vbNewLine & strMatchRecordManager
                            rsUsers.Close()

                            ListContacts.Items.Clear()
                            'Display Selected Contacts
                            List_Selected_2005Contacts(ContactFilterType.ConvertGroupsOnly, strFilterLabel, ActUserName, ActUserPassword, strConvertGroupName, "", LookupComparer.Field_Value, "", bolListPrivateRecords, "", "", bolConvertGroupSubgroups)
                        End If

                    Case ContactFilterType.ConvertOnlyPrivate
                        txtSelectionCriteria.Text = "Synchronize Private contacts only."
                        rsUsers.Close()

                        ListContacts.Items.Clear()
                        'Display Selected Contacts
                        List_Selected_2005Contacts(ContactFilterType.ConvertOnlyPrivate, strFilterLabel, ActUserName, ActUserPassword, "", "", LookupComparer.Field_Value, "", bolListPrivateRecords, "", "")

                    ' The stored filename is used as the source file path. The file's existence is
                    ' checked only after the recordset is closed.
                    Case ContactFilterType.ConvertFromFile
                        Dim strConvertFromFilename As String

                        strConvertFromFilename = Check_For_DBNull_String_With_Value(rsUsers.Fields("Convert_Filename_File").Value)
                        txtSelectionCriteria.Text = "Synchronization of Contacts from File: " & strConvertFromFilename

                        Close_Records(rsUsers)
                        ListContacts.Items.Clear()

                        If System.IO.File.Exists(strConvertFromFilename) = True Then
                            'Display Selected Contacts
                            List_Selected_2005Contacts(ContactFilterType.ConvertFromFile, strFilterLabel, ActUserName, ActUserPassword, "", "", LookupComparer.Field_Value, "", bolListPrivateRecords, "", strConvertFromFilename)
                        Else
                            ' When the file is missing, the criteria box reports the failure and
                            ' the list stays empty.
                            txtSelectionCriteria.Text = "Synchronization FAILED of Contacts from File: " & strConvertFromFilename & ". FILE NOT FOUND."
                        End If

                    Case ContactFilterType.ConvertFromLookup
                        ' The lookup case reads four settings: the field ID to match, the value,
                        ' an integer comparer code and the field type. All four go to the listing
                        ' call in place of the Field_Value comparer and the empty strings the
                        ' other cases use.
                        strConvertLookupMatchKey = rsUsers.Fields("Convert_Lookup_ACT_Field_ID").Value
                        strConvertLookupValue = rsUsers.Fields("Convert_Lookup_Field_Value").Value
                        strConvertLookupCompKey = rsUsers.Fields("Convert_Lookup_Comparer").Value
                        Dim Convert_Lookup_ACT_Field_Type As String
                        Convert_Lookup_ACT_Field_Type = rsUsers.Fields("Convert_Lookup_ACT_Field_Type").Value

                        txtSelectionCriteria.Text = "Synchronization of Lookup."
                        rsUsers.Close()

                        ListContacts.Items.Clear()
                        'Display Selected Contacts
                        List_Selected_2005Contacts(ContactFilterType.ConvertFromLookup, strFilterLabel, ActUserName, ActUserPassword, "", strConvertLookupMatchKey, strConvertLookupCompKey, strConvertLookupValue, bolListPrivateRecords, Convert_Lookup_ACT_Field_Type, "")

                    ' Both this case and the unsupported-type case only set the message and clear
                    ' the list.
                    Case ContactFilterType.DonotConvert
                        txtSelectionCriteria.Text = "No Contact Sync Selected."
                        rsUsers.Close()
                        ListContacts.Items.Clear()

                    Case Else
                        txtSelectionCriteria.Text = "This filtering selection is not supported for viewing (Yet)."
                        rsUsers.Close()
                        ListContacts.Items.Clear()

                End Select
            End If

        End If

' The normal path also falls through to this label. The status text is cleared and Close_Records
' runs after every branch, including the ones that already closed rsUsers.
ErrorHandler:
        ' Close_Records runs after every path, so it also receives recordsets that a branch has
        ' already closed.
        StatusBar1.Panels(1).Text = ""
        Close_Records(rsUsers)
        Exit Sub

ErrorHandler2:
        MsgBox("Error on List Selected Contacts for User. Error: " & Err.Description)
        ' Resume clears the error and continues at the cleanup label.
        Resume ErrorHandler

    End Sub

	''' <summary>
	''' Shows ListContacts and hides ListContacts2. Under a temporary license, an eval quota of zero
	''' or less is reported in the status bar. The combo items are copied as strings in the same
	''' order as the main form's, so a stored Conversion_Type index selects the matching entry.
	''' </summary>
	Private Sub frmSelectContacts_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim LoopC As Integer
		On Error GoTo ErrorHandler2
		Me.ListContacts.Visible = True
		Me.ListContacts2.Visible = False

		Me.Visible = True
		If bolTemporary_License = True Then
			If Our_License_Manager.Counter_Remain <= 0 Then
				StatusBar1.Panels(0).Text = "No eval convert quota left!"
			End If
		End If

        ComboConversionType.Items.Clear()
		For LoopC = 0 To frmMainInterface.ComboConversionType.Items.Count - 1
			ComboConversionType.Items.Add(frmMainInterface.ComboConversionType.Items(LoopC).ToString)
		Next LoopC

ErrorHandler: 
		Exit Sub
ErrorHandler2: 
		MsgBox("Error on Form Load. Error: " & Err.Description)
		Resume ErrorHandler
	End Sub

    ''' <summary>
    ''' Hands focus back to the main form. On Error Resume Next ignores any failure to activate it.
    ''' </summary>
    Private Sub frmSelectContacts_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        On Error Resume Next

        frmMainInterface.Activate()

    End Sub

	Private Sub txtSelectionCriteria_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSelectionCriteria.TextChanged

	End Sub

	Private Sub ListUsers_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

	End Sub

	''' <summary>
	''' Writes one line per entry in ListContacts, covering all items and not only the selected
	''' ones. Each line holds the second field of the item's coded Tag string, as returned by
	''' Get_Item_From_Coded_String.
	''' </summary>
	Private Sub ExportContactGUIDsToFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim fs As System.IO.FileStream
        Dim SelectedList As System.Windows.Forms.ListViewItem
        Dim SaveFileDialog1 As New System.Windows.Forms.SaveFileDialog
        Dim tmpDBFilePath As String
        Dim sw As System.IO.StreamWriter
        On Error GoTo ErrorHandler2
        SaveFileDialog1.Title = "Select Destination File"
        SaveFileDialog1.ShowDialog()

        ' Cancelling the dialog leaves FileName empty, so the method exits without creating a
        ' file.
        If SaveFileDialog1 Is Nothing OrElse SaveFileDialog1.FileName = "" Then Exit Sub
        tmpDBFilePath = SaveFileDialog1.FileName

        ' FileMode.Create overwrites an existing file of that name.
        fs = New IO.FileStream(tmpDBFilePath, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.Delete)
        sw = New IO.StreamWriter(fs)

        For Each SelectedList In ListContacts.Items
            Dim strRecordID As String
            strRecordID = Get_Item_From_Coded_String(CStr(SelectedList.Tag), 2)
            sw.WriteLine(strRecordID)
        Next SelectedList
        sw.Close()
        fs.Close()
        ' The count in the message is the number of items in ListContacts, which equals the number
        ' of lines written.
        MsgBox("Done exporting the GUID's for " & ListContacts.Items.Count & " Contacts.")

ErrorHandler:
        Exit Sub
ErrorHandler2:
        MsgBox("Error on writing to file: " & tmpDBFilePath & "Error: " & Err.Description)
        ' On error the stream is closed before control resumes at the exit label.
        If fs IsNot Nothing Then fs.Close()
        Resume ErrorHandler

    End Sub

	Private Sub ListContacts_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListContacts.ItemActivate

	End Sub

	Private Sub ListContacts_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles ListContacts.ItemSelectionChanged

	End Sub

	Private Sub ListContacts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListContacts.SelectedIndexChanged

	End Sub

	Private Sub ToolsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)

	End Sub

End Class
