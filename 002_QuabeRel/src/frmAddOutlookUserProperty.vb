' A form for adding a user-defined Outlook field. It rejects names with forbidden characters,
' stops on names that already exist, and calls Add_Outlook_Field with a type code chosen from the
' combo box. It then saves the name and the same code as a new row in the Outlook_Fields
' recordset. A shared default instance lets callers reach one form without creating it, and the
' constructor and DefInstance coordinate through an initializing flag.
Option Strict Off
Option Explicit On
Imports ADODB
Friend Class frmAddOutlookUserProperty
    Inherits System.Windows.Forms.Form

    Private Shared m_vb6FormDefInstance As frmAddOutlookUserProperty
    ''' <summary>
    ''' True only while the DefInstance getter is constructing a form, so the constructor registers
    ''' that new form as the default instance.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    ' Outside DefInstance, a new form becomes the default only if this form type
                    ' holds the assembly's entry point; any reflection exception is swallowed.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        InitializeComponent()
    End Sub

    Public Shared Property DefInstance() As frmAddOutlookUserProperty
        Get
            ' A closed form is disposed, so the next access builds a fresh instance instead of
            ' returning the dead one.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmAddOutlookUserProperty()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmAddOutlookUserProperty)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub CancelUserField_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelUserField.Click

        Me.Close()

    End Sub

    Private Sub CreateUserfield_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CreateUserfield.Click

        Dim Outlook_Fields As Recordset = New Recordset
        Dim tQuery As String

        On Error GoTo Err_Handler

        ' Rejects names containing [, ], _ or # before any recordset is opened; an empty name
        ' passes here and then does nothing at the length check.
        If InStr(txtOutlookUserField.Text, "[") > 0 Or InStr(txtOutlookUserField.Text, "]") > 0 Or InStr(txtOutlookUserField.Text, "_") > 0 Or InStr(txtOutlookUserField.Text, "#") > 0 Then
            MsgBox("Error: Outlook User Defined Fields may not have a [, ], _, or # in the field name." & vbCrLf & "Enter a different field name.")
            Exit Sub
        End If

        If Len(txtOutlookUserField.Text) > 0 Then

            If Check_If_Outlook_Field_Exists(txtOutlookUserField.Text) = True Then
                MsgBox("A field with that name already exists.")
                Exit Sub
            End If

            Open_Records("Outlook_Fields", CursorLocationEnum.adUseClient, "Create User Field:1", Outlook_Fields)
            ' Moving to the first row makes the forward Find scan the whole recordset.
            If Not Outlook_Fields.BOF Then Outlook_Fields.MoveFirst()

            tQuery = "Outlook_Field = " & Search_String_Quote_Fixer(txtOutlookUserField.Text)
            Outlook_Fields.Find(tQuery,  , SearchDirectionEnum.adSearchForward)

            ' EOF after Find means no row matched the name, so a new row is added.
            If Outlook_Fields.EOF Then
                Outlook_Fields.AddNew()
                Outlook_Fields.Fields("Outlook_Field").Value = txtOutlookUserField.Text
                ' Each type maps to one code, sent both to Outlook and to the Outlook_Field_Type
                ' column; for example "Number" calls Add_Outlook_Field(name, 3, True) and stores
                ' 3.
                Select Case ComboUserFieldType.Text
                    Case "String"
                        Add_Outlook_Field(txtOutlookUserField.Text, 1, True)
                        Outlook_Fields.Fields("Outlook_Field_Type").Value = 1
                        MsgBox("Field " & txtOutlookUserField.Text & " added to Outlook User fields.")
                        txtOutlookUserField.Text = ""
                    Case "Date/Time"
                        Add_Outlook_Field(txtOutlookUserField.Text, 5, True)
                        Outlook_Fields.Fields("Outlook_Field_Type").Value = 5
                        MsgBox("Field " & txtOutlookUserField.Text & " added to Outlook User fields.")
                        txtOutlookUserField.Text = ""
                    Case "Number"
                        Add_Outlook_Field(txtOutlookUserField.Text, 3, True)
                        Outlook_Fields.Fields("Outlook_Field_Type").Value = 3
                        MsgBox("Field " & txtOutlookUserField.Text & " added to Outlook User fields.")
                        txtOutlookUserField.Text = ""
                    ' For an unrecognised type, the pending new row is never passed to Update
                    ' before the recordset is closed.
                    Case Else
                        MsgBox("Invalid Type Chosen")
                        Close_Records(Outlook_Fields)
                        Exit Sub
                End Select
                ' Update writes the new row, and Requery reloads the recordset.
                Outlook_Fields.Update()
                Outlook_Fields.Requery()
            Else
                MsgBox("The field " & txtOutlookUserField.Text & " already exists.")
                txtOutlookUserField.Text = ""
            End If

            Close_Records(Outlook_Fields)
        End If
Exit_Handler:
        Exit Sub
Err_Handler:
        ' Any runtime error in the handler lands here, so the recordset is closed before the
        ' message is shown.
        Close_Records(Outlook_Fields)

        MsgBox("Error on adding Outlook Field. Error: " & Err.Description)
        ' Resume clears the error state before the exit at Exit_Handler.
        Resume Exit_Handler

    End Sub
End Class
