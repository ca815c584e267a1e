Imports System.IO
Imports System.Net
Imports System.Net.Sockets

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program as Sub Main does, up to the form (without ShowDialog), shows frmMain and
''' answers its dialogs from a queue: each entry is called with every open form until it returns
''' True. Message boxes left over are counted and closed. The unit stand-in (stubs/unit) can be
''' started on free loopback ports.
''' </summary>
Friend Class ProgramFixture
    Implements IDisposable

    Public frm As frmMain
    Public UnitProcess As Process
    Public UnitPort As Integer
    Public ReadOnly UnitRoot As String = Path.Combine(Path.GetTempPath(), "unit-" & Guid.NewGuid.ToString("N"))
    Public ReadOnly Answers As New Queue(Of Func(Of Form, Boolean))
    Public MessageBoxes As New List(Of String)
    Public FtpProcess As Process
    Private WithEvents Closer As New Timer With {.Interval = 100}

    ''' <summary>Main's steps up to frmMain.ShowDialog (mcdraw.Init, whose native library can't
    ''' load here and whose failure Main swallows, is left out).</summary>
    Public Sub StartProgram(Optional ByVal StartFile As String = "")
        AppSettingsPath = Application.LocalUserAppDataPath
        InitPythonTexts()
        StartFileName = StartFile
        ' A fresh process has no project open.
        LastFileName = ""
        modFDLib.Init()
        messINIT()
        frmpr2 = New frmPr()
        InitLogMess()
        StartLogMess()
        DEFAULT_FILE = AppSettingsPath & "\" & "l.tmp"
        SEND_DIRECT = " p "
        OpenSettings()
        FD_ScaleFactor = 160
        colTexts = New Collection
        InitLog()
        OpenLastProject()
        InitFirstDOC()
        InitErr()
        InitSetups()
        InitWprops()
        ReadMod(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Mod.def"))
        InitDefMods()
        InitShowModVect()
        ' Mono's file dialogs open the folder used last, else the desktop: one that is gone would
        ' stop them with a message box.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        Closer.Enabled = True
        frm = FirstGraph.My.MyProject.Forms.frmMain
    End Sub

    ''' <summary>A click on the tree node with key Key.</summary>
    Public Sub ClickNode(ByVal Key As String)
        Dim nd As TreeNode = frm.tv.Nodes.Find(Key, True)(0)
        frm.tv_NodeClick(frm.tv, New TreeNodeMouseClickEventArgs(nd, MouseButtons.Left, 1, 0, 0))
    End Sub

    ''' <summary>Shows frmMain (Load, Shown) and lets its events run.</summary>
    Public Sub ShowProgram()
        frm.Show()
        DoEvents(500)
    End Sub

    Public Shared Sub DoEvents(ByVal ms As Integer)
        Dim t As Date = Date.Now.AddMilliseconds(ms)
        While Date.Now < t
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ' Below 32768: the client keeps the port in a Short (ssrvTCPClientText2.PortNr).
    Private Shared ReadOnly Rnd As New Random
    Public Shared Function FreePort() As Integer
        Do
            Dim port As Integer = Rnd.Next(20000, 32000)
            Try
                Dim l As New TcpListener(IPAddress.Loopback, port)
                l.Start()
                l.Stop()
                Return port
            Catch ex As SocketException
            End Try
        Loop
    End Function

    ''' <summary>Starts the unit stand-in and points the program's settings (Linfo.dat) at it. Its UDP
    ''' ports are the ones the program sends to (frmUDP2 37125, cMcCheck.MC_PORT).</summary>
    Public Sub StartUnit(Optional ByVal Port As Integer = 0)
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "unit", "bin", "Debug", "net48", "unit.exe")
        UnitPort = If(Port = 0, FreePort(), Port)
        UnitProcess = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" {1} -udp 37125 -mc {2} -root ""{3}""", exe, UnitPort, cMcCheck.MC_PORT, UnitRoot)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        UnitProcess.StandardOutput.ReadLine()
        AppSettingsPath = Application.LocalUserAppDataPath
        LastInfo.Host = "127.0.0.1"
        LastInfo.PortNr = UnitPort
        LastInfo.ControllerType = DriveTypes.XC05
        LastInfo.LastFile = ""
        Dim ff As Integer = FreeFile()
        Directory.CreateDirectory(AppSettingsPath)
        FileOpen(ff, Path.Combine(AppSettingsPath, "Linfo.dat"), OpenMode.Binary)
        FilePut(ff, LastInfo)
        FileClose(ff)
    End Sub

    ''' <summary>Starts the unit's FTP server (stubs/unit/ftp.py, on Debian's pyftpdlib) on 127.0.0.1:21,
    ''' the port of FTPComm's URL, with FTPComm's user and password; its login folder (FtpRoot) holds
    ''' files/.</summary>
    Public Sub StartFtp()
        Dim script As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "unit", "ftp.py")
        Directory.CreateDirectory(Path.Combine(FtpRoot, "files"))
        FtpProcess = Process.Start(New ProcessStartInfo("/usr/bin/python3", String.Format("""{0}"" 21 ""{1}"" ""<ftp-user>"" ""<ftp-password>""", script, FtpRoot)) With {.UseShellExecute = False, .RedirectStandardError = True})
        FtpProcess.BeginErrorReadLine()
        For i As Integer = 1 To 100
            Try
                Using c As New TcpClient("127.0.0.1", 21)
                End Using
                Exit Sub
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    Public ReadOnly Property FtpRoot() As String
        Get
            Return Path.Combine(UnitRoot, "ftp")
        End Get
    End Property

    ''' <summary>An answer that types FileName into the file dialog shown and presses its Open or
    ''' Save button, as the user does. The press comes after this tick, so that a message box the
    ''' dialog opens (file exists, folder gone) is answered or closed too.</summary>
    Public Shared Function FileAnswer(ByVal FileName As String) As Func(Of Form, Boolean)
        Return Function(f)
                   If f.GetType.Name <> "DialogForm" Then Return False
                   Dim all As List(Of Control) = Descendants(f)
                   all.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = FileName
                   Dim b As Button = all.OfType(Of Button).First(Function(x) x.Text.Replace("&", "") = "Open" Or x.Text.Replace("&", "") = "Save")
                   f.BeginInvoke(New MethodInvoker(AddressOf b.PerformClick))
                   Return True
               End Function
    End Function

    ''' <summary>An answer that presses the button with Text on a message box.</summary>
    Public Shared Function ButtonAnswer(ByVal Text As String) As Func(Of Form, Boolean)
        Return Function(f)
                   Dim b As Button = f.Controls.OfType(Of Button).FirstOrDefault(Function(x) x.Text.Replace("&", "") = Text)
                   If f.GetType.Name <> "MessageBoxForm" Or b Is Nothing Then Return False
                   b.PerformClick()
                   Return True
               End Function
    End Function

    Private Shared Function Descendants(ByVal c As Control) As List(Of Control)
        Dim l As New List(Of Control)
        For Each x As Control In c.Controls
            l.Add(x)
            l.AddRange(Descendants(x))
        Next
        Return l
    End Function

    Private Sub Closer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Closer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If f Is frm Or Not f.Visible Then Continue For
            If Answers.Count > 0 AndAlso Answers.Peek()(f) Then
                Answers.Dequeue()
            ElseIf f.GetType.Name = "MessageBoxForm" Then
                ' Mono's message box draws its text itself (field msgbox_text).
                MessageBoxes.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                f.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing asks to save an open project: the user answers No.
        Answers.Clear()
        Answers.Enqueue(ButtonAnswer("No"))
        ' The program's dialogs go before it: Mono's finalizer fails on a dialog whose owner is disposed.
        For Each fi As Reflection.FieldInfo In GetType(FirstGraph.My.MyProject.MyForms).GetFields()
            Dim f As Form = TryCast(fi.GetValue(FirstGraph.My.MyProject.Forms), Form)
            If f IsNot Nothing AndAlso f IsNot frm Then f.Dispose()
        Next
        If frm IsNot Nothing AndAlso Not frm.IsDisposed Then frm.Close()
        Closer.Enabled = False
        ONLINE = False
        If UnitProcess IsNot Nothing Then
            UnitProcess.Kill()
            UnitProcess.WaitForExit()
        End If
        If FtpProcess IsNot Nothing Then
            FtpProcess.Kill()
            FtpProcess.WaitForExit()
        End If
        If Directory.Exists(UnitRoot) Then Directory.Delete(UnitRoot, True)
    End Sub
End Class
