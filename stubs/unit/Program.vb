' Stand-in for the controller unit (not the real device, which is not rebuilt). A console
' program bound to 127.0.0.1:
'   unit.exe [tcp port, default 23] [-udp port, default 37125] [-mc port, default 37126]
'            [-root folder, default ./unitfs] [-unit number, default 1] [-stdin]
' TCP: the text session (Session). UDP -udp: log values, alive/discovery, pac poll, CAN
' statistics and their reset; Modelica messages go to the last sender. UDP -mc: the supervisor
' channel of FirstGraph's cMcCheck (layout there). It prints one line when it is ready; with
' -stdin it ends when its standard input closes (tests start it so).
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Friend Module UdpServer
    Public Unit As UnitState
    Private DataSocket As UdpClient
    Private LastPeer As IPEndPoint
    Private Started As Date = Date.Now
    Private LogSignals As New List(Of Byte())
    Private LogRequests As Integer
    Private CanSequence As UInteger
    Private Mac() As Byte = {2, 0, 0, 0, 0, 1}

    Sub Main(ByVal args() As String)
        Dim port As Integer = 23, udpPort As Integer = 37125, mcPort As Integer = 37126, unitNr As Integer = 1
        Dim root As String = IO.Path.Combine(Environment.CurrentDirectory, "unitfs")
        Dim i As Integer = 0
        While i < args.Length
            Select Case args(i).ToLower
                Case "-udp" : i += 1 : udpPort = CInt(args(i))
                Case "-mc" : i += 1 : mcPort = CInt(args(i))
                Case "-root" : i += 1 : root = args(i)
                Case "-unit" : i += 1 : unitNr = CInt(args(i))
                Case "-stdin" : StartThread(Sub()
                                                Console.OpenStandardInput.CopyTo(IO.Stream.Null)
                                                Process.GetCurrentProcess.Kill()
                                            End Sub)
                Case Else : port = CInt(args(i))
            End Select
            i += 1
        End While
        Unit = New UnitState(root, unitNr) With {.TcpPort = port}
        DataSocket = New UdpClient(New IPEndPoint(IPAddress.Loopback, udpPort))
        Dim mc As New UdpClient(New IPEndPoint(IPAddress.Loopback, mcPort))
        StartThread(Sub() Serve(DataSocket, AddressOf DataAnswer))
        StartThread(Sub() Serve(mc, AddressOf SupervisorAnswer))
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("unit stand-in ready: tcp 127.0.0.1:" & port & ", udp " & udpPort & ", mc " & mcPort & ", folder " & root)
        Do
            Dim s As New Session(Unit, listener.AcceptTcpClient)
            SyncLock Unit
                Unit.Sessions.Add(s)
            End SyncLock
            StartThread(AddressOf s.Run)
        Loop
    End Sub

    Private Sub StartThread(ByVal a As ThreadStart)
        Dim t As New Thread(a)
        t.IsBackground = True
        t.Start()
    End Sub

    Private Sub Serve(ByVal udp As UdpClient, ByVal answer As Func(Of Byte(), IPEndPoint, Byte()))
        Do
            Dim from As IPEndPoint = Nothing
            Dim b() As Byte
            Try
                b = udp.Receive(from)
            Catch ex As SocketException
                Continue Do
            End Try
            Dim r() As Byte
            SyncLock Unit
                r = answer(b, from)
            End SyncLock
            If r IsNot Nothing Then udp.Send(r, r.Length, from)
        Loop
    End Sub

    ' Header of the unit's answers: type, byte order 1 (little-endian), length (Int32).
    Private Function Packet(ByVal type As Byte, ByVal body As IEnumerable(Of Byte)) As Byte()
        Dim b As New List(Of Byte) From {type, 1}
        b.AddRange(BitConverter.GetBytes(6 + body.Count))
        b.AddRange(body)
        Return b.ToArray
    End Function

    Private Function DataAnswer(ByVal b() As Byte, ByVal from As IPEndPoint) As Byte()
        LastPeer = from
        Dim body As New List(Of Byte)
        Select Case b(0)
            Case 1
                ' Log values in the order of the last list: Single for data type 0 (the unit's
                ' clock seconds), Int32 otherwise (requests served).
                LogRequests += 1
                body.AddRange(BitConverter.GetBytes(LogSignals.Count))
                For Each s As Byte() In LogSignals
                    body.AddRange({CByte(1), CByte(0)})
                    If s(0) = 0 Then
                        body.AddRange(BitConverter.GetBytes(CSng(Unit.Now.Second + Unit.Now.Millisecond / 1000.0)))
                    Else
                        body.AddRange(BitConverter.GetBytes(LogRequests))
                    End If
                Next
                Return Packet(1, body)
            Case 2
                LogSignals.Clear()
                For i As Integer = 0 To b(6) - 1
                    If 8 + i * 6 + 6 <= b.Length Then LogSignals.Add(b.Skip(8 + i * 6).Take(6).ToArray)
                Next
            Case 3
                Dim net() As Byte = Unit.Files(1621)
                For Each k As Integer In {0, 1, 2, 3}
                    body.Add(CByte(UnitState.GetInt(net, k * 4) And 255))
                Next
                body.AddRange(Mac)
                body.AddRange({CByte(Unit.UnitNr), CByte(0)})
                Dim v() As String = Unit.Version.Split(" "c).Last.Split("."c)
                For Each x As Integer In {4, CInt(v(0)), CInt(v(1)), CInt(v(2)), Unit.TcpPort}
                    body.AddRange(BitConverter.GetBytes(x))
                Next
                For Each k As Integer In {4, 5, 6, 7, 16, 17, 18, 19}
                    body.Add(CByte(UnitState.GetInt(net, k * 4) And 255))
                Next
                Return Packet(3, body)
            Case 4
                If b.Length >= 20 Then
                    ' New IP: taken when the MAC is this unit's.
                    If Not b.Skip(6).Take(6).SequenceEqual(Mac) Then Return Nothing
                    For k As Integer = 0 To 3
                        UnitState.SetInt(Unit.Files(1621), k * 4, b(12 + k))
                        UnitState.SetInt(Unit.Files(1621), 16 + k * 4, b(16 + k))
                    Next
                    Return Nothing
                End If
                ' Pac poll: the request's media, pac number and name, then whether the unit knows
                ' that pac (1) and its values (all 0: the stand-in runs no programs).
                body.AddRange(b.Skip(6).Take(10))
                Dim name As String = Text.Encoding.ASCII.GetString(b, 8, Math.Min(8, b.Length - 8)).TrimEnd(Chr(0))
                Dim pac() As Byte = Nothing
                Dim f() As Byte = Unit.Files(1539)
                For i As Integer = 0 To If(f.Length >= 82, f(80) * 256 + f(81) - 1, -1)
                    If Text.Encoding.ASCII.GetString(f, 82 + i * 24, 9).TrimEnd(Chr(0)).ToLower = name.ToLower Then pac = f.Skip(82 + i * 24).Take(24).ToArray
                Next
                body.Add(If(pac Is Nothing, CByte(0), CByte(1)))
                If pac IsNot Nothing Then
                    Dim k As Integer = If(b(7) = 0, 11, 15)
                    body.AddRange(New Byte(4 * pac(k) + 2 * pac(k + 1) + pac(k + 2) - 1) {})
                End If
                Return Packet(4, body)
            Case 5
                ' CAN statistics: sequence counts the requests since the last reset; the stand-in
                ' has no CAN bus, so errors, reinits and bus times stay 0.
                CanSequence += 1UI
                body.AddRange(BitConverter.GetBytes(CanSequence))
                body.AddRange(New Byte(13 * 4 + 10 * 8 - 1) {})
                Return Packet(5, body)
            Case 6
                CanSequence = 0
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Modelica message (type 7) to the last sender on the data port: state (0 compiler output,
    ''' 1 model compiled, 2 compile failed), then the text.
    ''' </summary>
    Public Sub SendModelica(ByVal State As Byte, ByVal s As String)
        If LastPeer Is Nothing Then Exit Sub
        Dim body As New List(Of Byte) From {State}
        body.AddRange(Text.Encoding.ASCII.GetBytes(s))
        Dim b() As Byte = Packet(7, body)
        DataSocket.Send(b, b.Length, LastPeer)
    End Sub

    ' Supervisor channel (cMcCheck): 01 -> 01 state count(UInt32 BE); 02 id -> 02 id 01, then
    ' restart (id 2 clears the files first).
    Private Function SupervisorAnswer(ByVal b() As Byte, ByVal from As IPEndPoint) As Byte()
        Select Case b(0)
            Case 1
                Dim c As Integer = Unit.RestartCount
                Return {1, Unit.SupervisorState, CByte((c >> 24) And 255), CByte((c >> 16) And 255), CByte((c >> 8) And 255), CByte(c And 255)}
            Case 2
                If b.Length < 2 OrElse (b(1) <> 1 And b(1) <> 2) Then Return {2, If(b.Length < 2, CByte(0), b(1)), 0}
                If b(1) = 2 Then Unit.ResetFiles(Unit.UnitNr)
                Unit.Restart(If(b(1) = 2, "supervisor: clear and restart", "supervisor: restart"), True)
                Return {2, b(1), 1}
        End Select
        Return Nothing
    End Function
End Module
