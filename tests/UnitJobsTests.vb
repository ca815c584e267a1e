Imports System.IO

''' <summary>frmMain's unit jobs (connection, programs on the unit, whole application and memory,
''' system commands, values) from their menus against the unit stand-in, as a user runs them.</summary>
Public Class UnitJobsTests

    ' The program started with the stand-in; the start dialog is closed without a choice.
    Private Shared Function Started(Optional ByVal Port As Integer = 0) As ProgramFixture
        Dim p As New ProgramFixture
        p.StartUnit(Port)
        p.StartProgram()
        p.Answers.Enqueue(Function(f) f.GetType.Name = "frmStart" AndAlso Close(f))
        p.ShowProgram()
        Return p
    End Function

    Private Shared Function Close(ByVal f As Form) As Boolean
        f.Close()
        Return True
    End Function

    <Fact>
    Public Sub ConnectFromTheSearchAndTheMenuThenDisconnect()
        Using p As ProgramFixture = Started(CONTROLLER_PORT_XC05)
            ' The search finds the unit (answering at 127.0.0.1) and connects to the port it reports.
            Environment.SetEnvironmentVariable("FIRSTGRAPH_SEARCH_ADDRESS", "127.0.0.1")
            p.Answers.Enqueue(Function(f) f.GetType.Name = "frmSearchControllers2" AndAlso Press(CType(f, frmSearchControllers2).Command1))
            Dim until As Date = Date.Now.AddSeconds(30)
            p.Answers.Enqueue(Function(f)
                                  Dim s As frmSearchControllers2 = TryCast(f, frmSearchControllers2)
                                  If s Is Nothing Then Return False
                                  If s.ListView1.Items.Count = 0 Then Return Date.Now > until AndAlso Close(s)
                                  s.ListView1.Items(0).Selected = True
                                  s.mnuConnect.PerformClick()
                                  Return True
                              End Function)
            CurrentUnit.Portnr = CONTROLLER_PORT_NORMAL
            p.frm.mnuSearchC.PerformClick()
            Assert.True(p.frm.Enabled)
            Assert.Equal(0, p.Answers.Count)
            Assert.Equal(CONTROLLER_PORT_XC05, CurrentUnit.Portnr)
            Assert.True(CurrentUnit.t.Initated)
            Assert.True(ONLINE)
            Assert.True(p.frm.tv.Nodes.Find("aa1", True).Length = 1)

            p.frm.mnuConnect.PerformClick()
            Assert.True(p.frm.mnuDissconnectFromUnit.Enabled)
            p.frm.mnuDissconnectFromUnit.PerformClick()
            Assert.False(CurrentUnit.t.Connected)
            Assert.False(ONLINE)
            p.frm.mnuConnect.PerformClick()
            p.frm.mnuConnecttoUnit.PerformClick()
            Assert.True(CurrentUnit.t.Initated)
            Assert.Equal(DriveTypes.XC05, CurrentUnit.Controller_type)
            Assert.Empty(p.MessageBoxes)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectWhereNothingListens()
        Using p As ProgramFixture = Started()
            CurrentUnit.Portnr = ProgramFixture.FreePort()
            p.frm.mnuConnecttoUnit.PerformClick()
            Assert.False(CurrentUnit.t.Initated)
            Assert.False(ONLINE)
            Assert.Equal({"Connection Failed !", "Connection failed."}, p.MessageBoxes)
        End Using
    End Sub

    <Fact>
    Public Sub StartStopLoadUnloadAndDownloadOfAProgram()
        Using p As ProgramFixture = Connected({5})
            p.Answers.Enqueue(ProgramFixture.ButtonAnswer("Yes"))
            p.frm.mnuDownloadtounit.PerformClick()
            p.ClickNode("aa1")
            ProgramCommand(p, p.frm.mnuPLoad, "STOPPED")
            ProgramCommand(p, p.frm.cmenuPStart, "RUNNING")
            ProgramCommand(p, p.frm.mnuPStop, "STOPPED")
            ProgramCommand(p, p.frm.cmenupunload, "UNLOADED")

            ' The edited program goes down again on its own (tmrLoadProg).
            CType(CurrentUnit.colFiles("R5"), cFile).SetBytes({0, 9, 8})
            Focus(p, 5)
            OpenMenu(p, p.frm.mnuPDOWN)
            p.frm.mnuPDOWN.PerformClick()
            ProgramFixture.DoEvents(200)
            CurrentUnit.colFiles.Remove("R5")
            Assert.Equal(0, ExecuteCommand(COMMAND_DUMP, CurrentUnit.t, p.frm, 5, "", , False))
            Assert.Equal(New Byte() {0, 9, 8}, CType(CurrentUnit.colFiles("R5"), cFile).ByteVect)
            Assert.Equal(0, p.Answers.Count)
            Assert.Empty(p.MessageBoxes)
        End Using
    End Sub

    <Fact>
    Public Sub DownloadUploadBackupClearAndRestoreOfTheApplication()
        Using p As ProgramFixture = Connected({5, 7})
            p.Answers.Enqueue(ProgramFixture.ButtonAnswer("Yes"))
            p.frm.mnuDownloadtounit.PerformClick()
            CurrentUnit.colFiles.Remove("R5")
            CurrentUnit.colFiles.Remove("R7")
            ' Uploaded back unchanged; the user doesn't save the project now.
            p.Answers.Enqueue(ProgramFixture.ButtonAnswer("No"))
            p.frm.mnuUpload.PerformClick()
            Assert.Equal(Program(5), CType(CurrentUnit.colFiles("R5"), cFile).ByteVect)
            Assert.Equal(Program(7), CType(CurrentUnit.colFiles("R7"), cFile).ByteVect)

            p.frm.mnub1.PerformClick()
            p.Answers.Enqueue(ProgramFixture.ButtonAnswer("Yes"))
            p.frm.mnuClear.PerformClick()
            Assert.False(CurrentUnit.t.Connected)
            p.frm.mnuConnecttoUnit.PerformClick()
            p.ClickNode("aa1")
            Assert.Equal(0, p.frm.lv.Items.Count)
            p.Answers.Enqueue(ProgramFixture.ButtonAnswer("Yes"))
            p.frm.mnub2.PerformClick()
            Assert.True(CurrentUnit.t.Initated)
            p.ClickNode("aa1")
            Assert.Equal({"pa5", "pa7"}, p.frm.lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Name))
            Assert.Equal(0, p.Answers.Count)
            Assert.Empty(p.MessageBoxes)
        End Using
    End Sub

    <Fact>
    Public Sub ProjectSavedOpenedListedOfflineAndDownloadedToAClearedUnit()
        Dim a As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".mcd")
        Using p As ProgramFixture = Started()
            AddPrograms({5, 7})
            ' Kept in the project as the editor's save keeps them.
            SaveFIle("", True)
            p.Answers.Enqueue(ProgramFixture.FileAnswer(a))
            p.frm.mnuSaveProj.PerformClick()
            p.frm.mnuNewProj.PerformClick()
            p.Answers.Enqueue(ProgramFixture.FileAnswer(a))
            p.frm.mnuOpenProj.PerformClick()
            ' Offline, the project's programs are listed under its backup node.
            p.ClickNode("d11")
            Assert.Equal({"de5", "de7"}, p.frm.lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Name))

            p.frm.mnuConnecttoUnit.PerformClick()
            p.Answers.Enqueue(ProgramFixture.ButtonAnswer("Yes"))
            p.frm.mnuDownloadtounit.PerformClick()
            p.ClickNode("aa1")
            Assert.Equal({"pa5", "pa7"}, p.frm.lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Name))
            Assert.Equal(0, p.Answers.Count)
            Assert.Empty(p.MessageBoxes)
        End Using
        File.Delete(a)
    End Sub

    <Fact>
    Public Sub BAreaLoadedFromTheProjectAndDumpedBack()
        Using p As ProgramFixture = Connected({})
            ' The project holds the B area of a unit: one pac TANK whose 12 bytes follow the table.
            Dim b() As Byte = {0, 0, 1, 0, 1, 0, 1, 0, 0, 0, &H14, 0, &H18, 0, 0, 0, 12, 84, 65, 78, 75, 0, 0, 0, 0, 0, 0, 0, 1, 0, 0, 0, 0, 0, 0, 0, 0}
            Dim s As String = ""
            CreateSrecords(b, s, 0, &H140000, True, False)
            GlobalFileSave.BattDump.Exists = True
            GlobalFileSave.BattDump.str1 = s
            p.frm.ToolStripMenuItem4.PerformClick()

            GlobalFileSave.BattDump.Exists = False
            GlobalFileSave.BattDump.str1 = ""
            gSIG_AREA.n_pac = 0
            ' Dump B area is disabled in the designer and nothing enables it.
            p.frm.mnuDumpB.Enabled = True
            p.frm.mnuDumpB.PerformClick()
            Assert.True(GlobalFileSave.BattDump.Exists)
            Assert.Equal(1, gSIG_AREA.n_pac)
            Assert.Equal("TANK", gSIG_AREA.pacs(1).sname)
            Assert.Equal(12, gSIG_AREA.pacs(1).siglen)
            ' Loaded again from the dump.
            p.frm.mnuLoadBArea.Enabled = True
            p.frm.mnuLoadBArea.PerformClick()
            Assert.Empty(p.MessageBoxes)
        End Using
    End Sub

    <Fact>
    Public Sub FirmwareForceRestartAndClearWithRestart()
        Dim image As String = Path.GetTempFileName
        File.WriteAllBytes(image, {1, 2, 3, 4, 5, 6, 7, 8})
        Using p As ProgramFixture = Connected({})
            p.Answers.Enqueue(ProgramFixture.FileAnswer(image))
            p.frm.UpdateFirmwareToolStripMenuItem2.PerformClick()
            Assert.Equal({1, 2, 3, 4, 5, 6, 7, 8}, Dump(p, FIRMWARE_FILE))

            ' The unit node's menu opens only while connected to an XC05.
            p.frm.SystemCommand.Show(p.frm.tv, 5, 5)
            Assert.True(p.frm.SystemCommand.Visible)
            p.frm.RestartMicroControllerToolStripMenuItem.PerformClick()
            Assert.True(p.frm.Enabled)
            Assert.False(CurrentUnit.t.Connected)
            p.frm.SystemCommand.Show(p.frm.tv, 5, 5)
            Assert.False(p.frm.SystemCommand.Visible)

            p.frm.mnuConnecttoUnit.PerformClick()
            p.Answers.Enqueue(ProgramFixture.ButtonAnswer("Yes"))
            p.frm.ForceRestartAndClearFilesystemToolStripMenuItem.PerformClick()
            Assert.False(CurrentUnit.t.Connected)
            p.frm.mnuConnecttoUnit.PerformClick()
            Assert.Null(Dump(p, FIRMWARE_FILE))
            Assert.Equal(0, p.Answers.Count)
            Assert.Empty(p.MessageBoxes)
        End Using
        File.Delete(image)
    End Sub

    <Fact>
    Public Sub CanStatisticsReadAndResetAndALoggedValue()
        Using p As ProgramFixture = Connected({})
            ' Two readings of the statistics are listed, then the user resets the counters; the
            ' unit's next answer counts from the reset.
            ' (Without answers the window is closed after 30 s, so the test fails instead of hanging.)
            Dim until As Date = Date.Now.AddSeconds(30)
            p.Answers.Enqueue(Function(f)
                                  Dim c As frmCanCpm = TryCast(f, frmCanCpm)
                                  If c Is Nothing OrElse (CanStat(0) < 2 And Date.Now < until) Then Return False
                                  c.ResetCANCountersToolStripMenuItem.PerformClick()
                                  Return True
                              End Function)
            p.Answers.Enqueue(Function(f) TypeOf f Is frmCanCpm AndAlso (CanStat(0) = 1 Or Date.Now > until) AndAlso Close(f))
            p.frm.CANStatisticsToolStripMenuItem.PerformClick()
            Assert.Equal(0, p.Answers.Count)
            Dim rows As ListBox = FirstGraph.My.MyProject.Forms.frmCanCpm.ListBox1
            Assert.Equal(4, rows.Items.Count)
            Assert.Contains("CAN1:  Nr. of can errors: 0", CStr(rows.Items(1)))

            ' A value the function-diagram editor put in the log (integer output 3 of block 2 in
            ' program 5) is read again on each LogTimer tick.
            p.frm.mnuLogWindow.PerformClick()
            CheckLog(1, 5, 1, 2, 3, 0, CurrentUnit.Host, "Pump starts")
            ProgramFixture.DoEvents(1500)
            Dim first As String = CType(LogCollection(1), cLogValue).GetValue2
            ProgramFixture.DoEvents(1500)
            Assert.NotEqual(first, CType(LogCollection(1), cLogValue).GetValue2)
            Assert.True(FirstGraph.My.MyProject.Forms.frmLogTab.lv.Items.Count >= 2)
            Assert.Empty(p.MessageBoxes)
        End Using
    End Sub

    ' Reads file nr from the unit as the program opens a program (fdump 1 nr); Nothing when the
    ' unit has no such file.
    Private Shared Function Dump(ByVal p As ProgramFixture, ByVal nr As Integer) As Byte()
        If CurrentUnit.colFiles.Contains("R" & nr) Then CurrentUnit.colFiles.Remove("R" & nr)
        Assert.Equal(0, ExecuteCommand(COMMAND_DUMP, CurrentUnit.t, p.frm, nr, "", , False))
        If Not CurrentUnit.colFiles.Contains("R" & nr) Then Return Nothing
        Return CType(CurrentUnit.colFiles("R" & nr), cFile).ByteVect.Skip(1).ToArray
    End Function

    ' Connected to the stand-in with a project holding these programs, as the editor leaves them.
    Private Shared Function Connected(ByVal Programs() As Integer) As ProgramFixture
        Dim p As ProgramFixture = Started()
        AddPrograms(Programs)
        p.frm.mnuConnecttoUnit.PerformClick()
        Return p
    End Function

    Private Shared Sub AddPrograms(ByVal Programs() As Integer)
        For Each nr As Integer In Programs
            Dim f As New cFile With {.FileNr = nr}
            f.SetBytes(Program(nr))
            CurrentUnit.colFiles.Add(f, "R" & nr)
        Next
    End Sub

    <Fact>
    Public Sub ListPacCreatedReadBackAndDeletedFromItsMenu()
        Using p As ProgramFixture = Started()
            p.frm.mnuConnecttoUnit.PerformClick()
            p.ClickNode("da1")
            ' New pac: a list (the editor's default) LST of 5 pacs; a field that is not a number is
            ' refused, also after a valid one (the clicks run after this answer, so the refusal's
            ' message box is answered too).
            p.Answers.Enqueue(Function(f)
                                  Dim e As frmPacEditor = TryCast(f, frmPacEditor)
                                  If e Is Nothing Then Return False
                                  e.txt(0).Text = "LST"
                                  e.txt(5).Text = "2"
                                  e.txt(6).Text = "x"
                                  e.txt(9).Text = "5"
                                  e.BeginInvoke(Sub()
                                                    e.cmdSave.PerformClick()
                                                    e.txt(6).Text = "0"
                                                    e.cmdSave.PerformClick()
                                                End Sub)
                                  Return True
                              End Function)
            p.frm.cmenuEdit.Show(p.frm.lv, 5, 5)
            p.frm.cmenuEditNew.PerformClick()
            Assert.Equal("5", p.frm.lv.Items("L_LST").SubItems(3).Text)
            ' Its 5 pacs of 2 reals take 40 bytes of the local database memory.
            p.ClickNode("sa")
            Assert.Equal(40.0F, MCMEM.LocalComm.Used)
            p.ClickNode("da1")
            p.frm.lv.Items("L_LST").Focused = True
            p.frm.lv.Items("L_LST").Selected = True
            p.Answers.Enqueue(ProgramFixture.ButtonAnswer("Yes"))
            p.frm.cmenuEdit.Show(p.frm.lv, 5, 5)
            p.frm.cmenueditdelete.PerformClick()
            Assert.Equal(0, p.frm.lv.Items.Count)
            ' The session is back at the unit prompt: the next command is answered.
            Assert.Equal(0, ExecuteCommand(COMMAND_SPACE, CurrentUnit.t, p.frm))
            Assert.Equal(0, p.Answers.Count)
            Assert.Equal({"Incorrect value. (0-255)"}, p.MessageBoxes)
        End Using
    End Sub

    <Fact>
    Public Sub SetupsOpenedFromTheListLeaveTheMainWindowEnabled()
        Using p As ProgramFixture = Started()
            p.frm.mnuConnecttoUnit.PerformClick()
            For Each k As String In {"gaSerial Ports", "haClocks"}
                p.ClickNode(k)
                p.frm.lv.Items(0).Selected = True
                p.frm.lv.Items(0).Focused = True
                p.Answers.Enqueue(Function(f) f.Controls("cmdCancel") IsNot Nothing AndAlso Press(f.Controls("cmdCancel")))
                GetType(frmMain).GetMethod("lv_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(p.frm, {p.frm.lv, EventArgs.Empty})
                Assert.Equal(0, p.Answers.Count)
                Assert.True(p.frm.Enabled, k)
            Next
            Assert.Empty(p.MessageBoxes)
        End Using
    End Sub

    ' Data from index 1, an even count (the S-records the program writes are padded to one).
    Private Shared Function Program(ByVal nr As Integer) As Byte()
        Return {0, 1, 2, 3, 250, 66, CByte(nr)}
    End Function

    Private Shared Sub OpenMenu(ByVal p As ProgramFixture, ByVal m As ToolStripMenuItem)
        If m.Owner Is p.frm.cmenuEditPrograms Then p.frm.cmenuEditPrograms.Show(p.frm.lv, 5, 5) Else p.frm.mnuEdit.PerformClick()
    End Sub

    Private Shared Sub Focus(ByVal p As ProgramFixture, ByVal nr As Integer)
        p.frm.lv.Items("pa" & nr).Focused = True
    End Sub

    ' Runs a program command on program 5 from its item in the Edit menu or the list's context
    ' menu, opened first, and sees the mode it left.
    Private Shared Sub ProgramCommand(ByVal p As ProgramFixture, ByVal m As ToolStripMenuItem, ByVal Mode As String)
        Focus(p, 5)
        OpenMenu(p, m)
        m.PerformClick()
        Assert.Equal(Mode, p.frm.lv.Items("pa5").SubItems(2).Text)
    End Sub

    Private Shared Function Press(ByVal b As Button) As Boolean
        b.PerformClick()
        Return True
    End Function
End Class
