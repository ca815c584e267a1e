Imports System.IO

''' <summary>
''' The TCP text session as frmMain runs it (TelnetConnection, modMain.DoConnect,
''' module1.ExecuteCommand) against the unit stand-in (stubs/unit), started on free loopback ports.
''' Message boxes the program shows are counted and closed.
''' </summary>
Public Class CommTests
    Implements IDisposable

    Private UnitProcess As Process
    Private ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "unit-" & Guid.NewGuid.ToString("N"))
    Private frm As Form
    Private t As TelnetConnection
    Private WithEvents Closer As Timer
    Private MessageBoxes As Integer
    Private Started As Date

    ' Run on the test's thread: the forms and timers made here tick in its modal dialogs.
    Private Sub Connect()
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "unit", "bin", "Debug", "net48", "unit.exe")
        Dim port As Integer = ProgramFixture.FreePort()
        UnitProcess = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" {1} -udp {2} -mc {3} -root ""{4}"" -stdin", exe, port, ProgramFixture.FreePort(), ProgramFixture.FreePort(), Root)) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardInput = True})
        UnitProcess.StandardOutput.ReadLine()
        InitErr()
        frmpr2 = New frmPr()
        ' The sockets raise their events through frmMain (My.Forms), which needs a handle.
        frm = FirstGraph.My.MyProject.Forms.frmMain
        Dim h As IntPtr = frm.Handle
        t = New TelnetConnection(frm)
        CurrentUnit = New cUnit
        CurrentUnit.t = t
        CurrentUnit.Host = "127.0.0.1"
        CurrentUnit.Portnr = port
        Closer = New Timer With {.Interval = 100, .Enabled = True}
        Started = Date.Now
        DoConnect(frm, t)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        t.Disconnect()
        Closer.Dispose()
        ONLINE = False
        UnitProcess.Kill()
        UnitProcess.WaitForExit()
        Directory.Delete(Root, True)
    End Sub

    ' Closes message boxes; after a minute it aborts the waits, so a broken path fails, not hangs.
    Private Sub Closer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Closer.Tick
        If (Date.Now - Started).TotalSeconds > 60 Then t.AbortCommand() : frmpr2.Close()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If f.GetType.Name = "MessageBoxForm" Then
                MessageBoxes += 1
                f.Close()
            End If
        Next
    End Sub

    <Fact>
    Public Sub ConnectListDownloadAndUploadProgram()
        Connect()
        Assert.True(t.Initated)
        Assert.Equal(DriveTypes.XC05, CurrentUnit.Controller_type)

        ' Download program 5 as tmrLoadProg does: fload, yes, S-records.
        Dim data() As Byte = {0, 1, 2, 3, 4, 250, 66}
        Dim f As New cFile With {.FileNr = 5}
        f.SetBytes(data)
        f.SaveSrecords(True, False)
        CurrentUnit.colFiles.Add(f, "R5")
        Dim s As String = CreateSrecordDownload(5)
        Assert.Equal(0, ExecuteCommand(COMMAND_STARTLOAD_ALL, t, frm, 5))
        Assert.Equal(0, ExecuteCommand(COMMAND_YES, t, frm))
        Assert.Equal(0, ExecuteCommand(COMMAND_LOAD, t, frm, 0, s))

        Assert.Equal(0, ExecuteCommand(COMMAND_DIR, t, frm))
        Assert.Equal("unloaded", CurrentUnit.Programs(FTYPE_PROGRAM & "5").MODE_TEXT)

        ' Upload it back as the program opens it ("fdump 1 5").
        CurrentUnit.colFiles.Remove("R5")
        Assert.Equal(0, ExecuteCommand(COMMAND_DUMP, t, frm, 5, "", , False))
        Assert.Equal(data, CType(CurrentUnit.colFiles("R5"), cFile).ByteVect)
        Assert.Equal(0, MessageBoxes)
    End Sub

    <Fact>
    Public Sub UnitRefusesToDeleteALoadedProgram()
        Connect()
        Assert.Equal(0, ExecuteCommand(COMMAND_PROGRAM_NEW, t, frm, 7))
        ' Load as ProgramControl "PLOAD" does (o, load, q); the q turns the error table on.
        Assert.Equal(0, ExecuteCommand(COMMAND_OLD, t, frm, 7))
        Assert.Equal(0, ExecuteCommand(COMMAND_PROGRAMLOAD, t, frm, 7))
        Assert.Equal(0, ExecuteCommand(COMMAND_QUIT_PROGRAM, t, frm, 7))

        ' 16 = "Executing program exists", shown in a message box.
        Assert.Equal(16, ExecuteCommand(COMMAND_PROGRAMDELETE, t, frm, 7))
        Assert.Equal(1, MessageBoxes)
        Assert.Equal(0, ExecuteCommand(COMMAND_DIR, t, frm))
        Assert.Equal("stopped", CurrentUnit.Programs(FTYPE_PROGRAM & "7").MODE_TEXT)
    End Sub

    <Fact>
    Public Sub TimedOutReplyIsNotTakenIntoTheNextOne()
        Connect()
        Dim errnr As Integer, resp As String = "", ret As String = ""
        ' The unit answers "o 99" with its prompt, never with the awaited one: 2 ticks, then 10001.
        t.SendCommandSync(1, "o 99" & vbCr, 2, errnr, resp, ret, frm, "1:99>")
        Assert.Equal(10001, errnr)
        t.SendCommandSync(1, "dir" & vbCr, 100, errnr, resp, ret, frm, "1>")
        Assert.Equal(0, errnr)
        Assert.DoesNotContain("doesn't exist", ret)
    End Sub
End Class
