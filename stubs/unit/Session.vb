' Stand-in for the controller unit (not the real device): one text session on the TCP port.
' Input is collected until the link has been idle for 150 ms (while S-records are awaited, until
' their END); then every line is handled and one reply goes back. The reply echoes the command
' lines (not sdump, Ctrl-C, answers or S-records) and ends with the prompt of the level reached,
' or with the question still open. Lines end with CR; LF is ignored.
Imports System.Globalization
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions

Friend Class Session
    Public CloseAfterReply As Boolean
    Private ReadOnly U As UnitState
    Private ReadOnly Client As TcpClient
    ' 1 unit, 2 program, 3 program edit, 4 block edit, 5 pac, 6 param
    Private Level As Integer = 1
    Private Prog As Integer
    Private Block As Integer
    Private Out As StringBuilder
    Private Questions As New Queue(Of String)
    Private Answers As New List(Of String)
    Private OnAnswered As Action(Of String())
    ' Rest of the current send belongs to a setup or edit text the stand-in only takes in.
    Private TakeRest As Boolean
    ' S-records awaited: "*", a file number, "f<path>" or "B" (sload); Nothing otherwise.
    Private LoadTarget As String
    Private Loaded As SortedDictionary(Of Integer, MemoryStream)
    Private LoadNr As Integer
    Private LoadError As Boolean
    ' After a B area load the unit's prompt has blanks around ">" (FirstGraph waits for "1 > ").
    Private BLoaded As Boolean

    Private Shared ReadOnly ErrTexts As New Dictionary(Of Integer, String) From {
        {4, "Syntax error in command"}, {9, "Lowest level"}, {10, "Illegal command"},
        {11, "Program exists in eeprom"}, {13, "Program doesn't exist in eeprom"},
        {16, "Executing program exists"}, {18, "Executing program doesn't exist"},
        {25, "Illegal command in this level"}, {27, "Pac exists"}, {29, "Pac doesn't exist"},
        {26, "Syntax error in pac command"}, {34, "Error in verification"}, {38, "Identities allowed: 1 to 255"}, {43, "Program protected"}}
    Private Shared ReadOnly UnitCommands() As String = {"dir", "o", "n", "run", "stop", "unload", "delete", "copy",
        "fdump", "fload", "fdir", "fmkdir", "fdel", "space", "cpu", "queue", "date", "password", "useradmin",
        "userslip", "clear", "backup", "restore", "sdump", "sload", "pac", "datapac", "setup", "clconf",
        "ipconfig", "mset", "uconfig", "sioxset", "iosetup", "errsetup"}

    Public Sub New(ByVal lUnit As UnitState, ByVal lClient As TcpClient)
        U = lUnit
        Client = lClient
    End Sub

    Public Sub Run()
        Dim buf(65535) As Byte
        Dim pending As New StringBuilder
        Try
            Dim st As NetworkStream = Client.GetStream
            Do
                If Client.Client.Poll(150000, SelectMode.SelectRead) Then
                    Dim n As Integer = st.Read(buf, 0, buf.Length)
                    If n = 0 Then Exit Do
                    pending.Append(Encoding.ASCII.GetString(buf, 0, n))
                ElseIf pending.Length > 0 AndAlso (LoadTarget Is Nothing OrElse HasEnd(pending.ToString)) Then
                    Dim reply As String
                    SyncLock U
                        reply = Handle(pending.ToString)
                    End SyncLock
                    pending.Clear()
                    Dim b() As Byte = Encoding.ASCII.GetBytes(reply)
                    st.Write(b, 0, b.Length)
                End If
                If CloseAfterReply And pending.Length = 0 Then Exit Do
            Loop
        Catch ex As IOException
        Catch ex As SocketException
        End Try
        SyncLock U
            U.Sessions.Remove(Me)
        End SyncLock
        Client.Close()
    End Sub

    Private Function HasEnd(ByVal s As String) As Boolean
        Return s.Contains(Chr(3)) OrElse Regex.IsMatch(s, "(^|[\r\n])END", RegexOptions.IgnoreCase) OrElse (LoadTarget = "B" AndAlso Regex.IsMatch(s, "(^|[\r\n])S[789]"))
    End Function

    Private Function Handle(ByVal text As String) As String
        Out = New StringBuilder
        Dim lines As New List(Of String)(text.Replace(vbLf, "").Replace(Chr(3), vbCr & Chr(3) & vbCr).Split(CChar(vbCr)))
        If text.EndsWith(vbCr) Or text.EndsWith(vbLf) Or text.EndsWith(Chr(3)) Then lines.RemoveAt(lines.Count - 1)
        For Each line As String In lines
            If line = Chr(3) Then
                Questions.Clear() : Answers.Clear() : LoadTarget = Nothing : TakeRest = False
            ElseIf LoadTarget IsNot Nothing Then
                LoadLine(line)
            ElseIf TakeRest Then
            ElseIf Questions.Count > 0 Then
                Answer(line)
            Else
                Command(line.Trim)
            End If
        Next
        TakeRest = False
        If Questions.Count = 0 And LoadTarget Is Nothing And Not CloseAfterReply Then
            NewLine()
            Out.Append(Prompt)
        End If
        Return Out.ToString
    End Function

    Private Function Prompt() As String
        Dim n As String = CStr(U.UnitNr)
        If BLoaded Then BLoaded = False : Return n & " > "
        Select Case Level
            Case 2 : Return n & ":" & Prog & ">"
            Case 3 : Return n & ":" & Prog & ">>"
            Case 4 : Return n & ":" & Prog & ":" & Block & ">>"
            Case 5 : Return n & ":pac>"
            Case 6 : Return n & ":" & Prog & ":param>"
        End Select
        Return n & ">"
    End Function

    Private Sub NewLine()
        If Out.Length = 0 OrElse Out(Out.Length - 1) <> vbLf Then Out.Append(vbCrLf)
    End Sub

    Private Sub Say(ByVal s As String)
        Out.Append(s & vbCrLf)
    End Sub

    Private Sub Fail(ByVal nr As Integer)
        NewLine()
        Say(ErrTexts(nr))
    End Sub

    Private Sub Ask(ByVal handler As Action(Of String()), ByVal ParamArray q() As String)
        For Each s As String In q
            Questions.Enqueue(s)
        Next
        OnAnswered = handler
        NewLine()
        Out.Append(Questions.Peek)
    End Sub

    ' Answers are not echoed; the next question, or the handler, follows.
    Private Sub Answer(ByVal line As String)
        Answers.Add(line.Trim)
        Questions.Dequeue()
        If Questions.Count > 0 Then
            NewLine()
            Out.Append(Questions.Peek)
            Exit Sub
        End If
        Dim a() As String = Answers.ToArray
        Answers.Clear()
        OnAnswered(a)
    End Sub

    Private Shared Function IsYes(ByVal s As String) As Boolean
        Return s.ToLower = "yes" Or s.ToLower = "y"
    End Function

    ' Program number argument 1..255, else the range error (0 returned).
    Private Function ProgNr(ByVal s As String) As Integer
        Dim n As Integer
        If Integer.TryParse(s, n) AndAlso n >= 1 AndAlso n <= 255 Then Return n
        Fail(38)
        Return 0
    End Function

    Private Sub Command(ByVal line As String)
        Dim w() As String = line.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
        Dim cmd As String = If(w.Length > 0, w(0).ToLower, "")
        Dim arg As String = If(w.Length > 1, w(1), "")
        If cmd <> "" And cmd <> "sdump" Then Say(line)
        Select Case cmd
            Case ""
                Exit Sub
            Case "connect"
                If Level <= 1 Then Level = 1 Else Fail(25)
                Exit Sub
            Case "logstop"
                Exit Sub
            Case "version"
                Say(U.Version & " ")
                Exit Sub
            Case "ab", "abort"
                Select Case Level
                    Case 5 : Level = 1
                    Case 6 : Level = 2
                    Case Is > 1 : Level -= 1
                End Select
                Exit Sub
        End Select
        Select Case Level
            Case 1 : UnitCommand(cmd, arg, w, line)
            Case 2 : ProgramCommand(cmd, arg)
            Case 3, 4 : EditCommand(cmd, w)
            Case 5 : PacCommand(cmd)
            Case 6
                If cmd = "q" Or cmd = "qu" Then Level = 2 Else TakeRest = True
        End Select
    End Sub

    Private Sub UnitCommand(ByVal cmd As String, ByVal arg As String, ByVal w() As String, ByVal line As String)
        Dim n As Integer
        Dim p As UnitProgram = Nothing
        Select Case cmd
            Case "dir"
                For Each kv In U.Programs
                    Say(U.UnitNr & ":" & kv.Key.ToString("000") & " " & kv.Value.Mode)
                Next
            Case "o", "n"
                n = ProgNr(arg)
                If n = 0 Then Exit Sub
                If cmd = "o" And Not U.Programs.ContainsKey(n) Then Fail(13) : Exit Sub
                If cmd = "n" And U.Programs.ContainsKey(n) Then Fail(11) : Exit Sub
                Prog = n
                Level = 2
            Case "run", "stop", "unload", "delete"
                n = ProgNr(arg)
                If n = 0 Then Exit Sub
                If Not U.Programs.TryGetValue(n, p) Then Fail(13) : Exit Sub
                Select Case cmd
                    Case "delete"
                        If p.Mode <> "unloaded" Then Fail(16) : Exit Sub
                        U.Programs.Remove(n)
                        U.Files.Remove(n)
                    Case Else
                        If p.Mode = "unloaded" Then Fail(18) : Exit Sub
                        p.Mode = If(cmd = "run", "running", If(cmd = "stop", "stopped", "unloaded"))
                End Select
            Case "copy"
                n = ProgNr(arg)
                If n = 0 Then Exit Sub
                Dim n2 As Integer = ProgNr(If(w.Length > 2, w(w.Length - 1), ""))
                If n2 = 0 Then Exit Sub
                If Not U.Programs.ContainsKey(n) Then Fail(13) : Exit Sub
                If U.Programs.ContainsKey(n2) Then Fail(11) : Exit Sub
                U.Programs(n2) = New UnitProgram With {.IsProtected = U.Programs(n).IsProtected}
                U.Files(n2) = CType(U.Files(n).Clone, Byte())
                Say("Program " & n & " copied to " & n2)
            Case "fdump" : FDump(line)
            Case "fload" : FLoad(line)
            Case "fdir", "fmkdir", "fdel" : FileCommand(cmd, line.Substring(cmd.Length).Trim)
            Case "space" : Space()
            Case "cpu" : Cpu()
            Case "queue"
                If U.Messages.Count = 0 Then
                    Say("no message present")
                Else
                    For Each s As String In U.Messages.Dequeue
                        Say(s)
                    Next
                End If
            Case "date"
                If w.Length = 1 Then
                    Say(U.Now.ToString("ddd MMM d HH:mm:ss yyyy", CultureInfo.InvariantCulture) & " ")
                Else
                    Dim d As Date
                    If Date.TryParseExact(String.Join(" ", w.Skip(1)), "ddd MMM d HH:mm:ss yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then
                        U.ClockOffset = d - Date.Now
                    Else
                        Fail(4)
                    End If
                End If
            Case "password"
                Dim old As String = U.GetText(UnitState.PASSWORD_FILE)
                Dim h As Action(Of String()) = Sub(a)
                                                   If old <> "" AndAlso a(0) <> old Then Say("Wrong password") : Exit Sub
                                                   U.SetText(UnitState.PASSWORD_FILE, a(a.Length - 1))
                                               End Sub
                If old <> "" Then Ask(h, "Old password:", "New password:") Else Ask(h, "New password:")
            Case "useradmin", "userslip"
                Dim f As Integer = If(cmd = "useradmin", 1623, 1625)
                Dim oldUser As String = U.GetText(f), oldPw As String = U.GetText(f + 1)
                Dim h As Action(Of String()) = Sub(a)
                                                   If oldPw <> "" AndAlso (a(0) <> oldUser Or a(1) <> oldPw) Then Say("Wrong username or password") : Exit Sub
                                                   U.SetText(f, a(a.Length - 2))
                                                   U.SetText(f + 1, a(a.Length - 1))
                                               End Sub
                If oldPw <> "" Then Ask(h, "Old user:", "Old password:", "New user:", "New password:") Else Ask(h, "New user:", "New password:")
            Case "clear"
                Ask(Sub(a)
                        If Not IsYes(a(0)) Then Say("command aborted") : Exit Sub
                        U.ResetFiles(U.UnitNr)
                        U.Restart("clear", True)
                    End Sub, "Filesystem will be cleared and system restarted ?")
            Case "backup"
                If Not Integer.TryParse(arg, n) Then Fail(4) : Exit Sub
                U.Backups(n) = U.Snapshot
                Say("Backup " & n & " completed")
            Case "restore"
                If Not Integer.TryParse(arg, n) Then Fail(4) : Exit Sub
                Ask(Sub(a)
                        If Not IsYes(a(0)) Then Say("command aborted") : Exit Sub
                        If Not U.Backups.ContainsKey(n) Then Say("Backup " & n & " not found") : Exit Sub
                        U.RestoreFrom(U.Backups(n))
                        U.Restart("restore", True)
                    End Sub, "Filesystem will be restored and system restarted ?")
            Case "sdump"
                Out.Append(UnitState.ToSrecords(0, U.BArea, &H140000))
            Case "sload"
                StartLoad("B", 0)
            Case "pac"
                Level = 5
            Case "datapac" : DataPac(w)
            Case "setup", "clconf", "ipconfig", "mset", "uconfig", "sioxset", "iosetup", "errsetup"
                TakeRest = True
            Case Else
                Fail(10)
        End Select
    End Sub

    Private Sub ProgramCommand(ByVal cmd As String, ByVal arg As String)
        Dim p As UnitProgram = Nothing
        U.Programs.TryGetValue(Prog, p)
        Select Case cmd
            Case "q", "qu", "quit"
                Level = 1
            Case "ed"
                If p IsNot Nothing AndAlso p.IsProtected AndAlso U.GetText(UnitState.PASSWORD_FILE) <> "" Then
                    Ask(Sub(a)
                            If a(0) = U.GetText(UnitState.PASSWORD_FILE) Then Level = 3 Else Fail(43)
                        End Sub, "Password:")
                Else
                    Level = 3
                End If
            Case "sa"
                Dim n As Integer = Prog
                If arg <> "" Then n = ProgNr(arg)
                If n = 0 Then Exit Sub
                If Not U.Programs.ContainsKey(n) Then U.Programs(n) = New UnitProgram
                If p IsNot Nothing Then U.Programs(n).IsProtected = p.IsProtected
                U.Files(n) = If(U.Files.ContainsKey(Prog), CType(U.Files(Prog).Clone, Byte()), New Byte() {})
            Case "loa", "load"
                If p Is Nothing Then Fail(13) : Exit Sub
                If p.Mode = "unloaded" Then p.Mode = "stopped"
            Case "param"
                Level = 6
            Case Else
                Fail(If(Array.IndexOf(UnitCommands, cmd) >= 0, 25, 10))
        End Select
    End Sub

    ' Program and block edit: block and module texts are taken in; the program's bytes are only
    ' changed by fload.
    Private Sub EditCommand(ByVal cmd As String, ByVal w() As String)
        Select Case cmd
            Case "q", "qu", "end"
                If Level = 4 Then
                    Level = 3
                ElseIf cmd <> "end" Then
                    Level = 2
                End If
            Case "head"
                Ask(Sub(a)
                        Dim p As UnitProgram = Nothing
                        If Not U.Programs.TryGetValue(Prog, p) Then Exit Sub
                        Integer.TryParse(a(1), p.Priority)
                        p.IsProtected = (a(2).ToLower = "protected")
                    End Sub, "Clock type:", "Priority:", "Program protection:")
            Case "old", "new"
                If Level = 3 AndAlso Integer.TryParse(w.Last, Block) Then Level = 4
                TakeRest = True
            Case "delete"
            Case Else
                Fail(If(Array.IndexOf(UnitCommands, cmd) >= 0, 25, 10))
        End Select
    End Sub

    Private Sub FDump(ByVal line As String)
        Dim m As Match = Regex.Match(line, "^fdump\s+1\s+(\*|\d+)\s*(?:p\s*)?(?:f(.+))?$", RegexOptions.IgnoreCase)
        If Not m.Success Then Fail(4) : Exit Sub
        If m.Groups(1).Value = "*" Then
            For Each kv In U.Files
                Out.Append(UnitState.ToSrecords(kv.Key, kv.Value))
            Next
            Say("END")
            Exit Sub
        End If
        Dim n As Integer = CInt(m.Groups(1).Value)
        If m.Groups(2).Success Then
            Dim f As String = U.LocalPath(m.Groups(2).Value.Trim)
            If Not File.Exists(f) Then Say("File " & m.Groups(2).Value.Trim & " not found") : Exit Sub
            Out.Append(UnitState.ToSrecords(n, File.ReadAllBytes(f)))
        ElseIf U.Files.ContainsKey(n) Then
            Out.Append(UnitState.ToSrecords(n, U.Files(n)))
        Else
            Say("File " & n & " not found")
        End If
    End Sub

    Private Sub FLoad(ByVal line As String)
        Dim m As Match = Regex.Match(line, "^fload\s+1\s+(\*|\d+)\s*(?:p\s*)?(?:f(.+))?$", RegexOptions.IgnoreCase)
        If Not m.Success Then Fail(4) : Exit Sub
        Dim target As String = m.Groups(1).Value
        Dim n As Integer = If(target = "*", 0, CInt(target))
        Dim q As String = "File " & target & " will be written, continue?"
        If m.Groups(2).Success Then
            target = "f" & m.Groups(2).Value.Trim
            q = "File " & m.Groups(2).Value.Trim & " will be written, continue?"
        ElseIf target = "*" Then
            q = "Old programs and/or setup's will be overwritten" & vbCrLf & "and system cold started, continue?"
        End If
        Ask(Sub(a)
                If Not IsYes(a(0)) Then Say("command aborted") : Exit Sub
                ' The whole application's "yes" comes in the same send: nothing more until its
                ' S-records.
                If target <> "*" Then Say("Waiting for S-records")
                StartLoad(target, n)
            End Sub, q)
    End Sub

    Private Sub StartLoad(ByVal target As String, ByVal n As Integer)
        LoadTarget = target
        LoadNr = n
        LoadError = False
        Loaded = New SortedDictionary(Of Integer, MemoryStream)
    End Sub

    Private Sub LoadLine(ByVal line As String)
        If line.Trim = "" Then Exit Sub
        If line.Trim.ToUpper.StartsWith("END") Then FinishLoad() : Exit Sub
        Dim addr() As Byte = Nothing, data() As Byte = Nothing
        Select Case UnitState.ParseSrec(line, addr, data)
            Case Nothing
                LoadError = True
            Case "0"
                LoadNr = addr(0) * 256 + addr(1)
                Loaded(LoadNr) = New MemoryStream
            Case "1", "2", "3"
                If Not Loaded.ContainsKey(LoadNr) Then Loaded(LoadNr) = New MemoryStream
                Loaded(LoadNr).Write(data, 0, data.Length)
            Case "7", "8", "9"
                If LoadTarget = "B" Then FinishLoad()
        End Select
    End Sub

    Private Sub FinishLoad()
        Dim target As String = LoadTarget
        LoadTarget = Nothing
        If LoadError Then Fail(34) : Exit Sub
        If target = "B" Then
            U.BArea = Loaded.Values.SelectMany(Function(x) x.ToArray).ToArray
            Say("B area loaded, " & U.BArea.Length & " bytes")
            BLoaded = True
            Exit Sub
        End If
        If target.StartsWith("f") Then
            Dim b() As Byte = If(Loaded.Count > 0, Loaded.Values.First.ToArray, New Byte() {})
            ' Files by path are text: the NUL the client pads an odd length with is dropped.
            If b.Length > 0 AndAlso b(b.Length - 1) = 0 Then ReDim Preserve b(b.Length - 2)
            WritePath(target.Substring(1), b)
            Exit Sub
        End If
        If target = "*" Then
            For n As Integer = 1 To 255
                U.Files.Remove(n)
            Next
            U.Programs.Clear()
        End If
        For Each kv In Loaded
            U.Files(kv.Key) = kv.Value.ToArray
            If kv.Key >= 1 And kv.Key <= 255 And Not U.Programs.ContainsKey(kv.Key) Then U.Programs(kv.Key) = New UnitProgram
            Say("File " & kv.Key & " loaded, " & kv.Value.Length & " bytes")
        Next
        If target = "*" Then U.Restart("cold start", False)
    End Sub

    ' A model source written to the models folder is compiled: the model list gets its line and
    ' the result goes out as Modelica messages (UDP type 7).
    Private Sub WritePath(ByVal UnitPath As String, ByVal b() As Byte)
        Dim f As String = U.LocalPath(UnitPath)
        Directory.CreateDirectory(Path.GetDirectoryName(f))
        File.WriteAllBytes(f, b)
        Say("File " & UnitPath & " loaded, " & b.Length & " bytes")
        Dim models As String = U.LocalPath("/home/pi/projects/modelica/models")
        If Not (Path.GetDirectoryName(f) = models And f.EndsWith(".mo")) Then Exit Sub
        Dim tag As String = Path.GetFileNameWithoutExtension(f)
        Dim m As Match = Regex.Match(Encoding.ASCII.GetString(b), "^\s*(?:(?:partial|encapsulated)\s+)*model\s+([A-Za-z_]\w*)", RegexOptions.Multiline)
        UdpServer.SendModelica(0, "Compiling " & tag & ".mo")
        If Not m.Success Then UdpServer.SendModelica(2, "Compile failed: no model in " & tag & ".mo") : Exit Sub
        Dim listFile As String = U.LocalPath("/home/pi/projects/modelica/modellist")
        Dim lines As List(Of String) = File.ReadAllLines(listFile).Where(Function(l) l.Trim <> "" And Not l.StartsWith(tag & ";")).ToList
        lines.Add(tag & ";" & m.Groups(1).Value & ";" & Guid.NewGuid.ToString & ";;1;1;1")
        File.WriteAllText(listFile, String.Join(vbLf, lines) & vbLf)
        ' The model's variables go to <tag>.var (Name;Direction;DataType: direction 1 input,
        ' 2 output, 0 other; type 0 Real, 1 Integer, 2 Boolean); <tag>.ref, the user's choice, stays.
        Dim vars As New StringBuilder
        For Each v As Match In Regex.Matches(Encoding.ASCII.GetString(b), "^\s*((?:\w+\s+)*?)(Real|Integer|Boolean)\s+([A-Za-z_]\w*)", RegexOptions.Multiline)
            Dim dir As Integer = If(v.Groups(1).Value.Contains("input"), 1, If(v.Groups(1).Value.Contains("output"), 2, 0))
            vars.Append(v.Groups(3).Value & ";" & dir & ";" & Array.IndexOf({"Real", "Integer", "Boolean"}, v.Groups(2).Value) & vbLf)
        Next
        File.WriteAllText(Path.Combine(models, tag & ".var"), vars.ToString)
        If Not File.Exists(Path.Combine(models, tag & ".ref")) Then File.WriteAllText(Path.Combine(models, tag & ".ref"), "")
        UdpServer.SendModelica(1, "Model " & m.Groups(1).Value & " compiled")
    End Sub

    Private Sub FileCommand(ByVal cmd As String, ByVal UnitPath As String)
        Dim f As String = U.LocalPath(UnitPath)
        Select Case cmd
            Case "fdir"
                If Not Directory.Exists(f) Then Say("Directory " & UnitPath & " not found") : Exit Sub
                For Each d As String In Directory.GetDirectories(f).OrderBy(Function(x) x)
                    Say("&" & Path.GetFileName(d))
                Next
                For Each d As String In Directory.GetFiles(f).OrderBy(Function(x) x)
                    Say("_" & Path.GetFileName(d))
                Next
            Case "fmkdir"
                Directory.CreateDirectory(f)
            Case "fdel"
                If File.Exists(f) Then
                    File.Delete(f)
                ElseIf Directory.Exists(f) Then
                    Directory.Delete(f, True)
                Else
                    Say("File " & UnitPath & " not found")
                End If
        End Select
    End Sub

    Private Sub Space()
        Dim src, code As Integer
        For Each kv In U.Programs
            Dim n As Integer = If(U.Files.ContainsKey(kv.Key), U.Files(kv.Key).Length, 0)
            Say("Pc program " & kv.Key & " source: " & n & " bytes out of 65536")
            Say("    code: " & n * 2 & " bytes out of 131072")
            Say("    data: " & n \ 4 & " bytes out of 32768")
            src += n
            code += n * 2 + n \ 4
        Next
        Dim mem As New Dictionary(Of Byte, Integer) From {{0, 0}, {8, 0}, {37, 0}}
        Dim pacs As List(Of Byte()) = PacRecords()
        For Each r As Byte() In pacs
            Dim m As Byte = If(r(10) <= 7, CByte(0), r(10))
            If mem.ContainsKey(m) Then mem(m) += 4 * r(11) + 2 * r(12) + r(13) + r(14) + (r(20) * 256 + r(21)) * (4 * r(15) + 2 * r(16) + r(17) + r(18))
        Next
        Dim local As Integer = UnitState.GetInt(U.Files(1539), 0)
        Say("Global communication memory: " & mem(0) & " bytes out of 65536")
        Say("Local communication memory: " & mem(8) & " bytes out of 32768")
        Say("Local battery backedup memory: " & mem(37) & " bytes out of 8192")
        Say("Pac definition source memory: " & pacs.Count * 24 & " bytes out of 4096")
        Say("Locally defined memory: " & local & " bytes out of 32768")
        Say("Free source memory: " & 262144 - src & " bytes out of 262144")
        Say("Free rwm: " & 524288 - code - mem(0) - mem(8) - local & " bytes out of 524288")
    End Sub

    ' XC05 form: one task per running program, its load from the program's size.
    Private Sub Cpu()
        Dim sum As Double
        For Each kv In U.Programs.Where(Function(x) x.Value.Mode = "running")
            Dim load As Double = If(U.Files.ContainsKey(kv.Key), U.Files(kv.Key).Length, 0) / 1000.0
            Say("Task " & kv.Key & " " & kv.Value.Priority & " load: " & load.ToString("0.0", CultureInfo.InvariantCulture))
            sum += load
        Next
        Say("Free capacity: " & Math.Max(0, 100 - sum).ToString("0.0", CultureInfo.InvariantCulture))
        Say("System load: " & sum.ToString("0.0", CultureInfo.InvariantCulture))
    End Sub

    ' Pac file 1539: 20 Int32 config, UInt16 count, 24-byte records (name 9, type, media, counts
    ' of pac 0 and of each further pac, pad, UInt16 n_pacs, UInt16 n_lists).
    Private Function PacRecords() As List(Of Byte())
        Dim b() As Byte = U.Files(1539)
        Dim l As New List(Of Byte())
        If b.Length < 82 Then Return l
        For i As Integer = 0 To b(80) * 256 + b(81) - 1
            If 82 + i * 24 + 24 > b.Length Then Exit For
            l.Add(b.Skip(82 + i * 24).Take(24).ToArray)
        Next
        Return l
    End Function

    Private Sub SavePacs(ByVal config() As Byte, ByVal l As List(Of Byte()))
        Dim b As New List(Of Byte)(config.Take(80))
        b.Add(CByte(l.Count >> 8)) : b.Add(CByte(l.Count And 255))
        For Each r As Byte() In l
            b.AddRange(r)
        Next
        U.Files(1539) = b.ToArray
    End Sub

    Private Shared Function MediaNr(ByVal s As String) As Byte
        Select Case s.ToUpper
            Case "L" : Return 8
            Case "B" : Return 37
        End Select
        Return 0
    End Function

    Private Function FindPac(ByVal l As List(Of Byte()), ByVal name As String, ByVal media As String) As Integer
        Return l.FindIndex(Function(r) Encoding.ASCII.GetString(r, 0, 9).TrimEnd(Chr(0)).ToLower = name.ToLower And
                               (r(10) = MediaNr(media) Or (r(10) <= 7 And MediaNr(media) = 0)))
    End Function

    ' Pac level: "new" and "old" definitions, "delete" and "config" (local size, use of ports 1 and 2).
    Private Sub PacCommand(ByVal cmd As String)
        Dim l As List(Of Byte()) = PacRecords()
        Dim config() As Byte = U.Files(1539).Take(80).ToArray
        Select Case cmd
            Case "q", "qu", "quit"
                Level = 1
            Case "config"
                Ask(Sub(a)
                        Dim v As Integer
                        If Not Integer.TryParse(a(0), v) Then Fail(26) : Exit Sub
                        UnitState.SetInt(config, 0, v)
                        UnitState.SetInt(config, 4, If(IsYes(a(1)), 1, 0))
                        UnitState.SetInt(config, 8, If(IsYes(a(2)), 1, 0))
                        SavePacs(config, l)
                    End Sub, "Local memory size:", "Communication port 1 used:", "Communication port 2 used:")
            Case "new", "old"
                Dim q As New List(Of String) From {"Name:"}
                If cmd = "old" Then q.Add("Old media:")
                q.AddRange({"Type:", "Media:", "Reals:", "Integers:", "Logicals:", "Texts:"})
                Ask(Sub(a)
                        Dim i As Integer = FindPac(l, a(0), If(cmd = "old", a(1), a(a.Length - 5)))
                        If cmd = "new" And i >= 0 Then Fail(27) : Exit Sub
                        If cmd = "old" And i < 0 Then Fail(29) : Exit Sub
                        Dim k As Integer = If(cmd = "old", 2, 1)
                        Dim r(23) As Byte
                        Encoding.ASCII.GetBytes(Left(a(0), 8)).CopyTo(r, 0)
                        r(9) = If(a(k).ToLower = "slist", CByte(33), CByte(17))
                        r(10) = MediaNr(a(k + 1))
                        For j As Integer = 0 To 3
                            r(11 + j) = CByte(Val(a(k + 2 + j)))
                        Next
                        If r(9) = 33 Then
                            Ask(Sub(a2)
                                    For j As Integer = 0 To 3
                                        r(15 + j) = CByte(Val(a2(j)))
                                    Next
                                    r(20) = CByte(CInt(Val(a2(4))) >> 8) : r(21) = CByte(CInt(Val(a2(4))) And 255)
                                    StorePac(config, l, i, r)
                                End Sub, "Reals per pac:", "Integers per pac:", "Logicals per pac:", "Texts per pac:", "Number of pacs:")
                        Else
                            StorePac(config, l, i, r)
                        End If
                    End Sub, q.ToArray)
            Case "delete"
                Ask(Sub(a)
                        Dim i As Integer = FindPac(l, a(0), a(1))
                        If i < 0 Then Fail(29) : Exit Sub
                        l.RemoveAt(i)
                        SavePacs(config, l)
                    End Sub, "Name:", "Media:")
            Case Else
                Fail(If(Array.IndexOf(UnitCommands, cmd) >= 0, 25, 10))
        End Select
    End Sub

    Private Sub StorePac(ByVal config() As Byte, ByVal l As List(Of Byte()), ByVal i As Integer, ByVal r() As Byte)
        If i >= 0 Then l(i) = r Else l.Add(r)
        SavePacs(config, l)
    End Sub

    ' datapac <media> <name> <pac nr> <r|i|l>: the values of that part; the stand-in's pacs hold 0.
    Private Sub DataPac(ByVal w() As String)
        If w.Length < 5 Then Fail(4) : Exit Sub
        Dim l As List(Of Byte()) = PacRecords()
        Dim i As Integer = FindPac(l, w(2), w(1))
        If i < 0 Then Fail(29) : Exit Sub
        Dim k As Integer = Array.IndexOf({"r", "i", "l"}, w(4).ToLower)
        If k < 0 Then Fail(4) : Exit Sub
        Dim n As Integer = l(i)(If(w(3) = "0", 11, 15) + k)
        Say(String.Join(" ", Enumerable.Repeat(If(k = 0, "0.0", "0"), n)))
    End Sub
End Class
