' Stand-in for the Winsock ActiveX control (AxMSWinsockLib.AxWinsock), which is not to be had
' under Mono: a TCP client over System.Net.Sockets with the members the licence activation form
' uses. CtlState follows the control's numbers (0 closed, 6 connecting, 7 connected, 8 closing,
' 9 error). DataArrival and Error are raised from a timer on the thread that made the control, so
' they arrive while the form waits in its DoEvents loops, whether it is shown or not.
Imports System.ComponentModel
Imports System.Net.Sockets
Imports System.Windows.Forms

Namespace AxMSWinsockLib

    Public Class DMSWinsockControlEvents_DataArrivalEvent
        Public bytesTotal As Integer
        Public Sub New(ByVal bytesTotal As Integer)
            Me.bytesTotal = bytesTotal
        End Sub
    End Class

    Public Class DMSWinsockControlEvents_ErrorEvent
        Public number As Short
        Public description As String
        Public Sub New(ByVal number As Short, ByVal description As String)
            Me.number = number
            Me.description = description
        End Sub
    End Class

    Public Delegate Sub DMSWinsockControlEvents_DataArrivalEventHandler(ByVal sender As Object, ByVal e As DMSWinsockControlEvents_DataArrivalEvent)
    Public Delegate Sub DMSWinsockControlEvents_ErrorEventHandler(ByVal sender As Object, ByVal e As DMSWinsockControlEvents_ErrorEvent)

    Public Class AxWinsock
        Inherits Control
        Implements ISupportInitialize

        Public Event DataArrival As DMSWinsockControlEvents_DataArrivalEventHandler
        Public Event [Error] As DMSWinsockControlEvents_ErrorEventHandler

        Private WithEvents Poll As New Timer With {.Interval = 50}
        Private Client As Socket
        Private Connecting As IAsyncResult
        Private Received As String = ""
        Private iState As Short

        Public Property RemoteHost As String
        Public Property RemotePort As Integer
        ''' <summary>
        ''' The value is only stored; nothing here reads it, whereas AxHost applies it to the
        ''' control.
        ''' </summary>
        Public Property OcxState As AxHost.State

        Public Sub New()
            Visible = False
        End Sub

        Public ReadOnly Property CtlState As Short
            Get
                Return iState
            End Get
        End Property

        Public Sub Connect(ByVal host As Object, ByVal port As Object)
            Close()
            RemoteHost = host
            RemotePort = port
            Client = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            iState = 6
            Poll.Start()
            Try
                Connecting = Client.BeginConnect(RemoteHost, RemotePort, Nothing, Nothing)
            Catch ex As SocketException
                Failed(ex)
            End Try
        End Sub

        Public Sub Close()
            Poll.Stop()
            If Client IsNot Nothing Then Client.Close()
            Client = Nothing
            Received = ""
            iState = 0
        End Sub

        Public Sub SendData(ByVal data As Object)
            ' With no open connection Client is Nothing, so this throws a NullReferenceException,
            ' whereas the Winsock control reports a wrong-state error.
            Client.Send(Latin1.GetBytes(CStr(data)))
        End Sub

        ''' <summary>
        ''' The type argument is ignored, so data is always a String, whereas the Winsock control
        ''' converts to the requested type, such as a byte array.
        ''' </summary>
        Public Sub GetData(ByRef data As Object, Optional ByVal type As Object = Nothing, Optional ByVal maxLen As Object = Nothing)
            Dim iLength As Integer = Received.Length
            If maxLen IsNot Nothing AndAlso CInt(maxLen) < iLength Then iLength = CInt(maxLen)
            data = Received.Substring(0, iLength)
            Received = Received.Substring(iLength)
        End Sub

        Private Sub Poll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Poll.Tick
            Try
                If iState = 6 AndAlso Connecting IsNot Nothing AndAlso Connecting.IsCompleted Then
                    Client.EndConnect(Connecting)
                    iState = 7
                ElseIf iState = 7 AndAlso Client.Poll(0, SelectMode.SelectRead) Then
                    Dim buffer(Client.Available - 1) As Byte
                    If buffer.Length = 0 Then
                        ' Here the peer has closed the connection: the state becomes 8 but no
                        ' Close event is raised, unlike the Winsock control.
                        iState = 8
                    Else
                        Client.Receive(buffer)
                        Received &= Latin1.GetString(buffer)
                        RaiseEvent DataArrival(Me, New DMSWinsockControlEvents_DataArrivalEvent(buffer.Length))
                    End If
                End If
            Catch ex As SocketException
                Failed(ex)
            End Try
        End Sub

        Private Sub Failed(ByVal ex As SocketException)
            Poll.Stop()
            iState = 9
            RaiseEvent [Error](Me, New DMSWinsockControlEvents_ErrorEvent(CShort(ex.ErrorCode), ex.Message))
        End Sub

        Private Shared ReadOnly Property Latin1 As System.Text.Encoding
            Get
                Return System.Text.Encoding.GetEncoding(28591)
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
