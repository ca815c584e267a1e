Imports System.IO
Imports System.Linq
Imports System.Reflection

''' <summary>
''' Each test builds a fresh project from an in-memory program 5 and then checks the descriptions,
''' the paging and the editor window against that program's backup.
''' </summary>
Public Class EditorTests

    ' Program 5 of an upload: block 1 (cycle) holding and_ (or Mod1) as module 1 and sum (or Mod2)
    ' as module 2.
    Private Shared Function UploadedProgram(Optional ByVal Mod1 As Integer = 16, Optional ByVal Mod2 As Integer = 23) As String
        ' Built in memory, compiled and turned into S-records for file 5. The result is text that
        ' ProjectWithUpload and the first-doc test feed in as an upload from the unit.
        Dim p As New cProgram
        p.nr = 5
        ' Each pair is (module type, module ID). Type 9 becomes the block, and every other pair is
        ' inserted into block 1. The block pair comes first, so block 1 is in place before modules
        ' go into it.
        For Each t As Integer() In {New Integer() {9, 1}, New Integer() {Mod1, 1}, New Integer() {Mod2, 2}}
            Dim m As New cModule
            m.ModType = t(0)
            GetModDef(m)
            m.UpdateCwireNew()
            m.BlockID = 1
            m.ModID = t(1)
            If t(0) = 9 Then
                m.IsBlock = True
                m.Modules = New Collection
                p.InsertBlock(m)
            Else
                p.InsertModule(1, m, Nothing)
            End If
        Next
        ' The buffer is sized generously and Compile starts writing with n = 1. Afterwards n is
        ' taken as the byte count, and ReDim Preserve trims b to exactly n bytes.
        Dim b(100000) As Byte, n As Integer = 1
        p.Compile(0, b, n)
        ReDim Preserve b(n - 1)
        Dim s As String = ""
        ' The S-records carry file number 5, and a closing "END" line is added after them.
        SREC.CreateSrecords(b, s, 5, 0, True, True)
        Return s & "END" & vbCrLf
    End Function

    ' A new project on a new unit that keeps UploadedProgram as SrecUpload does.
    Private Shared Sub ProjectWithUpload(Optional ByVal Mod1 As Integer = 16, Optional ByVal Mod2 As Integer = 23)
        ' Setup order matters: first the properties and the module definitions from Mod.def next
        ' to the test binaries, then the doc. colTexts and CurrentUnit are new so that nothing
        ' from an earlier test carries over.
        InitWprops()
        ReadMod(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Mod.def"))
        InitShowModVect()
        InitFirstDOC()
        colTexts = New Collection
        CurrentUnit = New cUnit
        ' The upload text goes into the global dump buffer before CreateFiles(True) runs, the same
        ' order the first-doc test uses.
        GlobalFileSave.SrecDump.str1 = UploadedProgram(Mod1, Mod2)
        CreateFiles(True)
        SaveFIle("", True)
    End Sub

    <Fact>
    Public Sub FirstDocFileGivesTheProgramFileTextsAndPaging()
        InitWprops()
        ReadMod(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Mod.def"))
        InitFirstDOC()
        colTexts = New Collection
        CurrentUnit = New cUnit
        ' An FU line before another FU line describes the page, else the object line after it.
        Dim fn As String = Path.GetTempFileName()
        ' In this file, "FU Pumps" is followed by "PG 5", so it describes program 5. "FU Start" is
        ' followed by another FU line, so it describes the page. "Run enable" is followed by "MO
        ' 1", so it describes module 1. Block 1 and module 2 get no text.
        File.WriteAllText(fn, UploadedProgram() & "PG 5" & vbCrLf & "BL 1" & vbCrLf & "TY TYPE CYCLE" & vbCrLf &
                          "PA" & vbCrLf & "FU Pumps" & vbCrLf & "PG 5" & vbCrLf & "PA" & vbCrLf & "BL 1" & vbCrLf &
                          "PA" & vbCrLf & "FU Start" & vbCrLf & "FU Run enable" & vbCrLf & "MO 1" & vbCrLf & "MO 2" & vbCrLf)
        ' The file must pass CheckSrecFileCHS (result 0) before its S-records and description
        ' lines are read.
        Assert.Equal(0, CheckSrecFileCHS(fn))
        GlobalFileSave.SrecDump.str1 = GetSRecordsFirstDOc(fn, Nothing)
        CreateFiles(True)
        GetFirstDocData(fn, CurrentUnit)

        Assert.Equal(5, CType(CurrentUnit.colFiles("R5"), cFile).FileNr)
        ' Arguments (5,0,…) address the program itself, (5,1,0,…) block 1, and (5,1,1,…) and
        ' (5,1,2,…) modules 1 and 2.
        Assert.Equal({"Pumps", "", "Run enable", ""},
                     {GetObjectDescription(5, 0, 0, 0, 0, 0, Nothing), GetObjectDescription(5, 1, 0, 0, 0, 0, Nothing),
                      GetObjectDescription(5, 1, 1, 0, 0, 0, Nothing), GetObjectDescription(5, 1, 2, 0, 0, 0, Nothing)})
        Dim fdp As New cProgramFD
        fdp.ProgID = 5
        LoadPageing2(fdp)
        ' Block keys have the form "b" & 1 & ID. Pages(1) is the first page, and its objects must
        ' be modules 1 and 2 in that order.
        Dim pg As cPage = CType(fdp.Blocks("b11"), cBlockFD).Pages(1)
        Assert.Equal("Start", pg.Description)
        Assert.Equal({1, 2}, pg.Objs.Cast(Of cModFD).Select(Function(m) m.ModID).ToArray())
    End Sub

    <Fact>
    Public Sub EditorShowsTheBackupsModulesAddsOneAndSavesIt()
        ' The list's backup row opens it.
        ProjectWithUpload()
        Dim oProg As cProgram = Nothing
        ' A return of 0 means the backup of program 5 decoded into oProg.
        Assert.Equal(0, DecodeProgramBackup(CurrentUnit, 5, oProg))

        Dim f As frmFirstDoc2 = Global.FirstGraph.My.MyProject.Forms.frmFirstDoc2
        Dim onPage As New List(Of Integer)
        Dim hit As FDClickRet
        Dim ticks As Integer
        ' Answers the dialogs of "New module": idiv (28), then the number offered (3).
        Dim dialogs As New Timer With {.Interval = 100}
        AddHandler dialogs.Tick, Sub()
                                     ticks += 1
                                     For Each d As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).ToList()
                                         If TypeOf d Is frmChooseMod Then
                                             Dim c As frmChooseMod = d
                                             c.lv.FocusedItem = c.lv.Items("R28")
                                             ' The list's double-click handler is private, so
                                             ' reflection calls it, with item "R28" focused first.
                                             GetType(frmChooseMod).GetMethod("lv_DoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {c.lv, EventArgs.Empty})
                                         ElseIf TypeOf d Is frmNewMod Then
                                             CType(d, frmNewMod).Command1.PerformClick()
                                         ElseIf ticks > 200 Then
                                             d.Hide()
                                         End If
                                     Next
                                 End Sub
        AddHandler f.Shown, Sub()
                                ' The drawing object is a private field, read through reflection.
                                Dim fd As cFDDraw = GetType(frmFirstDoc2).GetField("_fd", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                                fd.GotoPage(5, 1, 1)
                                Application.DoEvents()
                                Dim pi As typFDPageInfo
                                pi.Initialize()
                                ' The page info lists the objects on the page. Entries with wtype
                                ' 4 are the modules, and a click on the centre of the last entry
                                ' is expected to hit block 1, module 2.
                                FD_GetPageInfo(fDBuffer(0))
                                ConvertBufferToStruct(pi, fDBuffer)
                                For i As Integer = 0 To pi.NR - 1
                                    If pi.Info(i).wtype = 4 Then onPage.Add(pi.Info(i).ModID)
                                Next
                                With pi.Info(pi.NR - 1).r
                                    FD_Click((.Left_Renamed + .Right_Renamed) \ 2, (.Top + .Bottom) \ 2, hit)
                                End With
                                ' The timer starts before the click, because the dialogs it
                                ' answers open from that click.
                                dialogs.Start()
                                f.tbNewModule.PerformClick()
                                ' The window is left through tb_button_11 and then mnuAbort. The
                                ' assertions below show that the added module reached the backup.
                                f.tb_button_11.PerformClick()
                                f.mnuAbort.PerformClick()
                            End Sub
        ' ShowWindow returns only after the window closes, and the Shown handler above runs inside
        ' it.
        f.ShowWindow(oProg, Nothing, Nothing, True)
        dialogs.Stop()

        Assert.Equal({1, 2}, onPage)
        Assert.Equal({1, 2}, {hit.BlockID, hit.ModID})
        ' Closing releases the drawing from its picture box, so the next program starts on an empty one.
        Assert.Equal(0, f.pctFD.Controls.Count)
        Dim saved As cProgram = Nothing
        Assert.Equal(0, DecodeProgramBackup(CurrentUnit, 5, saved))
        Dim b1 As cModule = saved.Blocks("b11")
        Assert.Equal({16, 23, 28}, b1.Modules.Cast(Of cModule).Select(Function(m) m.ModType).ToArray())
        ' "ma3" is the new module's key, and its ID is the number the dialog offered.
        Assert.Equal(CByte(3), CType(b1.Modules("ma3"), cModule).ModID)
    End Sub

    <Fact>
    Public Sub LineToolJoinsAnOutputToAnInputOfTheSameTypeAndSavingKeepsTheWire()
        ' scal (29) as module 1, sqrt (30) as module 2.
        ProjectWithUpload(29, 30)
        Dim oProg As cProgram = Nothing
        Assert.Equal(0, DecodeProgramBackup(CurrentUnit, 5, oProg))

        ' A new window: the default one, shown before, raises no Shown again.
        Dim f As New frmFirstDoc2
        AddHandler f.Shown, Sub()
                                Dim fd As cFDDraw = GetType(frmFirstDoc2).GetField("_fd", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                                fd.GotoPage(5, 1, 1)
                                Application.DoEvents()
                                f.tbLine.PerformClick()
                                Dim pi As typFDPageInfo
                                pi.Initialize()
                                FD_GetPageInfo(fDBuffer(0))
                                ConvertBufferToStruct(pi, fDBuffer)
                                Dim dx, dy As Integer
                                GetDrawingSize(dx, dy)
                                ' The user clicks the output of module 1, then the input of module 2.
                                For Each p As FDClickRet In pi.Info.Take(pi.NR).Where(Function(x) (x.wtype = 2 And x.ModID = 1) Or (x.wtype = 1 And x.ModID = 2)).OrderByDescending(Function(x) x.wtype)
                                    ' Page coordinates are scaled to picture-box pixels. With dx =
                                    ' 1000, a client width of 500 and a centre x of 300, the point
                                    ' lands at x = 150.
                                    Cursor.Position = fd.pct.PointToScreen(New Drawing.Point((p.r.Left_Renamed + p.r.Right_Renamed) / 2 * fd.pct.ClientSize.Width / dx, (p.r.Top + p.r.Bottom) / 2 * fd.pct.ClientSize.Height / dy))
                                    ' The event arguments carry position 0,0, so the cursor is
                                    ' moved onto the point first.
                                    GetType(cFDDraw).GetMethod("pct_MouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(fd, {fd.pct, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
                                Next
                                f.tb_button_11.PerformClick()
                                f.mnuAbort.PerformClick()
                            End Sub
        f.ShowWindow(oProg, Nothing, Nothing, True)

        Dim saved As cProgram = Nothing
        Assert.Equal(0, DecodeProgramBackup(CurrentUnit, 5, saved))
        ' The wire at input 1 of module 2 must point to block 1, module 1, output 1 with fix type
        ' 0.
        Dim w As cWire = CType(saved.Blocks("b11"), cModule).Modules("ma2").GetWireF(1, 1, 1, 0)
        Assert.Equal({0, 1, 1, 1}, {w.FixType, w.BlID, w.ModuleID, w.Number})
    End Sub

End Class
