Imports System.IO

''' <summary>The program's start and its File/Edit/Help jobs, as a user runs them.</summary>
Public Class ProgramTests
    Implements IDisposable

    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "prj-" & Guid.NewGuid.ToString("N"))).FullName

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub

    <Fact>
    Public Sub StartShowsTheUnitNodeAndClosingSavesLastInfo()
        Using p As New ProgramFixture
            Dim info As String = Path.Combine(Application.LocalUserAppDataPath, "Linfo.dat")
            If File.Exists(info) Then File.Delete(info)
            p.StartProgram()
            ' frmStart opens from Shown: the user closes it without a choice.
            p.Answers.Enqueue(Function(f) f.GetType.Name = "frmStart" AndAlso Close(f))
            p.ShowProgram()
            Assert.Equal(0, p.Answers.Count)
            Assert.Equal("ca1", p.frm.tv.Nodes(0).Name)
            Assert.NotNull(CurrentUnit)
            p.frm.Close()
            Assert.True(File.Exists(info))
        End Using
    End Sub

    <Fact>
    Public Sub SettingsKeptAcrossARestart()
        ' Set, then cleared again, so later runs start with message logging off.
        For Each Logging As Boolean In {True, False}
            Using p As New ProgramFixture
                p.StartProgram()
                p.Answers.Enqueue(Function(f) f.GetType.Name = "frmStart" AndAlso Close(f))
                p.ShowProgram()
                p.Answers.Enqueue(Function(f)
                                      Dim s As frmSettings = TryCast(f, frmSettings)
                                      If s Is Nothing Then Return False
                                      s.chkMessLog.Checked = Logging
                                      s.chkOld.Checked = Logging
                                      s.Command1.PerformClick()
                                      Return True
                                  End Function)
                p.frm.mnuSettings.PerformClick()
                Assert.True(p.frm.Enabled)
            End Using
            LOGMESSON = Not Logging
            FSettings.EnableOldMode = If(Logging, 0, 1)
            Using p As New ProgramFixture
                p.StartProgram()
                Assert.Equal(Logging, LOGMESSON)
                Assert.Equal(If(Logging, 1, 0), FSettings.EnableOldMode)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub NewProjectSavedAndOpenedAgainKeepsItsProgramsAndTexts()
        Dim a As String = Path.Combine(Folder, "a.mcd")
        Using p As New ProgramFixture
            NewProjectWithProgram5(p)
            p.Answers.Enqueue(ProgramFixture.FileAnswer(a))
            p.frm.mnuSaveProj.PerformClick()
            p.frm.mnuNewProj.PerformClick()
            Assert.Equal(0, colTexts.Count)
            p.Answers.Enqueue(ProgramFixture.FileAnswer(a))
            p.frm.mnuOpenProj.PerformClick()
            Assert.Equal(a, LastFileName)
            ' Saved again after opening, then opened from the first recent-project entry.
            p.frm.mnuSaveProj.PerformClick()
            p.frm.mnuNewProj.PerformClick()
            p.frm.lp(0).PerformClick()
            Assert.Equal(a, LastFileName)
            Assert.Equal(1, GlobalFileSave.Files.Nr)
            Assert.Equal(5, GlobalFileSave.Files.FileData(1).FileNr)
            Assert.Equal("Pump control", GetObjectDescription(5, 0, 0, 0, 0, 0, CurrentUnit))
            Assert.Equal(0, p.Answers.Count)
            Assert.Empty(p.MessageBoxes)
        End Using
    End Sub

    <Fact>
    Public Sub SaveAsPutsTheNewNameFirstAndAGoneRecentProjectIsRefused()
        Dim a As String = Path.Combine(Folder, "a.mcd"), b As String = Path.Combine(Folder, "b.mcd")
        Using p As New ProgramFixture
            NewProjectWithProgram5(p)
            p.Answers.Enqueue(ProgramFixture.FileAnswer(a))
            p.frm.mnuSaveAs.PerformClick()
            p.Answers.Enqueue(ProgramFixture.FileAnswer(b))
            p.frm.mnuSaveAs.PerformClick()
            Assert.EndsWith("[" & b & "]", p.frm.Text)
            Assert.Equal({"1 " & b, "2 " & a}, {p.frm.lp(0).Text, p.frm.lp(1).Text})
            File.Delete(a)
            p.frm.lp(1).PerformClick()
            Assert.Equal({"File dosen't exist."}, p.MessageBoxes)
            Assert.Equal(b, LastFileName)
        End Using
    End Sub

    <Fact>
    Public Sub PacDefinitionsExportedAndImportedBack()
        Dim a As String = Path.Combine(Folder, "pacs.txt")
        Using p As New ProgramFixture
            p.StartProgram()
            p.Answers.Enqueue(Function(f) TypeOf f Is frmStart AndAlso Close(f))
            p.ShowProgram()
            ' A pac of the unit with its tag name, as the Database view leaves them.
            CurrentUnit.colPacs.Add(New cPac With {.Media = "G", .PacName = "P1", .N_R0 = 1}, "G_P1")
            SetPacTagName("G", "P1", 1, 0, 1, "flow")
            p.Answers.Enqueue(ProgramFixture.FileAnswer(a))
            p.frm.mnuExportDefintions.PerformClick()
            colTexts = New Collection
            p.Answers.Enqueue(ProgramFixture.FileAnswer(a))
            p.frm.mnuImportDefs.PerformClick()
            Assert.Equal("flow", GetPacTagName("G", "P1", 1, 0, 1))
            Assert.Equal({"1 definitions imported."}, p.MessageBoxes)
        End Using
    End Sub

    <Fact>
    Public Sub FirstDocFileBecomesAProjectAndLaterGivesOnlyItsTexts()
        Dim fdo As String = Path.Combine(Folder, "plant.fdo"), fdo2 As String = Path.Combine(Folder, "plant2.fdo")
        Dim notes As String = Path.Combine(Folder, "notes.txt")
        WriteFirstDoc(fdo, "Pump control", 1)
        WriteFirstDoc(fdo2, "Pump control 2", 2)
        File.WriteAllText(notes, "Shopping list" & vbCrLf & "milk" & vbCrLf)
        Using p As New ProgramFixture
            p.StartProgram()
            p.Answers.Enqueue(Function(f) TypeOf f Is frmStart AndAlso Press(CType(f, frmStart).Command3))
            p.Answers.Enqueue(ProgramFixture.FileAnswer(fdo))
            p.ShowProgram()
            Assert.Equal(Path.Combine(Folder, "plant.mcd"), LastFileName)
            Assert.True(File.Exists(LastFileName))
            Assert.Equal(5, GlobalFileSave.Files.FileData(1).FileNr)
            Assert.Equal("Pump control", GetObjectDescription(5, 0, 0, 0, 0, 0, CurrentUnit))

            ' Texts only: the page layout (one block) stays.
            p.Answers.Enqueue(ProgramFixture.FileAnswer(fdo2))
            p.frm.mnuInclude.PerformClick()
            Assert.Equal("Pump control 2", GetObjectDescription(5, 0, 0, 0, 0, 0, CurrentUnit))
            Assert.Equal(1, GlobalFileSave.Paging.Programs(1).Nr)

            ' A file that is not a FirstDoc file is refused.
            p.Answers.Enqueue(ProgramFixture.FileAnswer(notes))
            p.frm.mnuDownload.PerformClick()
            Assert.Equal({"Checksum error srecords in file. Line: 1" & vbNewLine & "Import of Firstdoc file failed."}, p.MessageBoxes)
            ' The open project stays as it was.
            Assert.Equal("Pump control 2", GetObjectDescription(5, 0, 0, 0, 0, 0, CurrentUnit))
        End Using
    End Sub

    <Fact>
    Public Sub ProgramIncludedFromAnotherProject()
        Dim other As String = Path.Combine(Folder, "other.mcd")
        Using p As New ProgramFixture
            NewProjectWithProgram5(p)
            p.Answers.Enqueue(ProgramFixture.FileAnswer(other))
            p.frm.mnuSaveAs.PerformClick()
            p.frm.mnuNewProj.PerformClick()
            ' The user picks program 005 of the other project and gives it number 7.
            p.Answers.Enqueue(ProgramFixture.FileAnswer(other))
            p.Answers.Enqueue(Function(f)
                                  If Not TypeOf f Is frmSelList Then Return False
                                  Dim l As frmSelList = f
                                  l.lv.FocusedItem = l.lv.Items("R5")
                                  GetType(frmSelList).GetMethod("lv_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(l, {l.lv, EventArgs.Empty})
                                  Return True
                              End Function)
            p.Answers.Enqueue(Function(f)
                                  Dim tb As TextBox = f.Controls.OfType(Of TextBox).FirstOrDefault()
                                  If tb Is Nothing Then Return False
                                  tb.Text = "7"
                                  f.Controls.OfType(Of Button).First(Function(x) x.Text = "OK").PerformClick()
                                  Return True
                              End Function)
            p.frm.mnuIncludeFromOther.PerformClick()
            Assert.Equal(0, p.Answers.Count)
            Assert.Equal(1, GlobalFileSave.Files.Nr)
            Assert.Equal(7, GlobalFileSave.Files.FileData(1).FileNr)
            Assert.Equal("Pump control", GetObjectDescription(7, 0, 0, 0, 0, 0, CurrentUnit))
        End Using
    End Sub

    <Fact>
    Public Sub NewCopyAndDeleteOfAProgramOnTheUnit()
        Using p As New ProgramFixture
            p.StartUnit()
            p.StartProgram()
            p.Answers.Enqueue(Function(f) TypeOf f Is frmStart AndAlso Close(f))
            p.ShowProgram()
            p.frm.mnuConnecttoUnit.PerformClick()
            p.frm.mnuEdit.PerformClick()
            p.Answers.Enqueue(Function(f)
                                  If Not TypeOf f Is frmProgProps Then Return False
                                  Dim d As frmProgProps = f
                                  d.txtNr.Text = "5"
                                  d.txtDescription.Text = "Pump control"
                                  d.cmdOK.PerformClick()
                                  Return True
                              End Function)
            p.frm.mnuNew.PerformClick()
            Assert.Equal({"Program 005|Pump control"}, Listed(p.frm.lv))
            ' The dialog gave the main window back.
            Assert.True(p.frm.Enabled)

            p.frm.lv.FocusedItem = p.frm.lv.Items("pa5")
            p.frm.mnuEdit.PerformClick()
            p.Answers.Enqueue(Function(f)
                                  If Not TypeOf f Is frmSelPr Then Return False
                                  Dim d As frmSelPr = f
                                  d._txtOld_0.Text = "5"
                                  d._txtOld_1.Text = "7"
                                  d.Command1.PerformClick()
                                  Return True
                              End Function)
            p.frm.mnuCopyPr.PerformClick()
            Assert.Equal({"Program 005|Pump control", "Program 007|"}, Listed(p.frm.lv))

            ' Delete from the list's context menu, confirmed.
            p.frm.lv.FocusedItem = p.frm.lv.Items("pa7")
            p.frm.cmenuEditPrograms.Show(p.frm.lv, Drawing.Point.Empty)
            p.Answers.Enqueue(ProgramFixture.ButtonAnswer("Yes"))
            p.frm.cmenuPDelete.PerformClick()
            p.frm.cmenuEditPrograms.Close()
            Assert.Equal({"Program 005|Pump control"}, Listed(p.frm.lv))
            Assert.Empty(p.MessageBoxes)
        End Using
    End Sub

    ' The program started with a new project from the start dialog, holding program 5.
    Private Shared Sub NewProjectWithProgram5(ByVal p As ProgramFixture)
        p.StartProgram()
        p.Answers.Enqueue(Function(f) TypeOf f Is frmStart AndAlso Press(CType(f, frmStart).Command1))
        p.ShowProgram()
        AddProgram(5, "Pump control")
    End Sub

    ' A program and its description as the function-diagram editor leaves them in the project.
    Private Shared Sub AddProgram(ByVal nr As Integer, ByVal Description As String)
        Dim f As New cFile With {.FileNr = nr}
        f.SetBytes({0, 1, 2, 3, CByte(nr)})
        CurrentUnit.colFiles.Add(f, "R" & nr)
        SaveFIle("", True)
        SetObjectDescription(nr, 0, 0, 0, 0, 0, Description)
    End Sub

    ' A FirstDoc file: program 5's S-records, then the page part: the program's description and
    ' Blocks blocks of one module each.
    Private Shared Sub WriteFirstDoc(ByVal FileName As String, ByVal Description As String, ByVal Blocks As Integer)
        Dim f As New cFile With {.FileNr = 5}
        f.SetBytes({0, 1, 2, 3, 4})
        f.SaveSrecords(True, True)
        Dim s As String = f.Srec_Renamed & "END" & vbCrLf & "PA" & vbCr & "FU " & Description & vbCr & "PG 5" & vbCr
        For b As Integer = 1 To Blocks
            s = s & "BL " & b & vbCr & "MO 1" & vbCr
        Next
        File.WriteAllText(FileName, s)
    End Sub

    Private Shared Function Listed(ByVal lv As ListView) As String()
        Return lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "|" & i.SubItems(1).Text).ToArray()
    End Function

    Private Shared Function Press(ByVal b As Button) As Boolean
        b.PerformClick()
        Return True
    End Function

    Private Shared Function Close(ByVal f As Form) As Boolean
        f.Close()
        Return True
    End Function

End Class
