Imports System.Linq

''' <summary>
''' Each test builds a dialog, hands Drive the steps a user would take, then calls ShowWindow, which
''' runs those steps from the Shown event and returns once the steps close or hide the dialog; the
''' results are asserted after that return.
''' </summary>
Public Class FormsTests

    ' Runs steps once the dialog is shown. A message box that a step opens is answered with the
    ' button named answer, else closed; a dialog still open after 20 s is hidden so a failing test
    ' cannot hang.
    Private Shared Sub Drive(ByVal f As Form, ByVal steps As Action, Optional ByVal answer As String = "")
        ' Counts timer ticks of 100 ms, so the hide branch starts on tick 201, about 20 s after
        ' the dialog was shown.
        Dim ticks As Integer = 0
        ' A Forms timer ticks through the message loop, so it keeps firing while a step sits
        ' blocked in a modal message box, and can answer that box.
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    ticks += 1
                                    ' ToList takes a snapshot first, because closing a form inside
                                    ' the loop would change OpenForms while it is being
                                    ' enumerated.
                                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If frm.GetType().Name = "MessageBoxForm" Then
                                            ' Ampersands are dropped before comparing, so a
                                            ' caption "&Yes" matches "Yes"; with the default empty
                                            ' answer no button matches and the box is closed
                                            ' instead.
                                            Dim b As Button = frm.Controls.OfType(Of Button).FirstOrDefault(Function(x) x.Text.Replace("&", "") = answer)
                                            If b Is Nothing Then frm.Close() Else b.PerformClick()
                                        ElseIf ticks > 200 Then
                                            ' Any form other than a message box is hidden once the
                                            ' limit passes; hiding the dialog raises
                                            ' VisibleChanged, which stops this timer.
                                            frm.Hide()
                                        End If
                                    Next
                                End Sub
        ' The timer starts before the steps run, so a message box that a step opens is answered
        ' while that step waits on it.
        AddHandler f.Shown, Sub()
                                closer.Start()
                                steps()
                            End Sub
        ' Stopping on hide keeps the timer from acting on forms opened after this dialog has gone.
        AddHandler f.VisibleChanged, Sub() If Not f.Visible Then closer.Stop()
    End Sub

    <Fact>
    Public Sub StartDialogReturnsTheChosenStart()
        Dim f As New frmStart
        ' The assertion expects the clicked Command3 to make ShowWindow return 3.
        Drive(f, Sub() f.Command3.PerformClick())
        Assert.Equal(3, f.ShowWindow(Nothing))
    End Sub

    <Fact>
    Public Sub NewProgramGetsTheEnteredProperties()
        Dim f As New frmProgProps
        Dim o As New cProgram
        Drive(f, Sub()
                     f.txtNr.Text = "12"
                     f.cmbClock.SelectedIndex = 1
                     f.txtPriority.Text = "4"
                     f.txtDescription.Text = "Pump control"
                     f._Option1_1.Checked = True
                     f.cmdOK.PerformClick()
                 End Sub)
        ' True means OK took the values; the expected list below shows combo index 1 stored as
        ' cltype 1 with text "time_2", and _Option1_1 as ptype 9, "protected".
        Assert.True(f.ShowWindow(o, Nothing))
        Assert.Equal({"12", "1", "time_2", "4", "Pump control", "9", "protected"},
                     {CStr(o.nr), CStr(o.cltype), o.cltype_text, CStr(o.prior), o.Description, CStr(o.ptype), o.Ptype_text})
    End Sub

    <Fact>
    Public Sub ProgramNumberOutsideRangeIsRefused()
        Dim f As New frmProgProps
        Dim o As New cProgram
        Dim stillOpen As Boolean
        Drive(f, Sub()
                     ' 256 is one past the largest Byte value.
                     f.txtNr.Text = "256"
                     f.cmdOK.PerformClick()
                     ' The refusal leaves the dialog open for correction.
                     stillOpen = f.Visible
                     ' Cancel closes the dialog, so ShowWindow returns False and the program keeps
                     ' its nr of 0.
                     f.cmdCancel.PerformClick()
                 End Sub)
        Assert.False(f.ShowWindow(o, Nothing))
        Assert.True(stillOpen)
        Assert.Equal(0, o.nr)
    End Sub

    <Fact>
    Public Sub PythonEditorReturnsTheEditedScriptWhenSavedOnClose()
        Dim f As New pEditor
        ' The script uses vbLf line ends, and the expected result keeps them unchanged.
        Dim script As String = "import os" & vbLf & "def run():" & vbLf & "    pass" & vbLf
        Dim selected As Integer, keyword As Drawing.Color
        Drive(f, Sub()
                     ' Selects the 4 characters of "pass" so the next line replaces exactly that
                     ' word.
                     f.Editor.Select(f.Editor.Text.IndexOf("pass"), 4)
                     f.Editor.SelectedText = "return 1"
                     ' Switching to the dark theme recolours the whole text, which is what the two
                     ' reads below check.
                     f.DarkToolStripMenuItem.PerformClick()
                     ' The recolouring leaves nothing selected and the last keyword in its colour.
                     selected = f.Editor.SelectionLength
                     f.Editor.Select(f.Editor.Text.IndexOf("return"), 6)
                     keyword = f.Editor.SelectionColor
                     f.CloseToolStripMenuItem.PerformClick()
                 End Sub, "Yes")
        ' script is read again after the call, so ShowWindow writes the edited text back into it.
        Assert.True(f.ShowWindow(script, "main.py", Nothing))
        Assert.Equal("import os" & vbLf & "def run():" & vbLf & "    return 1" & vbLf, script)
        Assert.True(f.DarkToolStripMenuItem.Checked)
        Assert.Equal(0, selected)
        Assert.Equal(f.Editor.ThemeColors.Themes(EditorModes.Dark).KeyWordColor, keyword)
    End Sub

    <Fact>
    Public Sub ModelVariablesDialogShowsRefsAndSavesChosenDirections()
        Dim m As New cModel
        m.TagName = "tank"
        ' Each entry is "name;;data type"; only fields 0 and 2 are read, and the expected list
        ' maps type 0 to Real, 1 to Integer and 2 to Boolean.
        For Each v In {"level;0;0", "pumps;0;1", "alarm;0;2"}
            Dim x As New cModelVar
            x.TagName = v.Split(";"c)(0)
            x.DataType = CInt(v.Split(";"c)(2))
            m.colVars.Add(x, x.TagName)
        Next
        Dim r As New cModelVar
        ' Only level has a ref, with CasTypeRef 1, which the list shows as Input; variables
        ' without a ref show Other.
        r.TagName = "level" : r.CasTypeRef = 1
        m.colrefs.Add(r, "level")

        ONLINE = False
        Dim f As New frmModelicaChVar
        Dim shown As String = ""
        Drive(f, Sub()
                     shown = String.Join(",", f.lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "=" & i.SubItems(1).Text & "/" & i.SubItems(2).Text))
                     ' Marks the third row (alarm), sets it to Output through the context menu
                     ' item, then saves with Button1.
                     f.lv.Items(2).Selected = True
                     f.cMenuOutput.PerformClick()
                     f.Button1.PerformClick()
                 End Sub)
        ' Offline (no session opened), the upload of the .ref file sends nothing and succeeds.
        Assert.True(f.ShowWindow(m, New TelnetConnection(f), Nothing))
        Assert.Equal("level=Input/Real,pumps=Other/Integer,alarm=Other/Boolean", shown)
        Assert.Equal("Output", f.lv.Items(2).SubItems(1).Text)
        ' The model keeps its refs until the caller reads the saved file back.
        Assert.Equal(1, m.colrefs.Count)
    End Sub

    <Fact>
    Public Sub ModelListAndRefFilesFromTheUnitFillTheModels()
        ' The setup tables must exist before a setup file can be decoded.
        InitSetups()
        Dim u As New cUnit
        ' One model per line; field 1 becomes ModelName ("Tank", "Mixer"), and field 0 is the key
        ' that colModels("tank") uses below.
        DecodeSRECSetupFile(UnitFile("tank;Tank;g-1;Water tank;1;2;1" & vbLf & "mix;Mixer;g-2;;1;1;0" & vbLf), u, MODELLIST_FILE)
        Assert.True(u.ModelListUpdated)
        Assert.Equal("Tank,Mixer", String.Join(",", u.Modelica.colModels.Cast(Of cModel).Select(Function(x) x.ModelName)))

        ' The ref file names no model, and its results are read back from the model set here.
        u.Modelica.LastModel = u.Modelica.colModels("tank")
        DecodeSRECSetupFile(UnitFile("level;1;0" & vbLf & "temp;1;0" & vbLf & "pump;2;2" & vbLf), u, MODEL_REFFILE)
        Dim m As cModel = u.Modelica.colModels("tank")
        ' N counts refs by kind and data type: level and temp are both "1;0", giving N(1,0) = 2;
        ' pump "2;2" gives N(2,2) = 1, and N(2,1) stays 0.
        Assert.Equal({2, 1, 0}, {m.N(1, 0), m.N(2, 2), m.N(2, 1)})
        ' pump's kind 2 and data type 2 are shown as Output and Boolean.
        Assert.Equal("Output/Boolean", m.colrefs("pump").DirectionStringRef & "/" & m.colrefs("pump").DatatypeString)
    End Sub

    <Fact>
    Public Sub SetupDialogsSaveTheShownValuesAndRefuseOthers()
        ' Offline (no session opened), saving sends nothing and succeeds.
        ONLINE = False
        ' Database memory: 1.5 kB is shown and saved as it is.
        Dim m As New cDatabaseMem With {.Size_Renamed = 1536}
        ' 1536 bytes are 1.5 kB; the dialog must save the value without rounding it.
        Dim d As New frmDBMemSet
        Drive(d, Sub() d.cmdSave.PerformClick())
        Assert.True(d.ShowWindow(m, Nothing, New TelnetConnection(d)))
        Assert.Equal(1536, m.Size_Renamed)

        ' Clocks: a base time of 0 and a text where 0 is allowed are refused; the highest base time
        ' is taken.
        InitSetups()
        ' The clock setup is built on CurrentUnit, and "ha" is read back from it.
        CurrentUnit = New cUnit
        InitClockSetup(CurrentUnit)
        Dim s As cSetup = CurrentUnit.colSetups("ha")
        ' 1001 entries, so that the indexes 56 and 57 set below exist.
        s.ValueVect = New Integer(1000) {}
        s.ValueVect(0) = 10000 : s.ValueVect(1) = 10 : s.ValueVect(56) = 4 : s.ValueVect(57) = 20
        Dim f As New frmCLOCKSettings
        Dim stillOpen As New List(Of Boolean)
        Drive(f, Sub()
                     ' Three saves follow: base time 0 is refused, then "abc" in _txt_4 is
                     ' refused, then the third save is accepted and closes the dialog.
                     f._txt_0.Text = "0"
                     f.cmdSave.PerformClick()
                     stillOpen.Add(f.Visible)
                     f._txt_0.Text = "10000"
                     f._txt_4.Text = "abc"
                     f.cmdSave.PerformClick()
                     stillOpen.Add(f.Visible)
                     f._txt_4.Text = "10"
                     f.cmdSave.PerformClick()
                 End Sub)
        Assert.True(f.ShowWindow(s, Nothing, New TelnetConnection(f)))
        ' Both refused saves left the dialog open.
        Assert.Equal({True, True}, stillOpen)
        Assert.Equal(10000, s.ValueVect(0))
    End Sub

    ' The unit's answer to "fdump 1 1792 f<path>": the file as S-records of file 1792.
    Private Shared Function UnitFile(ByVal FileText As String) As String
        ' The text gets one leading space before encoding; the records are written as file 1792
        ' from offset 0, and "1>" follows them as it does in the unit's answer.
        Dim s As String = ""
        SREC.CreateSrecords(Text.Encoding.UTF8.GetBytes(" " & FileText), s, 1792, 0, True, True)
        Return s & "1>"
    End Function

End Class
