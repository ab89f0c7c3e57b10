''' <summary>
''' Asks again for the ACT! username and password after a failed login; the caller reads
''' txtUsername and txtPassword when it closes. Cancel leaves them empty.
''' </summary>
Public Class frmValidateUser

    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing AndAlso m_InitializingDefInstance Then
            m_vb6FormDefInstance = Me
        End If
        InitializeComponent()
    End Sub

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As frmValidateUser
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmValidateUser
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmValidateUser()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmValidateUser)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        txtUsername.Text = ""
        txtPassword.Text = ""
        Me.Close()
    End Sub

End Class
