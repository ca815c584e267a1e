Imports System.Net
Imports System.Net.Sockets
''' <summary>
''' TCP client socket with the events and members of the VB6 Winsock control that
''' ssrvTCPClientText2 uses. The socket works asynchronously; every event is raised on the thread
''' of SyncForm through BeginInvoke. CtlState follows VB6 sckState: 0 closed, 6 connecting,
''' 7 connected, 8 closing (peer closed), 9 error.
''' </summary>
Friend Class cWinsock
    Public Event CloseEvent()
    Public Event ConnectEvent()
    Public Event DataArrival(ByVal bytestotal As Integer)
    Public Event SendComplete()
    Public Event SendProgress(ByVal bytessent As Integer, ByVal bytesremaining As Integer)
    Public Event ErrorEvent(ByVal Number As Integer, ByVal Description As String, ByVal Scode As Long, ByVal Source As String, ByVal HelpFile As String, ByVal HelpContext As Long, ByVal CancelDisplay As Boolean)

    Public RemoteHost As String
    Public RemotePort As Integer
    ''' <summary>
    ''' Post raises every event through this form's BeginInvoke, so handlers run on its UI thread in
    ''' the order the socket callbacks queued them.
    ''' </summary>
    Private mSync As Form
    Private sock As Socket
    Private mState As Short
    ''' <summary>
    ''' A single receive buffer is reused for every read. This works because the next BeginReceive
    ''' starts only after the previous chunk has been copied into rxData. Each DataArrival therefore
    ''' reports at most 8192 bytes.
    ''' </summary>
    Private rxBuffer(8191) As Byte
    ' Received bytes not yet taken by GetData.
    Private rxData As New System.IO.MemoryStream

    Public Sub New(ByVal SyncForm As Form)
        mSync = SyncForm
    End Sub

    Public ReadOnly Property CtlState() As Short
        Get
            Return mState
        End Get
    End Property

    Public ReadOnly Property RemoteHostIP() As String
        Get
            Try
                ' When there is no socket, or it is not connected, the cast or endpoint access
                ' throws, and the catch returns "".
                Return CType(sock.RemoteEndPoint, IPEndPoint).Address.ToString
            Catch
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property LocalPort() As Integer
        Get
            Try
                Return CType(sock.LocalEndPoint, IPEndPoint).Port
            Catch
                Return 0
            End Try
        End Get
    End Property

    Public ReadOnly Property LocalIP() As String
        Get
            Try
                Return CType(sock.LocalEndPoint, IPEndPoint).Address.ToString
            Catch
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property LocalHostName() As String
        Get
            Return Dns.GetHostName
        End Get
    End Property

    ''' <summary>
    ''' Connects to RemoteHost:RemotePort; ConnectEvent or ErrorEvent follows.
    ''' </summary>
    Public Sub mConnect()
        ' Closing first replaces sock, so late callbacks of an earlier socket fail the s IsNot
        ' sock test and are ignored.
        mClose()
        Dim s As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        sock = s
        mState = 6
        Try
            s.BeginConnect(RemoteHost, RemotePort, AddressOf ConnectDone, s)
        Catch ex As Exception
            Failed(s, ex)
        End Try
    End Sub

    Public Sub mClose()
        Dim s As Socket = sock
        ' sock is cleared before Close. Callbacks that the Close aborts then reach Failed with a
        ' stale socket and raise no ErrorEvent.
        sock = Nothing
        mState = 0
        SyncLock rxData
            rxData.SetLength(0)
        End SyncLock
        If s IsNot Nothing Then s.Close()
    End Sub

    Public Sub SendData(ByVal Data As String)
        ' Encoding.ASCII turns any character above 127 into "?".
        Dim b() As Byte = System.Text.Encoding.ASCII.GetBytes(Data)
        Dim s As Socket = sock
        Try
            ' With no socket, s is Nothing and the call throws. Failed drops that case, so nothing
            ' is sent and no event is raised.
            s.BeginSend(b, 0, b.Length, SocketFlags.None, AddressOf SendDone, s)
        Catch ex As Exception
            Failed(s, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns every byte received since the last call as a Byte array (empty when none).
    ''' </summary>
    Public Sub GetData(ByRef Data As Object)
        SyncLock rxData
            ' The lock keeps ReceiveDone from appending between ToArray and SetLength, so no
            ' received byte is lost or handed out twice.
            Data = rxData.ToArray
            rxData.SetLength(0)
        End SyncLock
    End Sub

    Public Sub Dispose()
        mClose()
    End Sub

    Private Sub ConnectDone(ByVal ar As IAsyncResult)
        Dim s As Socket = ar.AsyncState
        Try
            ' EndConnect is called even for a replaced socket so that the operation completes.
            ' Only the current socket goes on to state 7.
            s.EndConnect(ar)
            If s IsNot sock Then Exit Sub
            mState = 7
            ' ConnectEvent is queued before receiving starts, so every DataArrival for this
            ' connection reaches the UI after it.
            Post(Sub() RaiseEvent ConnectEvent())
            s.BeginReceive(rxBuffer, 0, rxBuffer.Length, SocketFlags.None, AddressOf ReceiveDone, s)
        Catch ex As Exception
            Failed(s, ex)
        End Try
    End Sub

    Private Sub ReceiveDone(ByVal ar As IAsyncResult)
        Dim s As Socket = ar.AsyncState
        Try
            Dim n As Integer = s.EndReceive(ar)
            If s IsNot sock Then Exit Sub
            ' Zero bytes means the peer closed its side. Receiving stops, but the socket stays
            ' open until mClose.
            If n = 0 Then
                mState = 8
                Post(Sub() RaiseEvent CloseEvent())
                Exit Sub
            End If
            SyncLock rxData
                rxData.Write(rxBuffer, 0, n)
            End SyncLock
            ' n counts only this chunk. GetData may return more bytes if earlier chunks were not
            ' yet taken.
            Post(Sub() RaiseEvent DataArrival(n))
            s.BeginReceive(rxBuffer, 0, rxBuffer.Length, SocketFlags.None, AddressOf ReceiveDone, s)
        Catch ex As Exception
            Failed(s, ex)
        End Try
    End Sub

    Private Sub SendDone(ByVal ar As IAsyncResult)
        Dim s As Socket = ar.AsyncState
        Try
            Dim n As Integer = s.EndSend(ar)
            If s IsNot sock Then Exit Sub
            ' One send is reported as fully done: progress with nothing remaining, then
            ' SendComplete.
            Post(Sub()
                     RaiseEvent SendProgress(n, 0)
                     RaiseEvent SendComplete()
                 End Sub)
        Catch ex As Exception
            Failed(s, ex)
        End Try
    End Sub

    ' Errors of a socket that was closed or replaced meanwhile are dropped.
    Private Sub Failed(ByVal s As Socket, ByVal ex As Exception)
        If s Is Nothing Or s IsNot sock Then Exit Sub
        mState = 9
        Dim nr As Integer = 0
        ' For socket errors the Winsock error code is passed on; any other exception gives Number
        ' 0.
        If TypeOf ex Is SocketException Then nr = CType(ex, SocketException).ErrorCode
        Post(Sub() RaiseEvent ErrorEvent(nr, ex.Message, 0, "cWinsock", "", 0, False))
    End Sub

    Private Sub Post(ByVal d As MethodInvoker)
        Try
            ' BeginInvoke throws when the form has no handle. The event is then lost silently.
            mSync.BeginInvoke(d)
        Catch
        End Try
    End Sub
End Class
