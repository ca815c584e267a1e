Option Compare Text

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Startup order matters: the connection is created first and handed to the new unit, so the
    ''' unit and this form reach the unit through the same connection. The unit node is added only
    ''' after OpenLastInfo, so its key and text show whatever number and host the unit holds by
    ''' then. Under On Error Resume Next a failing step is skipped and the remaining steps still
    ''' run.
    ''' </summary>
    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        t = New TelnetConnection(Me)
        CurrentUnit = New cUnit
        CurrentUnit.t = t
        OpenLastInfo()
        ' UnitNode is kept in a field so that tv_MouseDown can recognise this node by reference
        ' and give it the SystemCommand context menu.
        UnitNode = tv.Nodes.Add("ca" & CurrentUnit.Nr, "Unit " & CurrentUnit.Nr & " (" & CurrentUnit.Host & ")", "r1", "r1")
        tv.SelectedNode = UnitNode
        oSplitH = New cSplitterH(Me, tv, lv)
        UpdateLastPaths()
        TxtConvert.UpdateTexts(Me)
    End Sub

    ''' <summary>
    ''' When the program was started with a file name, that project is opened directly, and neither
    ''' the start dialog nor the Enabled reset below runs.
    ''' </summary>
    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        On Error Resume Next
        If StartFileName <> "" Then
            OpenProj(StartFileName, System.IO.Path.GetFileName(StartFileName))
            Exit Sub
        End If
        ' frmStart returns a choice: 1 starts a new project, 2 opens one, and 3 reads a FirstDoc
        ' file. Any other value, such as a cancelled dialog, falls through without action. The
        ' matching menu handlers are called directly, with their menu item as sender.
        Select Case frmStart.ShowWindow(Me)
            Case 1
                mnuNewProj_Click(mnuNewProj, New System.EventArgs())
            Case 2
                mnuOpenProj_Click(mnuOpenProj, New System.EventArgs())
            Case 3
                mnuDownload_Click(mnuDownload, New System.EventArgs())
        End Select
        ' Under Mono a dialog shown from Shown leaves the form disabled when it closes.
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Resize can be raised before Load has created oSplitH. On Error Resume Next lets that call
    ''' fail without stopping the form.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        On Error Resume Next
        ' A minimized form has no useful client area, so the splitter keeps its last layout until
        ' the window is restored.
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub
        ' The splitter divides the space between the bottom of the menu and the top of the status
        ' bar.
        oSplitH.Resize(MainMenu1.Bottom, sb.Top)
    End Sub

    ''' <summary>
    ''' The save question is asked only when the project has a file name, so a new project that was
    ''' never saved closes without asking. Yes saves and closes, No closes without saving, and
    ''' Cancel keeps the form open.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        If LastFileName <> "" Then
            Select Case MsgBox("Save project " & LastFileName & " ?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)
                Case MsgBoxResult.Yes
                    SaveFIle(LastFileName, False)
                Case MsgBoxResult.Cancel
                    e.Cancel = True
                    ' Leaving here also skips the Disconnect below, so a cancelled close keeps the
                    ' unit connected.
                    Exit Sub
            End Select
        End If
        t.Disconnect()
    End Sub

    ''' <summary>
    ''' Runs after the form is gone. Settings are saved first, then logging, the UDP form and the
    ''' drawing are shut down. Under On Error Resume Next each step runs even if an earlier one
    ''' fails.
    ''' </summary>
    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        SaveLastInfo()
        StopLogMess()
        messOBJ.StopLog()
        frmUDP2.Close()
        mcdraw.Destroy()
    End Sub

    ''' <summary>
    ''' Polls the connection state on every tick. IsClosed is a flag set elsewhere. It is cleared
    ''' before the unit is dropped, so each reported close is handled only once.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer3.Tick
        On Error Resume Next
        If IsClosed Then
            IsClosed = False
            ONLINE = False
            DRUnit()
        End If
        ' The status text and both menu items follow t.Connected at each tick, so they catch up
        ' with a lost connection within one timer interval.
        If t.Connected Then
            _sb_Panel1.Text = "Connected to " & CurrentUnit.Host & ":" & CurrentUnit.Portnr
        Else
            _sb_Panel1.Text = "Not connected"
        End If
        mnuDissconnectFromUnit.Enabled = t.Connected
        mnuLogWindow.Enabled = t.Connected
    End Sub

    ''' <summary>
    ''' Left-click handler for the tree. The node is selected, and the list view is filled according
    ''' to the node type.
    ''' </summary>
    Friend Sub tv_NodeClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tv.NodeMouseClick
        Dim Node As System.Windows.Forms.TreeNode = eventArgs.Node
        On Error Resume Next

        Dim UpdCollapse As Boolean = True
        tv.SelectedNode = Node
        ' cmenuEdit is the default list menu. Only the programs node replaces it below.
        lv.ContextMenuStrip = cmenuEdit
        ' Dispatch on the first two characters of the node key set when the node was created.
        Select Case Mid(Node.Name, 1, 2)
            Case FTYPE_PROGRAMS
                lv.ContextMenuStrip = cmenuEditPrograms
                ' The program list is rebuilt only when the DIR command returns 0. On an error,
                ' the list view keeps its previous content.
                If ExecuteCommand(COMMAND_DIR, t, Me) = 0 Then UpdatePrograms(Nothing)
            Case FTYPE_DISPMEDIA
                ' The display nodes rebuild their own child nodes, so UpdCollapse is cleared for
                ' them.
                UpdCollapse = False
                UpdateDispMedia(Node)
            Case FTYPE_DISPLIST
                UpdCollapse = False
                UpdateDispList(Node)
            Case FTYPE_DISPPAC
                UpdCollapse = False
                UpdateDispPac(Node)
            Case FTYPE_MEM
                UpdateMem(Node)
            Case FTYPE_MEMPROG
                UpdateMemProg(Node)
            Case FTYPE_CPU
                UpdateCPU(Node)
            Case FTYPE_MESSAGES
                UpdateMess(Node)
            Case FTYPE_SETUPS, FTYPE_CLOCKS, FTYPE_NETS
                ' Setups, clocks and nets share one updater. It gets the two-character type to
                ' tell them apart, and the node's Tag as the object to show.
                UpdateSetups(Mid(Node.Name, 1, 2), Node.Tag)
            Case FTYPE_IOCARD
                UpdateIoCards(Node.Tag, Node)
            Case FTYPE_IO2
                UpdateIoSignals(Node.Tag)
            Case FTYPE_PACS
                UpdatePacs()
            Case FTYPE_DATABASEMEMORY
                UpdateDatabaseMem(Node)
            Case FTYPE_SIOXSET
                UpdateSiox(Node)
            Case FTYPE_MODBUSTCPG, FTYPE_MODBUSTCPQ
                ' Both Modbus TCP node types share one updater, which is given the type prefix to
                ' tell them apart.
                UpdateModbusTCP(Node, Mid(Node.Name, 1, 2))
            Case FTYPE_UCONF
                UpdateUconf(Node)
            Case FTYPE_PASSWORDS
                UpdatePasswords(Node)
            Case FTYPE_DATE
                UpdateDate(Node)
            Case FTYPE_BACKUPS
                UpdateBackups(Node)
            Case FTYPE_MODELICA
                UpdateModelicaModels(Node)
            Case FTYPE_MODEL
                UpdateModelicaVars(Node.Tag)
            Case FTYPE_PYTHON
                ' The script listing always starts at a fixed folder on the unit. It is not taken
                ' from the node.
                UpdatePython(Node, "/home/pi/projects/pythons")
            Case FTYPE_USERFILES
                UpdateUserFiles(Node)
            Case FTYPE_PROGRAMS_B
                UpdatePrograms_B(Node)
            ' Grouping nodes only list their child nodes in the list view.
            Case FTYPE_UNIT, FTYPE_IO, FTYPE_DISPPACS, FTYPE_INFO, FTYPE_SETTINGS, FTYPE_DATABASESETTINGS, FTYPE_MODBUSTCP, FTYPE_SYSTEM
                UpdateListNodes(Node)
            Case Else
                UpdateDefault()
        End Select
        ' Only nodes that rebuild their own children leave the added pac nodes in place.
        If UpdCollapse Then RemoveDispPacs()
        ' CollapseNodes runs for every node type, after the list has been filled.
        CollapseNodes(Node)
    End Sub

    ''' <summary>
    ''' Records the pressed button for other handlers and chooses the tree's context menu before the
    ''' click is processed.
    ''' </summary>
    Private Sub tv_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles tv.MouseDown
        On Error Resume Next
        mRightButton = eventArgs.Button
        Dim nd As TreeNode = tv.GetNodeAt(eventArgs.X, eventArgs.Y)
        ' A press on empty tree space leaves the selection and the context menu as they were.
        If nd Is Nothing Then Exit Sub
        ' A left click is selected by tv_NodeClick. A right click must select the node here, so
        ' that the context menu acts on the node under the mouse.
        If eventArgs.Button = MouseButtons.Right Then tv.SelectedNode = nd
        If nd Is UnitNode Then
            tv.ContextMenuStrip = SystemCommand
        Else
            tv.ContextMenuStrip = Nothing
        End If
    End Sub

    Private Sub lv_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lv.DoubleClick
        LVDBLCLICK(False)
    End Sub

    ''' <summary>
    ''' GetObjectName2 names the type of the focused list object. Edit is enabled for any named
    ''' object, but Delete only for pacs and programs, the two cases cmenueditdelete_Click handles.
    ''' </summary>
    Private Sub lv_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lv.SelectedIndexChanged
        On Error Resume Next
        Dim o As Object = Nothing
        Dim strName As String = GetObjectName2(o)
        cmenueditEdit.Enabled = strName <> ""
        cmenueditdelete.Enabled = strName = "CPAC" Or strName = "CPROGRAM"
        If lv.FocusedItem Is Nothing Then Exit Sub
        ' The status panel briefly shows the focused item. Timer3 overwrites it with the
        ' connection state on its next tick.
        _sb_Panel1.Text = lv.FocusedItem.Text
    End Sub

    ''' <summary>
    ''' Runs when the Connect menu opens, so each item matches the current connection state.
    ''' </summary>
    Private Sub mnuConnect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuConnect.Click
        On Error Resume Next
        mnuConnecttoUnit.Enabled = Not t.Connected
        mnuDissconnectFromUnit.Enabled = t.Connected
    End Sub

    Private Sub mnuConnecttoUnit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuConnecttoUnit.Click
        On Error Resume Next
        ' A close of the last connection that Timer3 has not handled yet would drop this one.
        IsClosed = False
        ' DoConnect may fail without an error. Only t.Initated decides whether the form goes
        ' online and rebuilds the tree.
        DoConnect(Me, t)
        If t.Initated Then
            ONLINE = True
            UpdateTree()
            mnuDissconnectFromUnit.Enabled = True
            mnuLogWindow.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The unit is dropped before ONLINE is cleared. The two menu items are disabled at once rather
    ''' than waiting for Timer3.
    ''' </summary>
    Private Sub mnuDissconnectFromUnit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDissconnectFromUnit.Click
        On Error Resume Next
        DRUnit()
        ONLINE = False
        mnuDissconnectFromUnit.Enabled = False
        mnuLogWindow.Enabled = False
    End Sub

    ''' <summary>
    ''' Raised by the connection when the unit reports a watchdog restart. The unit is dropped just
    ''' as for a manual disconnect, and the user is told why.
    ''' </summary>
    Private Sub t_Controller_WD() Handles t.Controller_WD
        On Error Resume Next
        DRUnit()
        ONLINE = False
        MsgBox("The unit has restarted (watchdog). The connection is closed.", MsgBoxStyle.Exclamation)
    End Sub

    ''' <summary>
    ''' Shared by Upload and Update. The tree is rebuilt only after a successful upload, which
    ''' ExecuteCommand reports by returning 0. Saving then goes through the normal save path, so a
    ''' new project still asks for a file name.
    ''' </summary>
    Private Sub mnuUpload_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuUpload.Click, mnuUpdate.Click
        On Error Resume Next
        If ExecuteCommand(COMMAND_UPLOAD, t, Me) <> 0 Then Exit Sub
        DecodeDir2()
        UpdateTree()
        If MsgBox("Application uploaded. Save project?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            mnuSaveProj_Click(mnuSaveProj, New System.EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' TextString(236) is the confirmation text. The S-record text is built before the first
    ''' command. Each command runs only while the ones before it returned 0, and the program list is
    ''' refreshed at the end.
    ''' </summary>
    Private Sub mnuDownloadtounit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDownloadtounit.Click
        On Error Resume Next
        If MsgBox(TextString(236), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        Dim s As String = CreateSrecordDownload(0)
        If ExecuteCommand(COMMAND_STARTLOAD_ALL, t, Me, 0) <> 0 Then Exit Sub
        If ExecuteCommand(COMMAND_LOAD, t, Me, 0, s) <> 0 Then Exit Sub
        If ExecuteCommand(COMMAND_DIR, t, Me) = 0 Then UpdatePrograms(Nothing)
    End Sub

    ''' <summary>
    ''' DRUnit runs after the clear command whatever its result, so the view always drops the unit's
    ''' state.
    ''' </summary>
    Private Sub mnuClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuClear.Click
        On Error Resume Next
        If MsgBox("Clear unit?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        ExecuteCommand(COMMAND_CLEAR, t, Me)
        DRUnit()
    End Sub

    Private Sub mnub1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnub1.Click
        ExecuteCommand(COMMAND_BACKUP, t, Me, 1)
    End Sub

    ''' <summary>
    ''' After a restore the unit is dropped and reconnected through the connect handler, so the tree
    ''' is rebuilt from what the unit now holds.
    ''' </summary>
    Private Sub mnub2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnub2.Click
        On Error Resume Next
        If MsgBox(TextString(466), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        ExecuteCommand(COMMAND_RESTORE, t, Me, 1)
        DRUnit()
        mnuConnecttoUnit_Click(mnuConnecttoUnit, New System.EventArgs())
    End Sub

    Private Sub mnuDumpB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDumpB.Click
        ExecuteCommand(COMMAND_UPLOAD_BAREA, t, Me)
    End Sub

    ''' <summary>
    ''' Only a stored battery-area dump can be sent. Its text goes to the unit as the command's
    ''' data.
    ''' </summary>
    Private Sub mnuLoadBArea_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuLoadBArea.Click, ToolStripMenuItem4.Click
        If Not GlobalFileSave.BattDump.Exists Then Exit Sub
        ExecuteCommand(COMMAND_DOWNLOAD_BAREA, t, Me, 0, GlobalFileSave.BattDump.str1)
    End Sub

    ''' <summary>
    ''' One handler for the menu bar and the context menu. The sender is matched against both item
    ''' pairs. PDOWN is the only command that passes False as the second argument.
    ''' </summary>
    Private Sub ProgramCommand_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrun.Click, cmenuPStart.Click, mnuPStop.Click, cmenupStop.Click, mnuPLoad.Click, cmenupload.Click, mnuPUnload.Click, cmenupunload.Click, mnuPDOWN.Click
        If eventSender Is mnuPrun Or eventSender Is cmenuPStart Then ProgramControl("PRUN", True)
        If eventSender Is mnuPStop Or eventSender Is cmenupStop Then ProgramControl("PSTOP", True)
        If eventSender Is mnuPLoad Or eventSender Is cmenupload Then ProgramControl("PLOAD", True)
        If eventSender Is mnuPUnload Or eventSender Is cmenupunload Then ProgramControl("PUNLOAD", True)
        If eventSender Is mnuPDOWN Then ProgramControl("PDOWN", False)
    End Sub

    ''' <summary>
    ''' A one-shot timer: it disables itself first, so each enabling loads mDownProg once. Compared
    ''' with the full download, this sequence also answers COMMAND_YES after the start-load command,
    ''' and an empty S-record text stops it before any command is sent.
    ''' </summary>
    Private Sub tmrLoadProg_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrLoadProg.Tick
        On Error Resume Next
        tmrLoadProg.Enabled = False
        Dim s As String = CreateSrecordDownload(mDownProg)
        If s = "" Then Exit Sub
        If ExecuteCommand(COMMAND_STARTLOAD_ALL, t, Me, mDownProg) <> 0 Then Exit Sub
        If ExecuteCommand(COMMAND_YES, t, Me) <> 0 Then Exit Sub
        If ExecuteCommand(COMMAND_LOAD, t, Me, 0, s) <> 0 Then Exit Sub
        If ExecuteCommand(COMMAND_DIR, t, Me) = 0 Then UpdatePrograms(Nothing)
    End Sub

    ''' <summary>
    ''' The system menu opens only while connected to a unit of controller type XC05. In every other
    ''' case the opening is cancelled.
    ''' </summary>
    Private Sub SystemCommand_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SystemCommand.Opening
        e.Cancel = Not (t.Connected And CurrentUnit.Controller_type = DriveTypes.XC05)
    End Sub

    Private Sub ForceRestart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ForceRestartOfXC05ToolStripMenuItem.Click, RestartMicroControllerToolStripMenuItem.Click
        ' frmMCForce is given mode 0 here and mode 1 for the clear-and-restart variant. A result
        ' of 1 means the restart happened, so the unit is dropped.
        If New frmMCForce().ShowWindow("Force restart", "Restarting the MicroController ...", t, Me, 0) = 1 Then DRUnit()
    End Sub

    Private Sub ForceRestartAndClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ForceRestartAndClearFilesystemToolStripMenuItem.Click, ClearFilesystemAndRestartToolStripMenuItem.Click
        If MsgBox(TextString(410), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        If New frmMCForce().ShowWindow("Clear filesystem and restart", "Clearing the filesystem and restarting the MicroController ...", t, Me, 1) = 1 Then DRUnit()
    End Sub

    ''' <summary>
    ''' The chosen file is converted into a temporary S-record file under FIRMWARE_FILE and sent
    ''' through the connection. The temporary file is deleted afterwards, whatever the send
    ''' returned.
    ''' </summary>
    Private Sub UpdateFirmware_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpdateFirmwareToolStripMenuItem1.Click, UpdateFirmwareToolStripMenuItem2.Click
        On Error Resume Next
        cdlgOpen.Filter = "Firmware (*.*)|*.*"
        If cdlgOpen.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        Dim srec As String = System.IO.Path.GetTempFileName
        CreateSrecordsFile(cdlgOpen.FileName, srec, FIRMWARE_FILE, 0, True, True, 32)
        SendSrecordsFile(srec, t, Me, FIRMWARE_FILE)
        Kill(srec)
    End Sub

    Private Sub CANStatistics_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CANStatisticsToolStripMenuItem.Click, ShowCANStatisticsToolStripMenuItem.Click
        frmCanCpm.ShowWindow(CurrentUnit.Host, Me)
    End Sub

    Private Sub mnuLogWindow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuLogWindow.Click
        LogForm = frmLogTab
        LogForm.ShowWindow(Me)
    End Sub

    ''' <summary>
    ''' The interval is read again on every tick, so a new LogSet.UpdateTime takes effect from the
    ''' next tick. A value the Timer rejects raises an error that On Error Resume Next skips, and
    ''' the previous interval stays.
    ''' </summary>
    Private Sub LogTimer_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LogTimer.Tick
        On Error Resume Next
        LogTimer.Interval = LogSet.UpdateTime
        ' Log values are requested only while something is logged and the unit is connected.
        If LogCollection.Count > 0 And t.Connected Then frmUDP2.GetLog(CurrentUnit.Host)
    End Sub

    ''' <summary>
    ''' Polls pac values only while a pac display node is selected and the unit is connected. The
    ''' node key supplies the pac number, and its Tag supplies the pac name and media.
    ''' </summary>
    Private Sub tmrGetPac_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrGetPac.Tick
        On Error Resume Next
        If Not t.Connected Or Mid(tv.SelectedNode.Name, 1, 2) <> FTYPE_DISPPAC Then Exit Sub
        Dim p As cPac = tv.SelectedNode.Tag
        frmUDP2.GetPac(GetMediaNR(p.Media), p.PacName, GetPacNrFromKey(tv.SelectedNode.Name), CurrentUnit.Host)
    End Sub

    ''' <summary>
    ''' Starts a new project: the connection is closed, and the unit, texts and file save are
    ''' replaced by empty ones. The text table keeps one slot, index 0, with a count of 0. Only the
    ''' children of the root node are cleared, so the unit node survives.
    ''' </summary>
    Private Sub mnuNewProj_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuNewProj.Click
        On Error Resume Next
        t.Disconnect()
        ONLINE = False
        CurrentUnit = New cUnit
        CurrentUnit.t = t
        colTexts = New Collection
        GlobalFileSave = New typFileSave
        GlobalFileSave.Texts.Nr = 0
        ReDim GlobalFileSave.Texts.Text(0)
        LastFileName = ""
        Me.Text = "MicroController programming tool"
        tv.Nodes.Item(0).Nodes.Clear()
        lv.Items.Clear()
        lv.Columns.Clear()
        UpdateTree()
    End Sub

    Private Sub mnuOpenProj_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOpenProj.Click
        On Error Resume Next
        cdlgOpen.Filter = "Project (*.mcd)|*.mcd"
        cdlgOpen.FileName = ""
        If cdlgOpen.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        OpenProj(cdlgOpen.FileName, System.IO.Path.GetFileName(cdlgOpen.FileName))
    End Sub

    ''' <summary>
    ''' A project without a file name goes through Save As instead. Otherwise it is saved in place
    ''' and recorded as the last project.
    ''' </summary>
    Private Sub mnuSaveProj_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveProj.Click
        On Error Resume Next
        If LastFileName = "" Then
            mnuSaveAs_Click(mnuSaveAs, eventArgs)
            Exit Sub
        End If
        SaveFIle(LastFileName, False)
        SaveLastProject(LastFileName, System.IO.Path.GetFileName(LastFileName))
    End Sub

    ''' <summary>
    ''' The file is written before LastFileName changes, so a failed save under On Error Resume Next
    ''' still goes on to rename the title and update the recent list.
    ''' </summary>
    Private Sub mnuSaveAs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveAs.Click
        On Error Resume Next
        cdlgSave.Filter = "Project (*.mcd)|*.mcd"
        cdlgSave.FileName = LastFileName
        If cdlgSave.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        SaveFIle(cdlgSave.FileName, False)
        LastFileName = cdlgSave.FileName
        Me.Text = "MicroController programming tool  -  " & "[" & LastFileName & "]"
        SaveLastProject(LastFileName, System.IO.Path.GetFileName(LastFileName))
        UpdateLastPaths()
    End Sub

    Private Sub lp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lp.Click
        ' The menu item array counts from 0 and the project list from 1, hence the +1. An empty
        ' path marks an unused slot.
        Dim i As Integer = lp.GetIndex(eventSender) + 1
        If LastProjects.LastProject(i).sPath = "" Then Exit Sub
        OpenProj(LastProjects.LastProject(i).sPath, LastProjects.LastProject(i).sFileName)
    End Sub

    ''' <summary>
    ''' Counter starts at 0 and is shown afterwards as the number of definitions imported.
    ''' </summary>
    Private Sub mnuImportDefs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuImportDefs.Click
        On Error Resume Next
        Dim Counter As Integer
        cdlgOpen.Filter = "Text (*.txt)|*.txt|All files (*.*)|*.*"
        cdlgOpen.FileName = ""
        If cdlgOpen.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        ImportPacDefintions(cdlgOpen.FileName, Counter)
        MsgBox(Counter & " definitions imported.", MsgBoxStyle.Information)
    End Sub

    Private Sub mnuExportDefintions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExportDefintions.Click
        On Error Resume Next
        Dim Counter As Integer
        cdlgSave.Filter = "Text (*.txt)|*.txt|All files (*.*)|*.*"
        cdlgSave.FileName = ""
        If cdlgSave.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        ExportPacDefintions(cdlgSave.FileName, Counter, CurrentUnit)
    End Sub

    ''' <summary>
    ''' Reads a FirstDoc file and opens it as a project, under the file name without its folder.
    ''' </summary>
    Private Sub mnuDownload_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDownload.Click
        On Error Resume Next
        cdlgOpen.Filter = "FirstDoc (*.*)|*.*"
        cdlgOpen.FileName = ""
        If cdlgOpen.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        OpenProjFirstDoc(cdlgOpen.FileName, System.IO.Path.GetFileName(cdlgOpen.FileName))
    End Sub

    ''' <summary>
    ''' Adds the programs of another project file to the current one, then rebuilds the tree to show
    ''' them.
    ''' </summary>
    Private Sub mnuIncludeFromOther_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuIncludeFromOther.Click
        On Error Resume Next
        cdlgOpen.Filter = "Project (*.mcd)|*.mcd"
        cdlgOpen.FileName = ""
        If cdlgOpen.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        IncludeProgram(cdlgOpen.FileName, Me)
        UpdateTree()
    End Sub

    Private Sub mnuSettings_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSettings.Click
        frmSettings.ShowWindow(Me)
    End Sub

    ''' <summary>
    ''' The dialog works on copies of host, port and controller type, so a cancelled dialog leaves
    ''' the unit untouched. Only after OK are the address applied to the connection and unit, the
    ''' type stored, and both settings files saved.
    ''' </summary>
    Private Sub mnuConfigIP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuConfigIP.Click
        Dim sIP As String = CurrentUnit.Host
        Dim sPort As Integer = CurrentUnit.Portnr
        Dim iType As Integer = CurrentUnit.Controller_type
        If Not frmIP.ShowWindow(sIP, sPort, iType, Me) Then Exit Sub
        gUpdateIp(sIP, sPort, t, CurrentUnit)
        CurrentUnit.Controller_type = iType
        SaveLastInfo()
        SaveHostDesc(CurrentUnit)
    End Sub

    Private Sub mnuExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub mnuAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAbout.Click
        AboutBox1.ShowDialog(Me)
    End Sub

    Private Sub mnuDecodeBarea_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDecodeBarea.Click
        On Error Resume Next
        cdlgOpen.Filter = "S-records (*.*)|*.*"
        cdlgOpen.FileName = ""
        If cdlgOpen.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        DecodeBAreafILE(cdlgOpen.FileName)
    End Sub

    ''' <summary>
    ''' Runs when the Edit menu is clicked and when the programs context menu opens. Commands on a
    ''' program need the unit online and a program focused in the list, while New and Copy need only
    ''' the online state.
    ''' </summary>
    Private Sub mnuEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEdit.Click, cmenuEditPrograms.Opening
        Dim b As Boolean = ONLINE And GetObjectName() = "CPROGRAM"
        For Each m As ToolStripMenuItem In New ToolStripMenuItem() {mnuProps, mnuDelete, mnuPrun, mnuPStop, mnuPLoad, mnuPUnload, mnuPDOWN, cmenupEdit, cmenuPDelete, cmenuPStart, cmenupStop, cmenupload, cmenupunload}
            m.Enabled = b
        Next
        For Each m As ToolStripMenuItem In New ToolStripMenuItem() {mnuNew, cmenuPNew, mnuCopyPr, cmenupcopy}
            m.Enabled = ONLINE
        Next
    End Sub

    ''' <summary>
    ''' Shares LVDBLCLICK with the list double-click. True here and False there let it tell an
    ''' explicit properties command from a double-click.
    ''' </summary>
    Private Sub mnuProps_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuProps.Click, cmenupEdit.Click, cmenueditEdit.Click
        LVDBLCLICK(True)
    End Sub

    ''' <summary>
    ''' Works only on a focused program. The unit deletes it through PDELETE, then its texts are
    ''' removed from the project by program number.
    ''' </summary>
    Private Sub mnuDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDelete.Click, cmenuPDelete.Click
        On Error Resume Next
        If GetObjectName() <> "CPROGRAM" Then Exit Sub
        Dim p As cProgram = lv.FocusedItem.Tag
        If MsgBox("Delete program " & p.nr & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        ProgramControl("PDELETE", True)
        DeleteProgramTexts(p.nr)
    End Sub

    ''' <summary>
    ''' With no program focused, OldPnr stays 0 for the selection dialog. The copy command text is
    ''' TextString(202) followed by the old and new numbers, ending in CR. The page layout is copied
    ''' in the project only after the unit accepted the copy.
    ''' </summary>
    Private Sub mnuCopyPr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCopyPr.Click, cmenupcopy.Click
        On Error Resume Next
        Dim OldPnr As Byte, NewPnr As Byte
        If GetObjectName() = "CPROGRAM" Then OldPnr = lv.FocusedItem.Tag.nr
        If Not frmSelPr.ShowWindow(OldPnr, NewPnr, Me) Then Exit Sub
        If ExecuteCommand(COMMAND_COPY_PROGRAM, t, Me, 0, TextString(202) & " " & OldPnr & " " & NewPnr & vbCr) <> 0 Then Exit Sub
        CopyPaging(CurrentUnit, OldPnr, 0, NewPnr, 0)
        If ExecuteCommand(COMMAND_DIR, t, Me) = 0 Then UpdatePrograms(Nothing)
    End Sub

    ''' <summary>
    ''' Edit and Delete are enabled only when the focused list item is a file entry marked as a
    ''' script.
    ''' </summary>
    Private Sub cMenuPython_Opened(ByVal sender As Object, ByVal e As System.EventArgs) Handles cMenuPython.Opened
        On Error Resume Next
        Dim b As Boolean = False
        If GetObjectName() = "CFILEDIR" Then b = lv.FocusedItem.Tag.IsPythonFile
        PyEditScript.Enabled = b
        pyDeleteScript.Enabled = b
    End Sub

    ''' <summary>
    ''' Shared by new and edited scripts. Nothing is written unless the editor returns True. The
    ''' text is sent as UTF-8, and the listing at LastPPATH is refreshed only after a successful
    ''' upload.
    ''' </summary>
    Private Sub EditPythonScript(ByVal sPath As String, ByVal Script As String)
        If Not pEditor.ShowWindow(Script, sPath, Me) Then Exit Sub
        If UpLoadFileToXC05(t, Me, sPath, System.Text.Encoding.UTF8.GetBytes(Script)) = 0 Then UpdatePython(Nothing, LastPPATH)
    End Sub

    Private Sub NewPythonScriptToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewPythonScriptToolStripMenuItem.Click
        ' The name is trimmed, and an empty answer, as from a cancelled box, stops here. The
        ' script exists on the unit only once the editor has saved it.
        Dim sName As String = Trim(InputBox("Name of the new script", "New python script", "new.py"))
        If sName = "" Then Exit Sub
        EditPythonScript(LastPPATH & "/" & sName, "")
    End Sub

    Private Sub pyAddScript_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pyAddScript.Click
        OpenFileDialog1.Filter = "Python (*.py)|*.py|All files (*.*)|*.*"
        OpenFileDialog1.FileName = ""
        If OpenFileDialog1.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        ' The chosen file keeps its own name inside the folder last listed. Its bytes are sent
        ' unchanged.
        If UpLoadFileToXC05(t, Me, LastPPATH & "/" & System.IO.Path.GetFileName(OpenFileDialog1.FileName), System.IO.File.ReadAllBytes(OpenFileDialog1.FileName)) = 0 Then UpdatePython(Nothing, LastPPATH)
    End Sub

    Friend Sub PyEditScript_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PyEditScript.Click
        If GetObjectName() <> "CFILEDIR" Then Exit Sub
        Dim fd As cFileDir = lv.FocusedItem.Tag
        Dim b() As Byte = Nothing
        ' The script is fetched from the unit first and shown as UTF-8 text. It goes back under
        ' the same path, replacing the old file.
        If Not DownLoadFileFromXC05(t, CurrentUnit, Me, fd.FolderPath & "/" & fd.FileName, b) Then Exit Sub
        EditPythonScript(fd.FolderPath & "/" & fd.FileName, System.Text.Encoding.UTF8.GetString(b))
    End Sub

    Private Sub pyDeleteScript_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pyDeleteScript.Click
        If GetObjectName() <> "CFILEDIR" Then Exit Sub
        Dim fd As cFileDir = lv.FocusedItem.Tag
        If MsgBox("Delete " & fd.FileName & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        If ExecuteCommand(COMMAND_FDEL, t, Me, 0, fd.FolderPath & "/" & fd.FileName) = 0 Then UpdatePython(Nothing, LastPPATH)
    End Sub

    Private Sub CreateDirectoryToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CreateDirectoryToolStripMenuItem.Click
        Dim sName As String = Trim(InputBox("Name of the new directory", "Create directory"))
        If sName = "" Then Exit Sub
        If ExecuteCommand(COMMAND_FMKDIR, t, Me, 0, LastPPATH & "/" & sName) = 0 Then UpdatePython(Nothing, LastPPATH)
    End Sub

    ''' <summary>
    ''' A folder with the same last name as the local folder is created inside LastPPATH. Only the
    ''' files directly in that folder are sent, not its subfolders. Sending stops at the first
    ''' failed upload, but the listing is refreshed in either case.
    ''' </summary>
    Private Sub AddExistingFolderToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddExistingFolderToolStripMenuItem.Click
        Dim dlg As New FolderBrowserDialog
        If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        Dim sPath As String = LastPPATH & "/" & System.IO.Path.GetFileName(dlg.SelectedPath)
        If ExecuteCommand(COMMAND_FMKDIR, t, Me, 0, sPath) <> 0 Then Exit Sub
        For Each f As String In System.IO.Directory.GetFiles(dlg.SelectedPath)
            If UpLoadFileToXC05(t, Me, sPath & "/" & System.IO.Path.GetFileName(f), System.IO.File.ReadAllBytes(f)) <> 0 Then Exit For
        Next
        UpdatePython(Nothing, LastPPATH)
    End Sub

    Private Sub ShowPythonErrorsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowPythonErrorsToolStripMenuItem.Click
        ' The unit's error log is downloaded into a temporary file and shown only if the download
        ' succeeded. The temporary file is deleted in either case.
        Dim tmp As String = System.IO.Path.GetTempFileName
        If DownLoadFileFromXC05ToFile(t, CurrentUnit, Me, PYTHON_ERROR_PATH, tmp) Then fMessages.ShowWindow(System.IO.File.ReadAllText(tmp), "Python errors", Me)
        System.IO.File.Delete(tmp)
    End Sub

    ''' <summary>
    ''' Edit and Delete apply only to a focused model entry.
    ''' </summary>
    Private Sub cMenuModelica_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cMenuModelica.Opening
        Dim b As Boolean = GetObjectName() = "CMODEL"
        cMenuModelicaEditModel.Enabled = b
        cMenuModelicaDeleteModel.Enabled = b
    End Sub

    ''' <summary>
    ''' Writes the model file while the compile console is open (the unit compiles it and reports
    ''' through UDP type 7 to frmUDP2's endpoint), then its line in the unit's model list; an empty
    ''' sModelName only takes the model out of the list.
    ''' </summary>
    Private Sub SendModel(ByVal sTagName As String, ByVal sModelName As String, ByVal b() As Byte)
        ' m carries only the tag. Its ModelFilePath is where the model file is written on the
        ' unit.
        Dim m As New cModel
        m.TagName = sTagName
        If sModelName <> "" Then
            frmUDP2.GetInfo(CurrentUnit.Host)
            ' BeginInvoke queues the upload instead of running it now. It runs only once messages
            ' are processed again, after frmModelicaCMD.ShowWindow has started, so the console is
            ' already open to receive the compile report.
            BeginInvoke(New MethodInvoker(Sub() UpLoadFileToXC05(t, Me, m.ModelFilePath, b)))
            frmModelicaCMD.ShowWindow(sTagName, Me)
        End If
        ' The current model list is read from the unit and decoded before it is rebuilt. If
        ' reading fails, the list is left unchanged.
        If ExecuteCommand(COMMAND_SETUP_MODEL, t, Me, MODELLIST_FILE, "/home/pi/projects/modelica/modellist") <> 0 Then Exit Sub
        CurrentUnit.Modelica.DecodeBytes(CurrentUnit, MODELLIST_FILE)
        Dim s As String = ""
        ' Rebuilds the list one line per model, with seven fields separated by ';' and each line
        ' ending in LF. Every other model's line is copied unchanged. The line for sTagName is
        ' written with the new model name, or left out when sModelName is empty. Example: an empty
        ' sModelName for tag T1 drops T1's line.
        For Each o As cModel In CurrentUnit.Modelica.colModels
            If o.TagName <> sTagName Then s = s & o.TagName & ";" & o.ModelName & ";" & o.GUID & ";" & o.Description & ";" & o.ModelDefVer & ";" & o.VarDefVer & ";" & o.Enabled & vbLf
            If o.TagName = sTagName And sModelName <> "" Then s = s & o.TagName & ";" & sModelName & ";" & o.GUID & ";" & o.Description & ";" & o.ModelDefVer & ";" & o.VarDefVer & ";" & o.Enabled & vbLf
        Next
        ' The tree node is refreshed only after the new list has reached the unit.
        If UpLoadFileToXC05(t, Me, "/home/pi/projects/modelica/modellist", System.Text.Encoding.UTF8.GetBytes(s)) = 0 Then UpdateModelicaModels(tv.SelectedNode)
    End Sub

    Private Sub cMenuModelicaAddModel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cMenuModelicaAddModel.Click
        Dim sFile As String = "", sModel As String = "", sTag As String = ""
        ' The dialog supplies the local file, the model name and the tag. The file's bytes are
        ' sent unchanged.
        If Not frmDownLoadModel.ShowWIndow(sFile, sModel, sTag, Me) Then Exit Sub
        SendModel(sTag, sModel, System.IO.File.ReadAllBytes(sFile))
    End Sub

    Private Sub cMenuModelicaEditModel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cMenuModelicaEditModel.Click
        If GetObjectName() <> "CMODEL" Then Exit Sub
        Dim m As cModel = lv.FocusedItem.Tag
        Dim b() As Byte = Nothing
        If Not DownLoadFileFromXC05(t, CurrentUnit, Me, m.ModelFilePath, b) Then Exit Sub
        Dim s As String = System.Text.Encoding.UTF8.GetString(b)
        ' An edited model keeps its tag and model name. Only the file content changes before
        ' SendModel compiles it again.
        If frmModelicaEdit.ShowWindow(s, m.TagName, Me) Then SendModel(m.TagName, m.ModelName, System.Text.Encoding.UTF8.GetBytes(s))
    End Sub

    Private Sub cMenuModelicaDeleteModel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cMenuModelicaDeleteModel.Click
        If GetObjectName() <> "CMODEL" Then Exit Sub
        Dim m As cModel = lv.FocusedItem.Tag
        If MsgBox("Delete model " & m.TagName & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        ' The model, variable and reference files are deleted one by one, and their results are
        ' ignored. SendModel with an empty model name then removes the model's line from the list.
        For Each sPath As String In New String() {m.ModelFilePath, m.VarPath, m.RefPath}
            ExecuteCommand(COMMAND_FDEL, t, Me, 0, sPath)
        Next
        SendModel(m.TagName, "", Nothing)
    End Sub

    Private Sub cMenuModelicaVars_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cMenuModelicaVars.Click
        ' Works on the model last shown. Its variable file is read from the unit into
        ' MODEL_VARFILE before the dialog opens, and the variable list is redrawn only if the
        ' dialog reports a change.
        Dim m As cModel = CurrentUnit.Modelica.LastModel
        If m Is Nothing Then Exit Sub
        If ExecuteCommand(COMMAND_SETUP_MODEL, t, Me, MODEL_VARFILE, m.VarPath) <> 0 Then Exit Sub
        If frmModelicaChVar.ShowWindow(m, t, Me) Then UpdateModelicaVars(m)
    End Sub

    ''' <summary>
    ''' Download and Delete are enabled only when a user file entry is focused.
    ''' </summary>
    Private Sub cmsUserFiles_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsUserFiles.Opening
        Dim b As Boolean = GetObjectName() = "CUSERFILE"
        DownloadFileFromXC05ToolStripMenuItem.Enabled = b
        DeleteFileInXC05ToolStripMenuItem.Enabled = b
    End Sub

    ''' <summary>
    ''' Files are transferred over FTP to the files folder on the unit's host. The list is refreshed
    ''' whatever the dialog did.
    ''' </summary>
    Private Sub UploadFileToXC05ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UploadFileToXC05ToolStripMenuItem.Click
        Dim f As New FTPComm
        f.UpLoadFileDialog("ftp://" & CurrentUnit.Host & "/files", True, Me)
        UpdateUserFiles(tv.SelectedNode)
    End Sub

    Private Sub DownloadFileFromXC05ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DownloadFileFromXC05ToolStripMenuItem.Click
        If GetObjectName() <> "CUSERFILE" Then Exit Sub
        Dim f As New FTPComm
        f.DownLoadFileDialog("ftp://" & CurrentUnit.Host & "/files", lv.FocusedItem.Tag.FileName, True, Me)
    End Sub

    Private Sub DeleteFileInXC05ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteFileInXC05ToolStripMenuItem.Click
        If GetObjectName() <> "CUSERFILE" Then Exit Sub
        Dim f As New FTPComm
        f.DeleteFileDialog("ftp://" & CurrentUnit.Host & "/files", lv.FocusedItem.Tag.FileName, True, Me)
        UpdateUserFiles(tv.SelectedNode)
    End Sub

    ''' <summary>
    ''' Creates a program on the unit through a fixed sequence: new, open, properties, quit edit,
    ''' save, quit. Each step runs only while the previous one returned 0. The description is stored
    ''' in the project only after the unit has saved the program.
    ''' </summary>
    Private Sub mnuNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuNew.Click, cmenuPNew.Click
        On Error Resume Next
        Dim p As New cProgram
        If Not frmProgProps.ShowWindow(p, Me) Then Exit Sub
        If ExecuteCommand(COMMAND_PROGRAM_NEW, t, Me, p.nr) <> 0 Then Exit Sub
        If ExecuteCommand(COMMAND_PROGRAM_OLD, t, Me, p.nr) <> 0 Then Exit Sub
        If ExecuteCommand(COMMAND_PROGRAM_PROPS, t, Me, 0, p.CreateEditString(False, False)) <> 0 Then Exit Sub
        If ExecuteCommand(COMMAND_QUIT_EDIT, t, Me) <> 0 Then Exit Sub
        If ExecuteCommand(COMMAND_SAVE_PROGRAM, t, Me) <> 0 Then Exit Sub
        If ExecuteCommand(COMMAND_QUIT_PROGRAM, t, Me) <> 0 Then Exit Sub
        SetObjectDescription(p.nr, 0, 0, 0, 0, 0, p.Description)
        If ExecuteCommand(COMMAND_DIR, t, Me) = 0 Then UpdatePrograms(Nothing)
    End Sub

    Private Sub cmenuEditNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmenuEditNew.Click
        On Error Resume Next
        ' New acts on the selected tree node: pacs open an empty pac editor, and programs reuse
        ' the new-program handler.
        Select Case Mid(tv.SelectedNode.Name, 1, 2)
            Case FTYPE_PACS
                If frmPacEditor.ShowWindow(0, False, Nothing, Me, CurrentUnit, t, "") Then UpdatePacs()
            Case FTYPE_PROGRAMS
                mnuNew_Click(mnuNew, eventArgs)
        End Select
    End Sub

    ''' <summary>
    ''' Programs go through mnuDelete_Click. A pac is deleted with the pac command, then an edit
    ''' text of TextString(13), the pac name and the media, each ending in CR. Edit mode is quit
    ''' only if that text was accepted, and the pac list is refreshed either way.
    ''' </summary>
    Private Sub cmenueditdelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmenueditdelete.Click
        On Error Resume Next
        Select Case GetObjectName()
            Case "CPROGRAM"
                mnuDelete_Click(mnuDelete, eventArgs)
            Case "CPAC"
                Dim p As cPac = lv.FocusedItem.Tag
                If MsgBox("Delete pac " & p.PacName & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
                If ExecuteCommand(COMMAND_PAC, t, Me) <> 0 Then Exit Sub
                If ExecuteCommand(COMMAND_EDIT_PAC, t, Me, 0, TextString(13) & vbCr & p.PacName & vbCr & p.Media & vbCr) = 0 Then ExecuteCommand(COMMAND_QUIT_PROGRAM, t, Me)
                UpdatePacs()
        End Select
    End Sub

    ''' <summary>
    ''' Both menu items read texts and page layout from a FirstDoc file. mnuIncludePaging keeps the
    ''' layout read from the file, while mnuInclude puts the saved one back afterwards.
    ''' </summary>
    Private Sub mnuInclude_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuInclude.Click, mnuIncludePaging.Click
        On Error Resume Next
        cdlgOpen.Filter = "FirstDoc (*.*)|*.*"
        cdlgOpen.FileName = ""
        If cdlgOpen.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        Dim Paging As typPaging2 = GlobalFileSave.Paging
        ' A copy of the table: GetFirstDocData replaces entries of the array in place.
        Paging.Programs = GlobalFileSave.Paging.Programs.Clone()
        GetFirstDocData(cdlgOpen.FileName, CurrentUnit)
        ' Texts only: the page layout of the project stays as it was.
        If eventSender Is mnuInclude Then GlobalFileSave.Paging = Paging
    End Sub

    ''' <summary>
    ''' Writes every program file of the project into one FirstDoc file: all S-records, then END,
    ''' then the list and page parts of the programs. This is the same layout that frmFirstDoc2
    ''' builds, but with CR LF after END.
    ''' </summary>
    Private Sub mnuExportFdo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExportFdo.Click
        On Error Resume Next
        Dim strList As String = "", strPages As String = ""
        Dim p As cProgram = Nothing
        cdlgSave.Filter = "FirstDoc (*.fdo)|*.fdo"
        cdlgSave.FileName = ""
        If cdlgSave.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        Dim sRec As String = ""
        For i As Integer = 1 To GlobalFileSave.Files.Nr
            ' Only file numbers 1 to 255 are programs. Other files are left out of the export.
            If GlobalFileSave.Files.FileData(i).FileNr > 0 And GlobalFileSave.Files.FileData(i).FileNr < 256 Then
                ' The list and page texts grow by one program for each backup that decodes with
                ' result 0. The S-records below are added even when decoding fails.
                If DecodeProgramBackup(CurrentUnit, GlobalFileSave.Files.FileData(i).FileNr, p) = 0 Then p.CreateFirstDoc(strList, strPages, CurrentUnit)
                Dim f As New cFile
                f.FileNr = GlobalFileSave.Files.FileData(i).FileNr
                f.SetBytes(GlobalFileSave.Files.FileData(i).b)
                f.SaveSrecords(True, True)
                sRec = sRec & f.Srec_Renamed
            End If
        Next
        ' The whole text is written as ASCII in one step. Nothing is written if the save dialog
        ' was cancelled.
        System.IO.File.WriteAllText(cdlgSave.FileName, sRec & "END" & vbCrLf & strList & strPages, System.Text.Encoding.ASCII)
    End Sub

    Private Sub mnuSearchC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSearchC.Click
        ' When the search dialog returns True, the unit settings it found are saved first, and the
        ' connect handler then connects to that unit.
        If frmSearchControllers2.ShowWindow(t, CurrentUnit, Me) Then
            SaveLastInfo()
            mnuConnecttoUnit_Click(mnuConnecttoUnit, eventArgs)
        End If
    End Sub

End Class
