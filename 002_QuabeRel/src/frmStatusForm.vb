''' <summary>
''' A status window with one shared default instance that hides rather than closes. DefInstance
''' builds a new form when none is stored or the stored one is disposed, raising the initializing
''' flag so the constructor records itself as that instance. The stop picture sets the shared cancel
''' flag after a Yes answer.
''' </summary>
Friend Class frmStatusForm

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As frmStatusForm
    Private Shared m_InitializingDefInstance As Boolean

    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    ' Outside DefInstance, a new form becomes the default only when its type
                    ' declares the assembly's entry point, and any failure of that check is
                    ' ignored.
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

    Public Shared Property DefInstance() As frmStatusForm
        Get
            ' A closed and disposed form is replaced, so callers never get a disposed instance.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmStatusForm()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmStatusForm)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    Private Sub PictureStop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PictureStop.Click
        Dim answer As DialogResult
        answer = MsgBox("Do you want to cancel the conversion?", MsgBoxStyle.YesNo)
        If answer = MsgBoxResult.Yes Then
            bolCancelConversion = True
        End If
    End Sub

    Private Sub frmStatusForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Hide()
    End Sub

    Private Sub CloseStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseStatus.Click
        ' Hiding keeps the same instance for reuse.
        Me.Hide()
    End Sub
End Class
