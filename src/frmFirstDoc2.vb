Option Compare Text
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' The function-diagram editor of one program (frmMain.LVDBLCLICK). cFDDraw shows the program's
''' pages in pctFD from the program as a FirstDoc file; the tool strip and the menus add, copy,
''' delete and move modules, connect them and set their values. Save stores the compiled program
''' as the project's file of it (the backup DecodeProgramBackup reads) and, when the program came
''' from the unit (not Offline), loads that file into the unit. Logged values are listed in the
''' Logging tab, search hits in the Find tab.
''' </summary>
Friend Class frmFirstDoc2
    Private WithEvents fd As cFDDraw
    Private mProg As cProgram
    Private mt As TelnetConnection
    Private mOffline As Boolean
    Private HasChanges As Boolean
    Private FindText As String = ""

    ''' <summary>
    ''' Shows program o modally. Offline is True for a decoded backup copy (program Status 0).
    ''' </summary>
    Public Sub ShowWindow(ByRef o As cProgram, ByRef t As TelnetConnection, ByRef owner As Form, ByVal Offline As Boolean)
        mProg = o
        mt = t
        mOffline = Offline
        HasChanges = False
        Text = "Program " & o.nr & If(Offline, " (backup)", "")
        fd = New cFDDraw
        fd.Init(Me, pctFD, "fd")
        fd.mProg = o
        fd.cu = CurrentUnit
        fd.Host = CurrentUnit.Host
        fd.Locked = False
        UpdateDrawing()
        modLog.lvLog = lv
        TxtConvert.UpdateTexts(Me)
        VB6.ShowForm(Me, VB6.FormShowConstants.Modal, owner)
    End Sub

    ''' <summary>
    ''' Lays the program out on its pages again and hands the drawing to cFDDraw, staying on the
    ''' page shown.
    ''' </summary>
    Private Sub UpdateDrawing()
        Dim p As Integer = fd.PageNr
        mProg.oProgramPages.UpdatePages(mProg)
        fd.UpdateFDBytes(CreateFirstDocBytes(), True)
        If p > 2 Then fd.PageNr = p
    End Sub

    ''' <summary>
    ''' The program as a FirstDoc file (modFD): its S-records, END, the list part of
    ''' cProgram.CreateFirstDoc and the pages of its FD layout, numbered from 2.
    ''' </summary>
    Private Function CreateFirstDocBytes() As Byte()
        Dim strList As String = ""
        Dim strPages As String = ""
        Dim PageCounter As Integer = 1
        Dim s As String = ""
        mProg.CreateFirstDoc(strList, strPages, CurrentUnit)
        strPages = ""
        mProg.oProgramPages.CreateFirstDoc(strPages, PageCounter, CurrentUnit)
        CreateSrecords(CompileProgram(), s, mProg.nr, 0, True, False)
        Return System.Text.Encoding.ASCII.GetBytes(s & "END" & CR & strList & strPages)
    End Function

    ''' <summary>
    ''' The program's bytes as its file holds them: from index 1, in the unit's byte order.
    ''' </summary>
    Private Function CompileProgram() As Byte()
        Dim b(100000) As Byte
        Dim Counter As Integer = 1
        mProg.Compile(0, b, Counter)
        ReDim Preserve b(Counter - 1)
        Return b
    End Function

    ''' <summary>
    ''' Stores the program in the unit's file of that number (CurrentUnit.colFiles, copied into
    ''' GlobalFileSave.Files) with its page layout, and loads the file into the unit when online.
    ''' </summary>
    Private Sub SaveProgram()
        Dim f As cFile
        If CurrentUnit.colFiles.Contains("R" & mProg.nr) Then
            f = CurrentUnit.colFiles("R" & mProg.nr)
        Else
            f = New cFile
            f.FileNr = mProg.nr
            f.FirstBackup = Now
            CurrentUnit.colFiles.Add(f, "R" & mProg.nr)
        End If
        f.SetBytes(CompileProgram())
        f.LastChanged = Now
        f.SaveSrecords(True, False)
        SaveFIle("", True)
        SavePageing2(mProg.oProgramPages)
        If Not mOffline Then
            Dim fn As String = System.IO.Path.GetTempFileName
            System.IO.File.WriteAllText(fn, f.Srec_Renamed)
            Dim res As Integer = SendSrecordsFile(fn, mt, Me, mProg.nr)
            Kill(fn)
            If res <> 0 Then Exit Sub
        End If
        HasChanges = False
    End Sub

    ''' <summary>
    ''' Adds a block, or a module to the block of the page shown (or of the selection), through
    ''' GetNewMB's dialogs, and shows its page. A module joins the page shown when that is a module
    ''' page of its block with room left.
    ''' </summary>
    Private Sub NewModule(ByVal Block As Boolean)
        Dim ins As Boolean
        Dim mBlock As cModule = Nothing
        Dim p As cPage = fd.GetCurrentPage(CurrentUnit)
        If Not Block Then
            If Not p Is Nothing AndAlso mProg.Blocks.Contains("b1" & p.BlockID) Then
                mBlock = mProg.Blocks("b1" & p.BlockID)
            ElseIf fd.ColSelected.Count > 0 Then
                mBlock = mProg.Blocks("b1" & fd.ColSelected(1).BlockID)
            End If
            If mBlock Is Nothing Then
                MsgBox("Select a block first.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If
        Dim m As cModule = GetNewMB(Block, mProg, mBlock, Me, ins)
        If m Is Nothing Then Exit Sub
        If Block Then
            mProg.InsertBlock(m)
        Else
            If Not p Is Nothing AndAlso (p.PageType <> ePageType.ptBlock Or p.BlockID <> mBlock.BlockID Or p.Objs.Count >= MODS_PER_PAGE) Then p = Nothing
            mProg.InsertModule(mBlock.BlockID, m, p)
        End If
        HasChanges = True
        UpdateDrawing()
        fd.GotoPage(mProg.nr, m.BlockID, If(Block, 0, m.ModID))
    End Sub

    ''' <summary>
    ''' The block and module of a RefName "R&lt;prog&gt;_&lt;block&gt;_&lt;module&gt;...": its
    ''' page is shown with the object selected.
    ''' </summary>
    Private Sub ShowObject(ByVal RefName As String)
        On Error Resume Next
        Dim s() As String = Split(Mid(RefName, 2) & "_0_0", "_")
        fd.GotoPage(Val(s(0)), Val(s(1)), Val(s(2)))
        fd.SelectModule(Val(s(1)), Val(s(2)), True)
    End Sub

    Private Sub mnuSaveProgram_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSaveProgram.Click, tb_button_11.Click
        SaveProgram()
    End Sub

    Private Sub mnuAbort_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAbort.Click
        Close()
    End Sub

    Private Sub mnuScale_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuScale.Click
        Dim s As String = InputBox("Scale in percent:", "Scale", FD_ScaleFactor)
        If s = "" Then Exit Sub
        FD_ScaleFactor = Val(s)
        UpdateDrawing()
    End Sub

    ''' <summary>
    ''' Lists the texts and module names of the program holding the text searched for, and shows
    ''' the first hit.
    ''' </summary>
    Private Sub mnuFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFind.Click
        Dim sl As New SortedList
        FindText = InputBox("Find:", "Find", FindText)
        If FindText = "" Then Exit Sub
        FindTexts(mProg.nr, FindText, sl)
        SearchProgramTexts(mProg, FindText, sl)
        lvFind.Items.Clear()
        For Each k As String In sl.Keys
            lvFind.Items.Add(k, k, 0).SubItems.Add(sl(k).Text)
        Next
        TabControl1.SelectedTab = Find
        mnuFindNext_Click(sender, e)
    End Sub

    Private Sub mnuFindNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFindNext.Click
        If lvFind.Items.Count = 0 Then Exit Sub
        Dim i As Integer = 0
        If lvFind.SelectedIndices.Count > 0 Then i = (lvFind.SelectedIndices(0) + 1) Mod lvFind.Items.Count
        lvFind.SelectedItems.Clear()
        lvFind.Items(i).Selected = True
    End Sub

    Private Sub lvFind_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lvFind.SelectedIndexChanged
        If lvFind.SelectedItems.Count > 0 Then ShowObject(lvFind.SelectedItems(0).Name)
    End Sub

    ''' <summary>
    ''' Copies the selected module under a new number (frmCopyMod) onto the same page.
    ''' </summary>
    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCopy.Click
        Dim ID As Byte
        Dim ins As Boolean
        Dim b(100000) As Byte
        Dim n As Integer
        If fd.ColSelected.Count = 0 Then Exit Sub
        Dim m As cModule = fd.ColSelected(1)
        If m.IsBlock Then Exit Sub
        Dim mBlock As cModule = mProg.Blocks("b1" & m.BlockID)
        If Not frmCopyMod.ShowWindow(mBlock.Modules, m.ModName, m.ModID, ID, ins, Me, False) Then Exit Sub
        m.Compile(b, n, 1)
        Dim c As cModule = GetModuleFromSREC(b, 0, mProg.nr, mBlock.BlockID, Nothing, 1)
        c.ModID = ID
        c.IsNew = True
        mProg.InsertModule(mBlock.BlockID, c, m.Page)
        HasChanges = True
        UpdateDrawing()
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDelete.Click
        If fd.ColSelected.Count = 0 Then Exit Sub
        If MsgBox("Delete the selected objects ?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) = MsgBoxResult.Cancel Then Exit Sub
        For Each m As cModule In fd.ColSelected
            If m.IsBlock Then
                mProg.Blocks.Remove("b1" & m.BlockID)
            Else
                mProg.Blocks("b1" & m.BlockID).Modules.Remove("ma" & m.ModID)
            End If
        Next
        fd.DeselectAll()
        HasChanges = True
        UpdateDrawing()
    End Sub

    Private Sub mnuMoveToPage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMoveToPage.Click
        If fd.ColSelected.Count = 0 Then Exit Sub
        Dim s As String = InputBox("Page:", "Move to page", fd.PageNr)
        If s = "" Then Exit Sub
        For Each m As cModule In fd.ColSelected
            If Not m.IsBlock Then mProg.oProgramPages.MoveToPage(Val(s), m)
        Next
        UpdateDrawing()
    End Sub

    Private Sub mnuKeepOnSame_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuKeepOnSame.Click
        mProg.oProgramPages.KeepOnSame(fd.PageNr, fd.ColSelected)
        UpdateDrawing()
    End Sub

    Private Sub mnuLogUpdateTime_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuLogUpdateTime.Click
        Dim s As String = InputBox("Update time (ms):", "Logging", LogSet.UpdateTime)
        If s = "" Then Exit Sub
        LogSet.UpdateTime = Val(s)
        SaveLogSet()
    End Sub

    Private Sub mnuClearAllLogs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuClearAllLogs.Click
        fd.ClearLogs()
    End Sub

    Private Sub mnuShowLog_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuShowLog.Click
        frmLogTab.ShowWindow(Me)
        ' The log window takes the log list while it is open; the Logging tab gets it back after.
        AddHandler frmLogTab.FormClosed, Sub() modLog.lvLog = lv
    End Sub

    Private Sub wLogging_Click(ByVal sender As Object, ByVal e As EventArgs) Handles wLogging.Click
        TabControl1.SelectedTab = Logging
    End Sub

    Private Sub wfind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles wfind.Click
        TabControl1.SelectedTab = Find
    End Sub

    Private Sub tbNewBlock_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tbNewBlock.Click
        NewModule(True)
    End Sub

    Private Sub tbNewModule_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tbNewModule.Click
        NewModule(False)
    End Sub

    Private Sub tbNormal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tbNormal.Click, tbLine.Click, tbText.Click
        fd.DeselectAndRedraw()
        fd.SetMode(If(sender Is tbLine, "LINE", If(sender Is tbText, "TEXT", "NORMAL")))
    End Sub

    ''' <summary>
    ''' A double click on a module opens its expansions (frmExp2).
    ''' </summary>
    Private Sub fd_ModClicked(ByVal BlockID As Integer, ByVal ModID As Integer, ByVal OutNr As Integer, ByVal Expnr As Integer, ByVal Mnemo As Integer, ByVal dbl As Boolean) Handles fd.ModClicked
        If Not dbl Then Exit Sub
        Dim m As cModule = mProg.Blocks("b1" & BlockID)
        If ModID <> 0 Then m = m.Modules("ma" & ModID)
        If frmExp2.ShowWindow(Me, m, mProg, mt) Then
            HasChanges = True
            UpdateDrawing()
        End If
    End Sub

    Private Sub fd_NewValueModule(ByVal BlockID As Integer, ByVal ModID As Integer, ByVal wtype As Integer, ByVal WireNr As Integer, ByVal strText As String) Handles fd.NewValueModule
        Dim m As cModule = mProg.Blocks("b1" & BlockID)
        If ModID <> 0 Then m = m.Modules("ma" & ModID)
        m.SetValueWire(wtype, WireNr, strText)
        HasChanges = True
        UpdateDrawing()
    End Sub

    ''' <summary>
    ''' The input (the first end) takes its value from the output (the second end).
    ''' </summary>
    Private Sub fd_NewConnectionLine(ByVal sbl As Byte, ByVal smd As Byte, ByVal snr As Byte, ByVal sexp As Byte, ByVal ebl As Byte, ByVal emd As Byte, ByVal enr As Byte, ByVal eEXP As Byte, ByVal DType As Byte) Handles fd.NewConnectionLine
        Dim m As cModule = mProg.Blocks("b1" & sbl)
        If smd <> 0 Then m = m.Modules("ma" & smd)
        Dim w As cWire = m.GetWireF(1, DType, snr, sexp)
        w.FixType = 0
        w.BlID = ebl
        w.ModuleID = emd
        w.Number = enr
        w.ExpNumber = eEXP
        HasChanges = True
        UpdateDrawing()
    End Sub

    Private Sub fd_ConnectedWireClick(ByRef md As cModule, ByRef f As cWire) Handles fd.ConnectedWireClick
        If frmLineProp.ShowWindow(f, Me) Then
            HasChanges = True
            UpdateDrawing()
        End If
    End Sub

    Private Sub fd_FunctionTextClick(ByRef p As cPage) Handles fd.FunctionTextClick
        If p Is Nothing Then Exit Sub
        p.Description = frmWireText.ShowWindow(p.Description, Me)
        mProg.oProgramPages.SetPageDescription(p)
        UpdateDrawing()
    End Sub

    Private Sub frmFirstDoc2_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If Not HasChanges Then Exit Sub
        Select Case MsgBox("Save program changes ?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)
            Case MsgBoxResult.Yes
                SaveProgram()
            Case MsgBoxResult.Cancel
                e.Cancel = True
        End Select
    End Sub

    Private Sub frmFirstDoc2_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        modLog.lvLog = Nothing
        fd.Dispose()
        fd = Nothing
    End Sub
End Class
