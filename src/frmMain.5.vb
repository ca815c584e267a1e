' Handles a double-click or edit request on the list view `lv`. It reads the focused item's `Tag`
' object and picks a branch by the object's runtime type name. Each branch opens the matching
' editor dialog or setup routine and, when that reports a change, calls an `Update*` routine to
' rebuild the list or the item's columns. Several branches first send commands through
' `ExecuteCommand` with the shared `t` and `CurrentUnit`, and stop when it returns non-zero.
' Because rebuilding replaces the list items, some branches record the selection beforehand and
' restore it afterwards. `Option Compare Text` makes the `TypeName` and item-name string
' comparisons case-insensitive.
Option Compare Text

Imports System.IO.Ports
Imports System.Net.Sockets

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With `IsEdit` False and a tree-node target, the item acts as a link into the tree view.
    ''' Otherwise the focused item's `Tag` is opened for editing according to its type.
    ''' </summary>
    Private Sub LVDBLCLICK(ByVal IsEdit As Boolean)
        ' Any runtime error moves execution on to the next statement instead of leaving the
        ' method, for example a missing key in `lv.Items` or `colPacs`.
        On Error Resume Next
        Dim o As Object
        Dim i As ListViewItem
        Dim bResult As Boolean
        Dim tg As Integer
        ' Slot 0 is never filled; selected names are stored from index 1, so `UBound` equals the
        ' number of selected items and the restore loop `1 To UBound` runs zero times when nothing
        ' was selected.
        Dim sSelList(0) As String
        Dim n As Integer
        Dim str_Renamed$
        Dim oProg As cProgram = Nothing
        Dim bSel() As Boolean
        Dim StrName As String = GetObjectName()
        If (IsEdit = False) Then
            ' Selecting the node and calling `tv_NodeClick` directly with a synthetic event makes
            ' the tree navigate as if the user had clicked that node.
            If (StrName = "TREENODE") Then
                Dim oT As TreeNode '  Node object
                oT = lv.FocusedItem.Tag
                oT.EnsureVisible()
                Me.tv.SelectedNode = oT
                Call tv_NodeClick(tv, New System.Windows.Forms.TreeNodeMouseClickEventArgs(oT, MouseButtons.None, 0, 0, 0))
                Exit Sub
            End If
        End If
        IsEdit = False
        ' Names are captured now, before any dialog or refresh, because the refresh routines
        ' rebuild the items and the old objects are lost.
        For Each i In lv.Items
            If i.Selected = True Then
                ReDim Preserve sSelList(UBound(sSelList) + 1)
                sSelList(UBound(sSelList)) = i.Name
            End If
        Next

        i = lv.FocusedItem

        ' Without a focused item there is no `Tag` to act on.
        If i Is Nothing Then Exit Sub
        lv.CheckBoxes = False

        o = i.Tag
        If TypeName(o) = "cProgram" Then
            ' Status 0 takes the program from the unit's backup via `DecodeProgramBackup`, which
            ' fills `oProg`; the window opens only if that produced an object. Any other status
            ' opens the program through the controller.
            If o.Status = 0 Then
                Call DecodeProgramBackup(CurrentUnit, o.Nr, oProg)
                If Not oProg Is Nothing Then
                    Call frmFirstDoc2.ShowWindow(oProg, t, Me, True)
                End If
            Else
                ' The pac file and the model list are each fetched once per unit, guarded by flags
                ' on `CurrentUnit`; a non-zero result aborts before the program is opened.
                If CurrentUnit.PacFileUpdated = False Then
                    tg = ExecuteCommand(24, t, Me, 1539, "")
                    If tg <> 0 Then Exit Sub
                End If
                bResult = True

                If CurrentUnit.ModelListUpdated = False Then
                    tg = ExecuteCommand(62, t, Me, 1792, "/home/pi/projects/modelica/modellist")
                    If tg <> 0 Then Exit Sub
                End If
                ' Opens the program in "text" mode
                tg = ExecuteCommand(2, t, Me, o.Nr, "", , False)
                If tg = 0 Then


                    ' A non-zero `ptype` goes through the unit password when one is set. An empty
                    ' input cancels silently, while a mismatch shows a message and leaves the
                    ' window closed.
                    If o.ptype <> 0 Then
                        tg = ExecuteCommand(24, t, Me, 1570, "")
                        If CurrentUnit.SystemData.Password = "" Then
                            Call frmFirstDoc2.ShowWindow(o, t, Me, False)
                        Else
                            str_Renamed = InputBox("Password: ")
                            If str_Renamed <> "" Then
                                If (str_Renamed = CurrentUnit.SystemData.Password) Then
                                    Call frmFirstDoc2.ShowWindow(o, t, Me, False)
                                Else
                                    MsgBox("Invalid password.", MsgBoxStyle.Exclamation)
                                End If
                            End If
                        End If

                    Else
                        Call frmFirstDoc2.ShowWindow(o, t, Me, False)
                        Call ProgramControl("", True)
                    End If
                End If

                ' Column 1 gets the object description and column 2 the mode text. `Insert` is
                ' used when the item has too few sub-items, e.g. an item with only its main text
                ' has `Count` 1, so the description is inserted at index 1.
                If i.SubItems.Count > 1 Then
                    i.SubItems(1).Text = GetObjectDescription(o.Nr, 0, 0, 0, 0, 0, CurrentUnit)
                Else
                    i.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, GetObjectDescription(o.Nr, 0, 0, 0, 0, 0, CurrentUnit)))
                End If
                If i.SubItems.Count > 2 Then
                    i.SubItems(2).Text = o.MODE_TEXT
                Else
                    i.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, o.MODE_TEXT))
                End If

            End If

        End If
        If TypeName(o) = "cPac" Then
            ' `str_Renamed` is used afterwards as the `lv.Items` key of the edited pac, so after
            ' `UpdatePacs` rebuilds the list only that item ends up selected and scrolled into
            ' view.
            bResult = frmPacEditor.ShowWindow(0, True, o, Me, CurrentUnit, t, str_Renamed)


            If bResult Then
                Call UpdatePacs()
                For Each i In Me.lv.Items
                    i.Selected = False
                Next
                lv.Items(str_Renamed).Selected = True
                lv.Items(str_Renamed).EnsureVisible()
            End If

        End If
        If TypeName(o) = "cSetup" Then
            bResult = o.ShowSetup(Me, t)
            If bResult Then Call UpdateSetups(o.SetupType, o)
        End If
        If TypeName(o) = "cIOCard" Then

            bResult = frmIOCardSet.ShowWindow(o, Me, t)
            If bResult Then
                Call UpdateIoCards(o, tv.SelectedNode)
            End If
        End If
        If UCase(TypeName(o)) = "CDATABASEMEM" Then
            bResult = frmDBMemSet.ShowWindow(o, Me, t)
            If bResult Then
                Call UpdateDatabaseMem(tv.SelectedNode)
            End If
        End If
        ' After a confirmed setup, a command is sent with the object's `FileNr` and its result is
        ' not checked; the signals are then rebuilt and the names collected at the start are
        ' reselected by key.
        If TypeName(o) = "cIO" Then
            bResult = o.ShowSetup(Me, t, lv)
            If bResult Then

                tg = ExecuteCommand(24, t, Me, o.FileNr, "")

                Call UpdateIoSignals(o)
                For Each i In Me.lv.Items
                    If i.Selected = True Then
                        i.Selected = False
                    End If
                Next
                For n = 1 To UBound(sSelList)
                    lv.Items(sSelList(n)).Selected = True
                Next
            End If
        End If
        ' This branch restores selection by position, not by name. `bSel` has `Count`+1 slots and
        ' uses indices 1 to `Count`, so with three items and the second selected, `bSel(2)` is
        ' True and `lv.Items(1)` is reselected after `UpdateSiox`.
        If TypeName(o) = "cSIOXMOD" Then
            bResult = CurrentUnit.Siox.ShowSetup(Me, t, lv)
            If bResult Then
                ReDim bSel(Me.lv.Items.Count)
                n = 0
                For Each i In Me.lv.Items
                    n = n + 1
                    If i.Selected = True Then
                        bSel(n) = True
                    End If
                Next
                Call UpdateSiox(Me.tv.SelectedNode)
                ' The loop runs over the rebuilt list's count while reading flags recorded at the
                ' old positions.
                For n = 1 To lv.Items.Count
                    If bSel(n) = True Then
                        lv.Items(n - 1).Selected = True
                    Else
                        lv.Items(n - 1).Selected = False
                    End If
                Next
            End If
        End If
        If TypeName(o) = "cSystemData" Then
            ' Items R1 to R3 open the password dialog for that entry, and the password view is
            ' refreshed whether or not the dialog reports a change.
            If i.Name = "R1" Or i.Name = "R2" Or i.Name = "R3" Then
                bResult = frmPassw.ShowWindow(i.Name, Me, t, o)
                Call UpdatePasswords(Me.tv.SelectedNode)
            End If
            ' R4 sends a string built by `CreateEditString` with command 28 and redraws the date
            ' only when the command returns 0.
            If i.Name = "R4" Then
                If MsgBox("Update controller date from PC ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    str_Renamed = o.CreateEditString(5, "", "")

                    tg = ExecuteCommand(28, t, Me, 0, str_Renamed)
                    If tg = 0 Then
                        Call UpdateDate(Me.tv.SelectedNode)
                    End If
                End If
            End If
        End If
        If TypeName(o) = "cMTCP" Then
            Dim bNo As Integer
            ' `sType` 0 opens the general window and refreshes with "a5"; any other type opens the
            ' per-entry window, refreshing with "a4".
            If o.sType = 0 Then
                Call frmMTCPG.ShowWindow(o, Me, t)
                Call UpdateModbusTCP(Me.tv.SelectedNode, "a5")
            Else
                bNo = 0
                ' The entry number is the item name after its first character, implicitly
                ' converted to an integer; a name such as "x3" gives 3.
                bNo = Mid$(i.Name, 2)
                Call frmMTCPQ.ShowWindow(o, Me, t, bNo)

                Call UpdateModbusTCP(Me.tv.SelectedNode, "a4")
            End If
        End If
        If UCase(TypeName(o)) = "CUCONFDATA" Then
            bResult = frmUConf.ShowWindow(o, t, CurrentUnit.oUconf, Me)
            If bResult Then
                Call UpdateUconf(Me.tv.SelectedNode)
            End If
        End If
        ' After a description change, column 2 shows the tag name and column 3 the description,
        ' inserting either sub-item if the item has too few.
        If TypeName(o) = "cSignal" Then
            bResult = frmSetDesc.ShowWindow(o, Me)
            If bResult Then
                If i.SubItems.Count > 2 Then
                    i.SubItems(2).Text = GetPacTagName(o.Media, o.PacName, o.DataType, o.PacNr, o.Nr)
                Else
                    i.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, GetPacTagName(o.Media, o.PacName, o.DataType, o.PacNr, o.Nr)))
                End If
                If i.SubItems.Count > 3 Then
                    i.SubItems(3).Text = GetPacDescription(o.Media, o.PacName, o.DataType, o.PacNr, o.Nr)
                Else
                    i.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, GetPacDescription(o.Media, o.PacName, o.DataType, o.PacNr, o.Nr)))
                End If

            End If
        End If

        '####################################################################################################
        ' Object from Modelica database settings
        If TypeName(o) = "cModel" Then
            ' Opening a model disables the model add, delete and edit menu items before its
            ' variables are listed.
            Me.cMenuModelicaAddModel.Enabled = False
            Me.cMenuModelicaDeleteModel.Enabled = False
            Me.cMenuModelicaEditModel.Enabled = False
            Call UpdateModelicaVars(o)
        End If
        If TypeName(o) = "cModelVar" Then

            Me.cMenuModelicaAddModel.Enabled = False
            Me.cMenuModelicaDeleteModel.Enabled = False
            Me.cMenuModelicaEditModel.Enabled = False

            ' Variable editing needs a current model; its variable path is sent to the controller
            ' first, and a non-zero result aborts before the dialog.
            If CurrentUnit.Modelica.LastModel Is Nothing = True Then Exit Sub

            tg = ExecuteCommand(62, t, Me, 1793, CurrentUnit.Modelica.LastModel.VarPath)
            If tg <> 0 Then Exit Sub

            bResult = frmModelicaChVar.ShowWindow(CurrentUnit.Modelica.LastModel, t, Me)
            If bResult Then
                Call UpdateModelicaVars(CurrentUnit.Modelica.LastModel)
            End If

        End If

        '####################################################################################################
        ' Object from tvPython treeview
        If TypeName(o) = "cFileDir" Then
            Dim oFile As cFileDir
            oFile = o
            ' Python files open in the script editor. Entries with `FileType` 1 are folders and
            ' are browsed in place: ".." goes to `ParentDir`, and any other name appends to
            ' `FolderPath` with "/".
            If oFile.IsPythonFile = True Then
                Me.PyEditScript_Click(Nothing, Nothing)
            Else
                If oFile.FileType = 1 Then
                    ' If the object selected is a FOLDER then update the tree in that folder
                    If oFile.FileName = ".." Then
                        Call UpdatePython(Nothing, oFile.ParentDir)
                    Else
                        Call UpdatePython(Nothing, oFile.FolderPath & "/" & oFile.FileName)
                    End If

                End If

            End If

        End If

        ' Node names carry a two-character prefix that selects the kind of row; prefixes other
        ' than "oa" and "qa" do nothing.
        If UCase(TypeName(o)) = "TREENODE" Then
            Dim oT As TreeNode '  Node object
            Dim s As String
            Dim i_Renamed As Integer
            oT = lv.FocusedItem.Tag
            If oT Is Nothing = False Then
                s = Mid$(oT.Name, 1, 2)
                Select Case s

                    Case "oa" ' Pac definition
                        ' The pac key starts at the fourth character, e.g. "oa_PUMP" gives "PUMP".
                        ' A signal whose `PacNr`, `Nr` and `DataType` are -1 describes the pac as
                        ' a whole, so column 1 gets its tag name and column 2 its description.
                        s = Mid$(oT.Name, 4)
                        Dim oPac As cPac
                        Dim osig As cSignal
                        oPac = Nothing
                        oPac = CurrentUnit.colPacs(s)
                        osig = New cSignal
                        osig.Media = oPac.Media
                        osig.PacName = oPac.PacName
                        osig.PacNr = -1
                        osig.Nr = -1
                        osig.DataType = -1
                        If frmSetDesc.ShowWindow(osig, Me) Then
                            If lv.FocusedItem.SubItems.Count > 1 Then
                                lv.FocusedItem.SubItems(1).Text = modDraw.GetPacTagName(osig.Media, osig.PacName, -1, -1, -1)
                            Else
                                lv.FocusedItem.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, modDraw.GetPacTagName(osig.Media, osig.PacName, -1, -1, -1)))
                            End If
                            If lv.FocusedItem.SubItems.Count > 2 Then
                                lv.FocusedItem.SubItems(2).Text = modDraw.GetPacDescription(osig.Media, osig.PacName, -1, -1, -1)
                            Else
                                lv.FocusedItem.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, modDraw.GetPacDescription(osig.Media, osig.PacName, -1, -1, -1)))
                            End If
                        End If

                    Case "qa" ' pac tag

                        ' check if there is a registered pac/signal with this name

                        Dim oPac As cPac
                        Dim osig As cSignal
                        oPac = Nothing
                        Dim strSig As Object
                        Dim lInd As Integer
                        ' The item name is split on "_": the first part is dropped, the middle
                        ' parts are rejoined as the pac key and the last part is the index. For
                        ' example, "qa_MY_PAC_5" gives key "MY_PAC" and `lInd` 5.
                        strSig = Split(lv.FocusedItem.Name, "_")
                        s = strSig(1)
                        For i_Renamed = 2 To UBound(strSig) - 1
                            s = s & "_" & strSig(i_Renamed)
                        Next
                        lInd = strSig(UBound(strSig))


                        oPac = CurrentUnit.colPacs(s)
                        osig = New cSignal
                        ' An unknown pac key ends the method without opening the description
                        ' dialog.
                        If oPac Is Nothing Then
                            Exit Sub
                        End If
                        osig.Media = oPac.Media
                        osig.PacName = oPac.PacName
                        ' Only `PacNr` is set to the index, so the description applies to that tag
                        ' of the pac rather than to a single signal.
                        osig.PacNr = lInd
                        osig.Nr = -1
                        osig.DataType = -1
                        If frmSetDesc.ShowWindow(osig, Me) Then
                            If lv.FocusedItem.SubItems.Count > 1 Then
                                lv.FocusedItem.SubItems(1).Text = modDraw.GetPacTagName(osig.Media, osig.PacName, -1, osig.PacNr, -1)
                            Else
                                lv.FocusedItem.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, modDraw.GetPacTagName(osig.Media, osig.PacName, -1, osig.PacNr, -1)))
                            End If
                            If lv.FocusedItem.SubItems.Count > 2 Then
                                lv.FocusedItem.SubItems(2).Text = modDraw.GetPacDescription(osig.Media, osig.PacName, -1, osig.PacNr, -1)
                            Else
                                lv.FocusedItem.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, modDraw.GetPacDescription(osig.Media, osig.PacName, -1, osig.PacNr, -1)))
                            End If
                        End If
                    Case Else
                End Select
            End If
        End If
    End Sub
End Class
