' Stand-in for the controller unit (not the real device, which is not rebuilt): what the unit
' holds. Files by number (programs 1..255 and the setup files), program modes, the message
' queue, its clock, backups, the B area, restart count and supervisor state, and a folder of its
' own for files by path (/home/pi/... below Root). Also the S-record form of files.
Imports System.IO
Imports System.Text

Friend Class UnitProgram
    Public Mode As String = "unloaded"
    Public IsProtected As Boolean
    Public Priority As Integer = 1

    Public Function Copy() As UnitProgram
        Return CType(MemberwiseClone(), UnitProgram)
    End Function
End Class

Friend Class UnitState
    Public Files As New SortedDictionary(Of Integer, Byte())
    Public Programs As New SortedDictionary(Of Integer, UnitProgram)
    Public Messages As New Queue(Of String())
    Public Backups As New Dictionary(Of Integer, UnitState)
    Public ClockOffset As TimeSpan
    Public BArea As Byte() = New Byte(7) {}
    Public Root As String
    Public TcpPort As Integer
    Public Version As String = "XC05 1.7.2"
    Public RestartCount As Integer
    Public SupervisorState As Byte = 1
    Public Sessions As New List(Of Session)

    Public Const PASSWORD_FILE As Integer = 1570

    Public Sub New(ByVal lRoot As String, ByVal UnitNr As Integer)
        Root = lRoot
        ResetFiles(UnitNr)
        For Each d As String In {"/home/pi/projects/pythons", "/home/pi/projects/modelica/models", "/home/pi/projects/logs"}
            Directory.CreateDirectory(LocalPath(d))
        Next
        For Each f As String In {"/home/pi/projects/modelica/modellist", "/home/pi/projects/logs/py.log"}
            If Not File.Exists(LocalPath(f)) Then File.WriteAllBytes(LocalPath(f), New Byte() {})
        Next
    End Sub

    ''' <summary>
    ''' The files of a unit without programs: setups with their first values, empty passwords.
    ''' </summary>
    Public Sub ResetFiles(ByVal UnitNr As Integer)
        Files.Clear()
        Programs.Clear()
        Files(1536) = Ints(61, {})
        Files(1538) = Ints(58, {0, 100, 1, 1, 56, 1, 57, 10})
        Files(1621) = Ints(22, {0, 127, 3, 1, 4, 255, 5, 255, 6, 255, 8, UnitNr, 16, 127, 19, 1})
        For i As Integer = 1616 To 1620
            Files(i) = Ints(150, {})
        Next
        Files(1622) = Ints(301, {})
        Files(1539) = New Byte(81) {}
        For Each i As Integer In {PASSWORD_FILE, 1623, 1624, 1625, 1626}
            Files(i) = New Byte() {0}
        Next
        Files(1632) = New Byte(653) {}
        Dim u As New List(Of Integer)
        For i As Integer = 0 To 19
            u.AddRange({i * 4, i + 1})
        Next
        Files(1633) = Ints(80, u.ToArray)
    End Sub

    ' Int32 big-endian array of n values; pairs (index, value) set the non-zero ones.
    Private Shared Function Ints(ByVal n As Integer, ByVal pairs() As Integer) As Byte()
        Dim b(n * 4 - 1) As Byte
        For i As Integer = 0 To pairs.Length - 1 Step 2
            SetInt(b, pairs(i) * 4, pairs(i + 1))
        Next
        Return b
    End Function

    Public Shared Sub SetInt(ByVal b() As Byte, ByVal pos As Integer, ByVal v As Integer)
        b(pos) = CByte((v >> 24) And 255) : b(pos + 1) = CByte((v >> 16) And 255)
        b(pos + 2) = CByte((v >> 8) And 255) : b(pos + 3) = CByte(v And 255)
    End Sub

    Public Shared Function GetInt(ByVal b() As Byte, ByVal pos As Integer) As Integer
        If pos + 3 >= b.Length Then Return 0
        Return (CInt(b(pos)) << 24) Or (CInt(b(pos + 1)) << 16) Or (CInt(b(pos + 2)) << 8) Or b(pos + 3)
    End Function

    ''' <summary>
    ''' Unit number: index 8 of the network setup (1621).
    ''' </summary>
    Public ReadOnly Property UnitNr() As Integer
        Get
            Dim n As Integer = GetInt(Files(1621), 32)
            If n < 1 Then n = 1
            Return n
        End Get
    End Property

    Public Function GetText(ByVal FileNr As Integer) As String
        Dim b() As Byte = Files(FileNr)
        Dim n As Integer = Array.IndexOf(b, CByte(0))
        If n < 0 Then n = b.Length
        Return Encoding.ASCII.GetString(b, 0, n)
    End Function

    Public Sub SetText(ByVal FileNr As Integer, ByVal s As String)
        Files(FileNr) = Encoding.ASCII.GetBytes(s & Chr(0))
    End Sub

    Public ReadOnly Property Now() As Date
        Get
            Return Date.Now + ClockOffset
        End Get
    End Property

    Public Function LocalPath(ByVal UnitPath As String) As String
        Return Path.Combine(Root, UnitPath.Replace("\", "/").TrimStart("/"c))
    End Function

    ''' <summary>
    ''' Restart of the unit: counted (the supervisor channel reports it) and noted in the
    ''' message queue; with DropSessions every text session ends after its reply.
    ''' </summary>
    Public Sub Restart(ByVal Reason As String, ByVal DropSessions As Boolean)
        RestartCount += 1
        Messages.Enqueue({"System restarted (" & Reason & ")", "Group 0"})
        If Not DropSessions Then Exit Sub
        For Each s As Session In Sessions
            s.CloseAfterReply = True
        Next
    End Sub

    Public Function Snapshot() As UnitState
        Dim c As UnitState = CType(MemberwiseClone(), UnitState)
        c.Files = New SortedDictionary(Of Integer, Byte())
        For Each kv In Files
            c.Files(kv.Key) = CType(kv.Value.Clone, Byte())
        Next
        c.Programs = New SortedDictionary(Of Integer, UnitProgram)
        For Each kv In Programs
            c.Programs(kv.Key) = kv.Value.Copy
        Next
        Return c
    End Function

    Public Sub RestoreFrom(ByVal b As UnitState)
        Dim c As UnitState = b.Snapshot
        Files = c.Files
        Programs = c.Programs
    End Sub

    ''' <summary>
    ''' S-records of one file as the unit dumps it: S0 with the file number, S2 lines of up to 32
    ''' bytes from address StartAddress, S8.
    ''' </summary>
    Public Shared Function ToSrecords(ByVal FileNr As Integer, ByVal b() As Byte, Optional ByVal StartAddress As Integer = &H100000) As String
        Dim sb As New StringBuilder
        sb.Append(Srec("0", New Byte() {CByte(FileNr >> 8), CByte(FileNr And 255)}, New Byte() {}))
        For pos As Integer = 0 To b.Length - 1 Step 32
            Dim n As Integer = Math.Min(32, b.Length - pos)
            Dim d(n - 1) As Byte
            Array.Copy(b, pos, d, 0, n)
            Dim a As Integer = StartAddress + pos
            sb.Append(Srec("2", New Byte() {CByte((a >> 16) And 255), CByte((a >> 8) And 255), CByte(a And 255)}, d))
        Next
        sb.Append(Srec("8", New Byte() {0, 0, 0}, New Byte() {}))
        Return sb.ToString
    End Function

    Private Shared Function Srec(ByVal t As String, ByVal addr() As Byte, ByVal d() As Byte) As String
        Dim count As Integer = addr.Length + d.Length + 1
        Dim sum As Integer = count
        Dim sb As New StringBuilder("S" & t & count.ToString("X2"))
        For Each x As Byte In addr.Concat(d)
            sb.Append(x.ToString("X2"))
            sum += x
        Next
        sb.Append((255 - (sum And 255)).ToString("X2"))
        Return sb.ToString & vbCrLf
    End Function

    ''' <summary>
    ''' Reads one S-record line: returns its type digit ("0".."9"), the address bytes and the data;
    ''' Nothing when the line is not a valid record.
    ''' </summary>
    Public Shared Function ParseSrec(ByVal line As String, ByRef addr() As Byte, ByRef data() As Byte) As String
        line = line.Trim
        If line.Length < 4 OrElse Char.ToUpper(line(0)) <> "S"c OrElse (line.Length Mod 2) <> 0 Then Return Nothing
        Dim t As String = line.Substring(1, 1)
        Dim alen As Integer = Array.IndexOf({"0", "1", "2", "3", "", "5", "", "7", "8", "9"}, t)
        If alen < 0 Then Return Nothing
        alen = {2, 2, 3, 4, 0, 2, 0, 4, 3, 2}(alen)
        Dim b(line.Length \ 2 - 2) As Byte
        Try
            For i As Integer = 0 To b.Length - 1
                b(i) = Convert.ToByte(line.Substring(2 + i * 2, 2), 16)
            Next
        Catch
            Return Nothing
        End Try
        If b(0) <> b.Length - 1 Or b(0) < alen + 1 Then Return Nothing
        Dim sum As Integer = 0
        For i As Integer = 0 To b.Length - 2
            sum += b(i)
        Next
        If (255 - (sum And 255)) <> b(b.Length - 1) Then Return Nothing
        addr = b.Skip(1).Take(alen).ToArray
        data = b.Skip(1 + alen).Take(b.Length - 2 - alen).ToArray
        Return t
    End Function
End Class
