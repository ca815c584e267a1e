Imports System.IO

''' <summary>
''' frmMain's user-file (FTP), Python and Modelica jobs, run from their context menus in the
''' started program against the unit stand-in and its FTP server, as a user runs them.
''' </summary>
Public Class FilesJobsTests
    Implements IDisposable

    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "files-" & Guid.NewGuid.ToString("N"))).FullName
    Private p As New ProgramFixture

    Public Sub Dispose() Implements IDisposable.Dispose
        p.Dispose()
        Directory.Delete(Folder, True)
    End Sub

    ' Starts the program and the unit, closes the start dialog and connects as the user does.
    Private Sub Connect()
        p.StartProgram()
        p.StartUnit()
        p.Answers.Enqueue(Function(f) f.GetType.Name = "frmStart" AndAlso Close(f))
        p.ShowProgram()
        p.frm.mnuConnecttoUnit.PerformClick()
        Assert.True(ONLINE)
    End Sub

    ' The list's rows: text and first column.
    Private Function Rows() As String()
        Return p.frm.lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & If(i.SubItems.Count > 1, "|" & i.SubItems(1).Text, "")).ToArray
    End Function

    ' A click on the list row with Text, then on Item of the list's context menu.
    Private Sub RowMenu(ByVal Text As String, ByVal Item As ToolStripMenuItem)
        Dim it As ListViewItem = p.frm.lv.Items.Cast(Of ListViewItem).First(Function(i) i.Text = Text)
        it.Selected = True
        it.Focused = True
        Menu(Item)
    End Sub

    ' Right click on the list: the menu opens; whether it offers Item.
    Private Function Offered(ByVal Item As ToolStripMenuItem) As Boolean
        Dim m As ContextMenuStrip = CType(Item.Owner, ContextMenuStrip)
        Assert.Same(m, p.frm.lv.ContextMenuStrip)
        m.Show(p.frm.lv, New System.Drawing.Point(5, 5))
        ProgramFixture.DoEvents(100)
        Offered = Item.Enabled
        m.Close()
    End Function

    ' Right click on the list, then a click on Item.
    Private Sub Menu(ByVal Item As ToolStripMenuItem)
        Assert.True(Offered(Item), Item.Text)
        Item.PerformClick()
        ProgramFixture.DoEvents(200)
    End Sub

    ' Presses b once this answer is done (the click opens further dialogs).
    Private Shared Function Press(ByVal b As Button) As Boolean
        b.BeginInvoke(New MethodInvoker(AddressOf b.PerformClick))
        Return True
    End Function

    ' Answer to the InputBox: types Text and presses OK.
    Private Shared Function InputAnswer(ByVal Text As String) As Func(Of Form, Boolean)
        Return Function(f)
                   If f.GetType IsNot GetType(Form) Or f.Controls.OfType(Of TextBox).Count <> 1 Then Return False
                   f.Controls.OfType(Of TextBox).First.Text = Text
                   f.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                   Return True
               End Function
    End Function

    Private Shared Function Close(ByVal f As Form) As Boolean
        f.Close()
        Return True
    End Function

    Private Function UnitFile(ByVal UnitPath As String) As String
        Return Path.Combine(p.UnitRoot, UnitPath.TrimStart("/"c))
    End Function

    <Fact>
    Public Sub UserFileUploadedListedDownloadedUnchangedAndDeleted()
        Connect()
        p.StartFtp()
        p.ClickNode("dh1")
        Dim data(299) As Byte
        For i As Integer = 0 To data.Length - 1
            data(i) = CByte(i Mod 256)
        Next
        Dim src As String = Path.Combine(Folder, "report.bin")
        File.WriteAllBytes(src, data)

        p.Answers.Enqueue(ProgramFixture.FileAnswer(src))
        Menu(p.frm.UploadFileToXC05ToolStripMenuItem)
        Assert.Equal({"report.bin"}, Rows())
        ' No row chosen yet: nothing to download.
        Assert.False(Offered(p.frm.DownloadFileFromXC05ToolStripMenuItem))

        Dim copy As String = Path.Combine(Folder, "copy.bin")
        p.Answers.Enqueue(ProgramFixture.FileAnswer(copy))
        RowMenu("report.bin", p.frm.DownloadFileFromXC05ToolStripMenuItem)
        Assert.Equal(data, File.ReadAllBytes(copy))

        p.Answers.Enqueue(ProgramFixture.ButtonAnswer("OK"))
        RowMenu("report.bin", p.frm.DeleteFileInXC05ToolStripMenuItem)
        Assert.Empty(Rows())
        Assert.False(File.Exists(Path.Combine(p.FtpRoot, "files", "report.bin")))
        Assert.Equal(0, p.Answers.Count)
        Assert.Empty(p.MessageBoxes)
    End Sub

    <Fact>
    Public Sub DownloadOfAFileTheUnitNoLongerHoldsShowsTheFtpError()
        Connect()
        p.StartFtp()
        File.WriteAllText(Path.Combine(p.FtpRoot, "files", "old.txt"), "x")
        p.ClickNode("dh1")
        Assert.Equal({"old.txt"}, Rows())
        ' The file leaves the unit after it was listed.
        File.Delete(Path.Combine(p.FtpRoot, "files", "old.txt"))

        p.Answers.Enqueue(ProgramFixture.FileAnswer(Path.Combine(Folder, "old.txt")))
        RowMenu("old.txt", p.frm.DownloadFileFromXC05ToolStripMenuItem)
        Assert.Equal(0, p.Answers.Count)
        Assert.Single(p.MessageBoxes)
        Assert.Contains("550", p.MessageBoxes(0))
        Assert.False(File.Exists(Path.Combine(Folder, "old.txt")))
    End Sub

    <Fact>
    Public Sub PythonScriptCreatedEditedListedAndDeletedFolderMadeAndErrorsShown()
        Connect()
        p.ClickNode("dg1")
        Assert.Empty(Rows())

        ' New script: name, then the editor; closing it with changes asks to save.
        p.Answers.Enqueue(InputAnswer("blink.py"))
        p.Answers.Enqueue(Function(f) f.GetType.Name = "pEditor" AndAlso Close(f, "print('on')" & vbLf))
        p.Answers.Enqueue(ProgramFixture.ButtonAnswer("Yes"))
        Menu(p.frm.NewPythonScriptToolStripMenuItem)
        Assert.Equal({"blink.py"}, Rows())

        Dim shown As String = Nothing
        p.Answers.Enqueue(Function(f)
                              If f.GetType.Name <> "pEditor" Then Return False
                              shown = CType(f, pEditor).Editor.Text
                              Return Close(f, shown & "print('off')" & vbLf)
                          End Function)
        p.Answers.Enqueue(ProgramFixture.ButtonAnswer("Yes"))
        RowMenu("blink.py", p.frm.PyEditScript)
        Assert.Equal("print('on')" & vbLf, shown)
        Assert.Equal("print('on')" & vbLf & "print('off')" & vbLf, File.ReadAllText(UnitFile("/home/pi/projects/pythons/blink.py")))

        p.Answers.Enqueue(InputAnswer("lib"))
        Menu(p.frm.CreateDirectoryToolStripMenuItem)
        Assert.Equal({" lib", "blink.py"}, Rows())

        p.Answers.Enqueue(ProgramFixture.ButtonAnswer("Yes"))
        RowMenu("blink.py", p.frm.pyDeleteScript)
        Assert.Equal({" lib"}, Rows())
        Assert.True(Directory.Exists(UnitFile("/home/pi/projects/pythons/lib")))
        ' A folder is no script to edit.
        p.frm.lv.Items(0).Focused = True
        Assert.False(Offered(p.frm.PyEditScript))

        ' The unit's Python error log.
        File.WriteAllText(UnitFile(PYTHON_ERROR_PATH), "blink.py line 2: NameError" & vbLf)
        shown = Nothing
        p.Answers.Enqueue(Function(f)
                              If f.GetType.Name <> "fMessages" Then Return False
                              shown = CType(f, fMessages).txtMessages.Text
                              CType(f, fMessages).btnClose.PerformClick()
                              Return True
                          End Function)
        Menu(p.frm.ShowPythonErrorsToolStripMenuItem)
        Assert.Equal("blink.py line 2: NameError" & vbCrLf, shown)
        Assert.True(p.frm.Enabled)
        Assert.Equal(0, p.Answers.Count)
        Assert.Empty(p.MessageBoxes)
    End Sub

    ' Types Text into the Python editor and closes it (after this answer: closing asks to save).
    Private Shared Function Close(ByVal f As Form, ByVal Text As String) As Boolean
        CType(f, pEditor).Editor.Text = Text
        f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
        Return True
    End Function

    <Fact>
    Public Sub ModelicaModelAddedItsVariablesChangedAndDeleted()
        Connect()
        Dim mo As String = Path.Combine(Folder, "tank.mo")
        File.WriteAllText(mo, "model Tank" & vbLf & "  input Real inflow;" & vbLf & "  output Real level;" & vbLf & "  parameter Integer n = 2;" & vbLf & "equation" & vbLf & "  der(level) = inflow;" & vbLf & "end Tank;" & vbLf)
        p.ClickNode("a81")
        Assert.Empty(Rows())

        ' The model dialog: names, the file from the file dialog, confirm; then the compile console.
        p.Answers.Enqueue(Function(f)
                              If f.GetType.Name <> "frmDownLoadModel" Then Return False
                              Dim d As frmDownLoadModel = f
                              d.txtModelName.Text = "TankModel"
                              d.txtTagName.Text = "tank1"
                              Return Press(d.Button1)
                          End Function)
        p.Answers.Enqueue(ProgramFixture.FileAnswer(mo))
        p.Answers.Enqueue(Function(f) f.GetType.Name = "frmDownLoadModel" AndAlso f.Enabled AndAlso Press(CType(f, frmDownLoadModel).Button2))
        p.Answers.Enqueue(ProgramFixture.ButtonAnswer("OK"))
        Dim console As String = Nothing
        p.Answers.Enqueue(Function(f)
                              If f.GetType.Name <> "frmModelicaCMD" OrElse Not CType(f, frmModelicaCMD).Button1.Enabled Then Return False
                              console = CType(f, frmModelicaCMD).txtOutput.Text
                              CType(f, frmModelicaCMD).Button1.PerformClick()
                              Return True
                          End Function)
        Menu(p.frm.cMenuModelicaAddModel)
        Assert.Contains("compiled", console)
        Assert.Equal({"tank1|TankModel"}, Rows())
        ' The dialogs are gone and the program takes input again.
        Assert.True(p.frm.Enabled)

        ' Variables: the model's node, then the menu; inflow becomes an input.
        p.ClickNode("a9tank1")
        Assert.Empty(Rows())
        Dim vars As String() = Nothing
        p.Answers.Enqueue(Function(f)
                              If f.GetType.Name <> "frmModelicaChVar" Then Return False
                              Dim d As frmModelicaChVar = f
                              vars = d.lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray
                              d.lv.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "inflow").Selected = True
                              d.cMenuInput.PerformClick()
                              Return Press(d.Button1)
                          End Function)
        Menu(p.frm.cMenuModelicaVars)
        Assert.Equal({"inflow", "level", "n"}, vars)
        Assert.Equal({"inflow|Input"}, Rows())

        p.Answers.Enqueue(ProgramFixture.ButtonAnswer("Yes"))
        p.ClickNode("a81")
        RowMenu("tank1", p.frm.cMenuModelicaDeleteModel)
        Assert.Empty(Rows())
        Assert.False(File.Exists(UnitFile("/home/pi/projects/modelica/models/tank1.mo")))
        ' The deleted model's variables are no longer offered.
        Assert.False(Offered(p.frm.cMenuModelicaVars))
        Assert.Equal(0, p.Answers.Count)
        Assert.Empty(p.MessageBoxes)
    End Sub
End Class
