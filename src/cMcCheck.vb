''' <summary>
''' Second UDP channel of a connection: the supervisor ("MC") of the unit at UDP port MC_PORT.
''' Datagrams (byte 0 = type):
'''   to the unit:   01 = state poll (once a second while Enabled);
'''                  02 id = command, id 1 restart, 2 clear the filesystem and restart.
'''   from the unit: 01 state n3 n2 n1 n0 = state (1 running, 2 restarted by the watchdog) and
'''                  restart count (UInt32 big-endian);
'''                  02 id code = answer to command id, code 1 = done.
''' A new restart count raises ControllerRestart, a new state ControllerStateChanged (both only
''' after the first answer since Enabled was set). A command unanswered for MC_TIMEOUT seconds
''' raises CommandResponse with TimeOut True.
''' </summary>
Friend Class cMcCheck
    Public Event ControllerRestart()
    Public Event ControllerStateChanged(ByVal NewState As Integer)
    Public Event CommandResponse(ByVal CommandID As Byte, ByVal RespCode As Byte, ByVal TimeOut As Boolean)

    Public Const MC_PORT As Integer = 37126
    Private Const MC_TIMEOUT As Integer = 5
    Public HostName As String
    Private WithEvents udp As cudpClient
    Private WithEvents tmr As New Timer With {.Interval = 1000, .Enabled = True}
    Private mEnabled As Boolean
    Private LastCount As Long = -1
    Private LastState As Integer = -1
    Private PendingCommand As Byte
    Private CommandTime As Integer

    Public Sub New(ByVal SyncForm As Form)
        udp = New cudpClient(SyncForm)
        udp.Bind()
        udp.RemotePort = MC_PORT
    End Sub

    Public Property Enabled() As Boolean
        Get
            Return mEnabled
        End Get
        Set(ByVal Value As Boolean)
            mEnabled = Value
            LastCount = -1
            LastState = -1
        End Set
    End Property

    Public Sub SendRestart()
        SendCommand(1)
    End Sub

    Public Sub SendRestartClear()
        SendCommand(2)
    End Sub

    Private Sub SendCommand(ByVal id As Byte)
        PendingCommand = id
        CommandTime = MC_TIMEOUT
        Send(New Byte() {2, id})
    End Sub

    Private Sub Send(ByVal b() As Byte)
        On Error Resume Next
        If HostName = "" Then Exit Sub
        udp.RemoteHost = HostName
        udp.SendData(b)
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
        If mEnabled Then Send(New Byte() {1})
        If PendingCommand <> 0 Then
            CommandTime = CommandTime - 1
            If CommandTime < 1 Then
                Dim id As Byte = PendingCommand
                PendingCommand = 0
                RaiseEvent CommandResponse(id, 0, True)
            End If
        End If
    End Sub

    Private Sub udp_RawDatagram(ByVal sender As cudpClient, ByVal datagram() As Byte, ByRef handled As Boolean) Handles udp.RawDatagram
        If datagram(0) = 1 And datagram.Length >= 6 And mEnabled Then
            Dim count As Long = ((CLng(datagram(2)) * 256 + datagram(3)) * 256 + datagram(4)) * 256 + datagram(5)
            Dim state As Integer = datagram(1)
            If LastCount >= 0 And count <> LastCount Then RaiseEvent ControllerRestart()
            If LastState >= 0 And state <> LastState Then RaiseEvent ControllerStateChanged(state)
            LastCount = count
            LastState = state
        End If
        If datagram(0) = 2 And datagram.Length >= 3 Then
            If datagram(1) = PendingCommand Then
                PendingCommand = 0
                RaiseEvent CommandResponse(datagram(1), datagram(2), False)
            End If
        End If
    End Sub
End Class
