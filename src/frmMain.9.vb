' Fills the form's shared list view lv with rows for the current unit's pacs, online programs,
' backed-up programs, setups and I/O cards, and builds the unit's branch of the tree view tv. Each
' list method follows the same order: clear lv's columns and items, add headers, sometimes call
' ExecuteCommand(24, t, Me, code, ...) first, add one row per item with its object in Tag, then
' call AdjustColumnsLV to size columns from measured text. UpdateTree adds only the nodes whose
' keys are missing, so calling it again does not duplicate nodes. Option Compare Text makes string
' comparisons, such as UpdateSetups' Select Case, case-insensitive.
Option Compare Text
Imports System.Runtime.InteropServices
Imports System.Security
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form


    Private Sub UpdatePacs()
        ' With Resume Next, a failing step is skipped and the next statement runs, so one bad pac
        ' property leaves a gap in its row instead of aborting the whole list.
        On Error Resume Next

        Dim x As Integer
        Dim hP As cPac
        Dim nodX As System.Windows.Forms.ListViewItem

        ' Command code 1539 is sent before the loop reads CurrentUnit.colPacs.
        x = ExecuteCommand(24, t, Me, 1539, "", Nothing, Nothing, Nothing, Nothing)
        lv.View = System.Windows.Forms.View.Details
        lv.Columns.Clear()
        lv.Items.Clear()

        lv.Columns.Add("Pac Name")
        lv.Columns.Add("Media")
        lv.Columns.Add("Pac Type")
        lv.Columns.Add("Nr. Pacs")
        lv.Columns.Add("Nr.R0")
        lv.Columns.Add("Nr.I0")
        lv.Columns.Add("Nr.L0")
        lv.Columns.Add("Nr.T0")
        lv.Columns.Add("Nr.R")
        lv.Columns.Add("Nr.I")
        lv.Columns.Add("Nr.L")
        lv.Columns.Add("Nr.T")


        For Each hP In CurrentUnit.colPacs
            nodX = Nothing
            ' Arguments are key (RefName), text (PacName) and image key "r5"; a fresh item holds
            ' exactly one subitem, its own text, so each Count test below fails and the Else
            ' branch appends the next column.
            nodX = lv.Items.Add(hP.RefName, hP.PacName, "r5")

            If nodX.SubItems.Count > 1 Then
                nodX.SubItems(1).Text = hP.Media
            Else
                nodX.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, hP.Media))
            End If
            If nodX.SubItems.Count > 2 Then
                nodX.SubItems(2).Text = hP.PacType
            Else
                nodX.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, hP.PacType))
            End If
            If nodX.SubItems.Count > 3 Then
                nodX.SubItems(3).Text = hP.NrOfPacs
            Else
                nodX.SubItems.Insert(3, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, hP.NrOfPacs))
            End If
            If nodX.SubItems.Count > 4 Then
                nodX.SubItems(4).Text = hP.N_R0
            Else
                nodX.SubItems.Insert(4, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, hP.N_R0))
            End If

            If nodX.SubItems.Count > 5 Then
                nodX.SubItems(5).Text = hP.N_I0
            Else
                nodX.SubItems.Insert(5, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, hP.N_I0))
            End If

            If nodX.SubItems.Count > 6 Then
                nodX.SubItems(6).Text = hP.N_L0
            Else
                nodX.SubItems.Insert(6, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, hP.N_L0))
            End If
            If nodX.SubItems.Count > 7 Then
                nodX.SubItems(7).Text = hP.N_T0
            Else
                nodX.SubItems.Insert(7, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, hP.N_T0))
            End If
            If nodX.SubItems.Count > 8 Then
                nodX.SubItems(8).Text = hP.N_R
            Else
                nodX.SubItems.Insert(8, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, hP.N_R))
            End If
            If nodX.SubItems.Count > 9 Then
                nodX.SubItems(9).Text = hP.N_I
            Else
                nodX.SubItems.Insert(9, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, hP.N_I))
            End If
            If nodX.SubItems.Count > 10 Then
                nodX.SubItems(10).Text = hP.N_L
            Else
                nodX.SubItems.Insert(10, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, hP.N_L))
            End If
            If nodX.SubItems.Count > 11 Then
                nodX.SubItems(11).Text = hP.N_T
            Else
                nodX.SubItems.Insert(11, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, hP.N_T))
            End If

            ' The row carries its cPac so handlers working from the selected row can reach the
            ' object.
            nodX.Tag = hP
        Next
        AdjustColumnsLV(lv, Me)
    End Sub


    ''' <summary>
    ''' Lists only programs with Status 1; sObj is compared by reference so the row for that same
    ''' cProgram instance can be reselected afterwards.
    ''' </summary>
    Private Sub UpdatePrograms(ByRef sObj As Object)
        On Error Resume Next

        Dim x As Integer
        Dim hP As cProgram
        Dim nodX As System.Windows.Forms.ListViewItem
        Dim nodSel As System.Windows.Forms.ListViewItem
        ' Repainting stays suspended until EndUpdate at the end, which still runs after errors
        ' because of Resume Next.
        lv.BeginUpdate()
        lv.View = System.Windows.Forms.View.Details
        lv.Columns.Clear()
        lv.Items.Clear()

        lv.Columns.Add("Program")
        lv.Columns.Add("Description")
        lv.Columns.Add("Mode")

        For Each hP In CurrentUnit.Programs
            If hP.Status = 1 Then
                nodX = Nothing
                ' Key is "pa" plus the number; the text pads to three digits, so nr 7 shows as
                ' "Program 007".
                nodX = lv.Items.Add("pa" & hP.nr, "Program " & VB6.Format(hP.nr, "000"), "r2")
                nodX.Tag = hP
                nodX.SubItems.Add(GetObjectDescription(hP.nr, 0, 0, 0, 0, 0, CurrentUnit))
                nodX.SubItems.Add(UCase(hP.MODE_TEXT))
                nodX.Selected = False
                If hP Is sObj Then
                    ' Holds the last row whose program is the same object as sObj; it stays
                    ' Nothing when sObj is not in the list.
                    nodSel = Nothing : nodSel = nodX
                End If
            End If
        Next
        AdjustColumnsLV(lv, Me)

        ' Selection is applied after the columns are sized, and EnsureVisible scrolls the list to
        ' that row.
        If Not nodSel Is Nothing Then
            nodSel.Selected = True
            nodSel.EnsureVisible()
        End If
        lv.EndUpdate()

    End Sub

    ''' <summary>
    ''' Lists programs found in GlobalFileSave.Files, entries 1 to Nr, building a new cProgram for
    ''' each that carries only its number, with Status 0 unlike the Status 1 programs UpdatePrograms
    ''' shows.
    ''' </summary>
    Private Sub UpdatePrograms_B(ByRef sObj As Object)
        Dim nodX As System.Windows.Forms.ListViewItem
        On Error GoTo Err_Renamed

        Dim x As Integer
        Dim hP As cProgram

        lv.View = System.Windows.Forms.View.Details
        lv.Columns.Clear()
        lv.Items.Clear()

        lv.Columns.Add("Program")
        lv.Columns.Add("Description")
        lv.Columns.Add("Size")
        lv.Columns.Add("Backp date")
        Dim i As Integer
        Dim Back_size As Integer
        Dim BackUpDate As String
        For i = 1 To GlobalFileSave.Files.Nr
            ' Only file numbers 1 to 255 become rows; 0 and anything from 256 up are skipped.
            If GlobalFileSave.Files.FileData(i).FileNr > 0 And GlobalFileSave.Files.FileData(i).FileNr < 256 Then
                hP = Nothing
                hP = New cProgram
                hP.Status = 0
                hP.nr = GlobalFileSave.Files.FileData(i).FileNr
                nodX = Nothing
                ' Key prefix "de" and image "dbsaved" set these rows apart from the "pa" rows of
                ' UpdatePrograms.
                nodX = lv.Items.Add("de" & hP.nr, "Program " & VB6.Format(hP.nr, "000"), "dbsaved")
                nodX.Tag = hP
                If nodX.SubItems.Count > 1 Then
                    nodX.SubItems(1).Text = GetObjectDescription(hP.nr, 0, 0, 0, 0, 0, CurrentUnit)
                Else
                    nodX.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetObjectDescription(hP.nr, 0, 0, 0, 0, 0, CurrentUnit)))
                End If

                Back_size = GetBackupSize(GlobalFileSave.Files.FileData(i).FileNr)
                ' The byte size becomes kilobytes with one decimal, for example 2560 becomes
                ' "2.5Kb"; this text fills the Size column, while LastUpdated fills the fourth
                ' column.
                BackUpDate = VB6.Format(CSng(Back_size) / 1024.0, "0.0") & "Kb"
                If nodX.SubItems.Count > 2 Then
                    nodX.SubItems(2).Text = BackUpDate
                Else
                    nodX.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, BackUpDate))
                End If


                If nodX.SubItems.Count > 3 Then
                    nodX.SubItems(3).Text = GlobalFileSave.Files.FileData(i).LastUpdated
                Else
                    nodX.SubItems.Insert(3, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GlobalFileSave.Files.FileData(i).LastUpdated))
                End If
            End If
        Next
        AdjustColumnsLV(lv, Me)
        Exit Sub
' Any error resumes at the statement after the failing one, so a bad entry loses only that step.
Err_Renamed:
        Resume Next
    End Sub



    ''' <summary>
    ''' strT picks the command code: "ga" 1536, "ha" 1538, "ia" 1621; any other value leaves cmd at
    ''' 0. Because of Option Compare Text, "GA" matches as well.
    ''' </summary>
    Private Sub UpdateSetups(ByVal strT As String, ByRef o As cSetup)
        On Error Resume Next

        Dim cmd As Integer
        Select Case strT
            Case "ga"
                cmd = 1536
            Case "ha"
                cmd = 1538
            Case "ia"
                cmd = 1621
        End Select

        Dim x As Integer
        Dim nodX As System.Windows.Forms.ListViewItem

        lv.View = System.Windows.Forms.View.Details
        lv.Columns.Clear()
        lv.Items.Clear()

        lv.Columns.Add("Description")
        lv.Columns.Add("Value")

        x = ExecuteCommand(24, t, Me, cmd, "", Nothing, Nothing, Nothing, Nothing)

        Dim i As Integer
        Dim txt As String
        ' Rows run from 1 to o.Nr; an Nr of 0 leaves only the two headers.
        For i = 1 To o.Nr
            txt = o.GetText(i)
            nodX = Nothing
            ' This overload takes text and image key, so the description is the row text with no
            ' item key.
            nodX = lv.Items.Add(o.GetText(i), "r5")
            ' Only the first entry of the "ha" setup is rescaled: a value below 1 is negated and
            ' divided by 1000, so "-2500" gives 2500, then 2.5, shown as "2.5". Values of 1 or
            ' more show their raw text, and Val turns non-numeric text into 0.
            If cmd = 1538 And i = 1 Then
                Dim v As Single
                v = Val(o.GetValueText(i))
                If v < 1 Then
                    v = v * -1
                    v = v / 1000
                    If nodX.SubItems.Count > 1 Then
                        nodX.SubItems(1).Text = VB6.Format(v, "0.0")
                    Else
                        nodX.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, VB6.Format(v, "0.0")))
                    End If
                Else
                    If nodX.SubItems.Count > 1 Then
                        nodX.SubItems(1).Text = o.GetValueText(i)
                    Else
                        nodX.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, o.GetValueText(i)))
                    End If
                End If
            Else
                If nodX.SubItems.Count > 1 Then
                    nodX.SubItems(1).Text = o.GetValueText(i)
                Else
                    nodX.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, o.GetValueText(i)))
                End If
            End If
            ' Every row of this list carries the same cSetup object.
            nodX.Tag = o
        Next
        AdjustColumnsLV(lv, Me)
    End Sub

    ''' <summary>
    ''' Shows one row for the card, then, if a tree node is given, rebuilds that node's children as
    ''' one node per cIO that has signals.
    ''' </summary>
    Private Sub UpdateIoCards(ByRef o As cIOCard, ByRef n As System.Windows.Forms.TreeNode)
        On Error Resume Next

        lv.View = System.Windows.Forms.View.Details
        lv.Columns.Clear()
        lv.Items.Clear()

        lv.Columns.Add("Card description")
        lv.Columns.Add("Card type")
        lv.Columns.Add("Card used")

        ' The card's FileNr serves as the command code; a nonzero result returns early, leaving
        ' the list with headers and no rows.
        Dim x As Integer = ExecuteCommand(24, t, Me, o.FileNr, "", Nothing, Nothing, Nothing, Nothing)
        If x <> 0 Then
            Exit Sub
        End If

        Dim txt As String
        txt = o.Text
        Dim nodX As System.Windows.Forms.ListViewItem

        nodX = lv.Items.Add(o.Text, "r5")
        txt = o.GetUnitTypeText()
        If nodX.SubItems.Count > 1 Then
            nodX.SubItems(1).Text = txt
        Else
            nodX.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, txt))
        End If

        If nodX.SubItems.Count > 2 Then
            nodX.SubItems(2).Text = o.GetCardUsed
        Else
            nodX.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, o.GetCardUsed))
        End If

        nodX.Tag = o
        AdjustColumnsLV(lv, Me)

        If Not (n Is Nothing) Then
            ' Old children are removed first so the re-added nodes match the current colIOS
            ' without duplicates.
            RemoveChildren(tv, n)
            Dim ho As cIO
            Dim nx As System.Windows.Forms.TreeNode
            For Each ho In o.colIOS
                ' I/O groups with zero signals get no tree node.
                If ho.NrOfSignals > 0 Then
                    nx = Nothing
                    ' Find searches every level for nodes named n.Name and takes the first; the
                    ' child key joins "ka", the parent's name and IO_TYPE. If nothing is found,
                    ' indexing (0) fails, Resume Next skips the line, and nx stays Nothing.
                    nx = tv.Nodes.Find(n.Name, True)(0).Nodes.Add("ka" & n.Name & ho.IO_TYPE, ho.Text, "io", "io")
                    nx.Tag = ho
                End If
            Next
        End If
        AdjustColumnsLV(lv, Me)
    End Sub

    ''' <summary>
    ''' Sets each column to the widest text among its header and its cells, plus 20 pixels of
    ''' margin.
    ''' </summary>
    Sub AdjustColumnsLV(ByRef lv As Windows.Forms.ListView, ByRef f As Windows.Forms.Form)
        On Error Resume Next

        ' The array has Count+1 slots and is used from index 1, so column k's maximum sits at
        ' maxColT(k) and slot 0 stays 0.
        Dim maxColT(lv.Columns.Count) As Single
        Dim nodX As System.Windows.Forms.ListViewItem
        Dim hCol As System.Windows.Forms.ColumnHeader
        Dim l As Integer = 1
        Dim i, w As Integer
        ' Text is measured with the list view's own Graphics and Font, so widths match what it
        ' draws.
        Dim g As System.Drawing.Graphics = lv.CreateGraphics

        For Each hCol In lv.Columns

            ' MeasureString returns a Single that is rounded when stored in the Integer w, so 57.6
            ' becomes 58.
            w = g.MeasureString(hCol.Text, lv.Font).Width
            If w > maxColT(l) Then maxColT(l) = w
            l += 1

        Next
        For Each nodX In lv.Items
            Dim nrSubs As Integer = nodX.SubItems.Count - 1
            For i = 0 To nrSubs
                w = g.MeasureString(nodX.SubItems(i).Text, lv.Font).Width
                ' Subitem i belongs to column i+1; a row with more subitems than columns indexes
                ' past the array, and Resume Next skips that measurement.
                If w > maxColT(i + 1) Then maxColT(i + 1) = w
            Next
        Next

        l = 1
        For Each hCol In lv.Columns
            ' A column whose widest text measures 80 gets width 100.
            hCol.Width = maxColT(l) + 20
            l = l + 1
        Next
        g.Dispose()

    End Sub

    ''' <summary>
    ''' The cIO object itself sets lv's columns and values; this method only adds column sizing
    ''' afterwards.
    ''' </summary>
    Private Sub UpdateIoSignals(ByRef o As cIO)
        On Error Resume Next

        o.SetColumns(lv)
        o.SetValues(lv)
        AdjustColumnsLV(lv, Me)
    End Sub

    ''' <summary>
    ''' Returns True only when, while connected, this call newly created the unit's Programs node
    ''' and opened it.
    ''' </summary>
    Private Function UpdateTree() As Boolean
        On Error Resume Next
        UpdateTree = False

        ' Without the unit's root node, keyed "ca" plus the unit number, nothing is built and the
        ' result stays False.
        If tv.Nodes.ContainsKey("ca" & CurrentUnit.Nr) = False Then Exit Function
        Dim gPNw As Windows.Forms.TreeNode
        gPNw = tv.Nodes("ca" & CurrentUnit.Nr)
        ' While disconnected, every child of the unit is removed, so only the Backup branch
        ' rebuilt below remains visible.
        If t.Connected = False Then
            gPNw.Nodes.Clear()
        End If
        ' The project's backups are there online and offline.
        If gPNw.Nodes.ContainsKey("a3" & CurrentUnit.Nr) = False Then gPNw.Nodes.Add("a3" & CurrentUnit.Nr, "Backup", "dbsaved", "dbsaved")
        ' Adds the Programs node under Backup, then stops here when offline, before any online
        ' branch is added.
        If gPNw.Nodes("a3" & CurrentUnit.Nr).Nodes.ContainsKey("d1" & CurrentUnit.Nr) = False Then gPNw.Nodes("a3" & CurrentUnit.Nr).Nodes.Add("d1" & CurrentUnit.Nr, "Programs", "aa", "aa")
        If t.Connected = False Then Exit Function

        Dim nodX As System.Windows.Forms.TreeNode
        Dim nNw As System.Windows.Forms.TreeNode
        Dim hSetup As cSetup
        Dim hIoCard As cIOCard

        gPNw = tv.Nodes("ca" & CurrentUnit.Nr)

        ' In this single-line If, the colon makes the assignment to nodX part of the Then as well,
        ' so nodX is set only when the Programs node did not exist before this call.
        If gPNw.Nodes.ContainsKey("aa" & CurrentUnit.Nr) = False Then gPNw.Nodes.Add("aa" & CurrentUnit.Nr, "Programs", "aa", "aa") : nodX = gPNw.Nodes("aa" & CurrentUnit.Nr)
        If gPNw.Nodes.ContainsKey("ea" & CurrentUnit.Nr) = False Then gPNw.Nodes.Add("ea" & CurrentUnit.Nr, "I/O", "ea", "ea")
        If gPNw.Nodes.ContainsKey("la" & CurrentUnit.Nr) = False Then gPNw.Nodes.Add("la" & CurrentUnit.Nr, "Database", "disppacs", "disppacs")
        If gPNw.Nodes.ContainsKey("ra" & CurrentUnit.Nr) = False Then gPNw.Nodes.Add("ra" & CurrentUnit.Nr, "System info", "sysinfo", "sysinfo")
        If gPNw.Nodes.ContainsKey("ba" & CurrentUnit.Nr) = False Then gPNw.Nodes.Add("ba" & CurrentUnit.Nr, "Settings", "ba", "ba")

        Dim UpdateT As Boolean = True
        If gPNw.Nodes.ContainsKey("a8" & CurrentUnit.Nr) = False Then gPNw.Nodes.Add("a8" & CurrentUnit.Nr, "Modelica models", "model", "model")

        Dim UpdateT2 As Boolean = True
        If gPNw.Nodes.ContainsKey("dg" & CurrentUnit.Nr) = False Then gPNw.Nodes.Add("dg" & CurrentUnit.Nr, "Python", "python", "python")
        Dim UpdateT3 As Boolean = True
        If gPNw.Nodes.ContainsKey("dh" & CurrentUnit.Nr) = False Then gPNw.Nodes.Add("dh" & CurrentUnit.Nr, "User files", "userfiles", "userfiles")

        gPNw = Nothing
        ' The Database node is looked up by key across all levels; the child keys "na_L", "na_G"
        ' and "na_B" carry no unit number and are checked only under this parent.
        gPNw = tv.Nodes.Find("la" & CurrentUnit.Nr, True)(0)
        ' Each media node stores its letter, "L", "G" or "B", in Tag.
        If gPNw.Nodes.ContainsKey("na_L") = False Then nNw = Nothing : nNw = gPNw.Nodes.Add("na_L", "Local", "dispmedia", "dispmedia") : nNw.Tag = "L"
        If gPNw.Nodes.ContainsKey("na_G") = False Then nNw = Nothing : nNw = gPNw.Nodes.Add("na_G", "Global", "dispmedia", "dispmedia") : nNw.Tag = "G"
        If gPNw.Nodes.ContainsKey("na_B") = False Then nNw = Nothing : nNw = gPNw.Nodes.Add("na_B", "Battery", "dispmedia", "dispmedia") : nNw.Tag = "B"

        gPNw = Nothing
        gPNw = tv.Nodes.Find("ra" & CurrentUnit.Nr, True)(0)
        If gPNw.Nodes.ContainsKey("sa") = False Then gPNw.Nodes.Add("sa", "Memory usage", "mem", "mem")
        If gPNw.Nodes.ContainsKey("ua") = False Then gPNw.Nodes.Add("ua", "CPU usage", "cpu", "cpu")

        If gPNw.Nodes.ContainsKey("ya") = False Then gPNw.Nodes.Add("ya", "System messages", "mess", "mess")

        gPNw = Nothing
        gPNw = tv.Nodes.Find("ba" & CurrentUnit.Nr, True)(0)
        For Each hSetup In CurrentUnit.colSetups
            ' The key joins SetupType and RefName, so two setups with the same pair share one
            ' node.
            If gPNw.Nodes.ContainsKey(hSetup.SetupType & hSetup.RefName) = False Then nNw = Nothing : nNw = gPNw.Nodes.Add(hSetup.SetupType & hSetup.RefName, hSetup.RefName, hSetup.Icon, hSetup.Icon) : nNw.Tag = hSetup
        Next
        For Each hIoCard In CurrentUnit.colIoCards
            ' Card nodes are keyed "ja" plus the card number, and UpdateIoCards adds its "ka"
            ' children under the node with that name.
            If gPNw.Nodes.ContainsKey("ja" & hIoCard.nr) = False Then
                nNw = Nothing
                nNw = gPNw.Nodes.Add("ja" & hIoCard.nr, hIoCard.Text, "iocard", "iocard")
                nNw.Tag = hIoCard
            End If
        Next

        ' The Find further down for "va" relies on this node being created first; the same holds
        ' for "a4" and "åa".
        If gPNw.Nodes.ContainsKey("va" & CurrentUnit.Nr) = False Then gPNw.Nodes.Add("va" & CurrentUnit.Nr, "Database settings", "dispmedia", "dispmedia")
        If gPNw.Nodes.ContainsKey("za" & CurrentUnit.Nr) = False Then gPNw.Nodes.Add("za" & CurrentUnit.Nr, "Siox settings", "siox", "siox")

        If gPNw.Nodes.ContainsKey("a4" & CurrentUnit.Nr) = False Then gPNw.Nodes.Add("a4" & CurrentUnit.Nr, "Modbus TCP settings", "mtcp", "mtcp")

        If gPNw.Nodes.ContainsKey("a7" & CurrentUnit.Nr) = False Then gPNw.Nodes.Add("a7" & CurrentUnit.Nr, "Unit config", "uconf", "uconf")

        If gPNw.Nodes.ContainsKey("åa" & CurrentUnit.Nr) = False Then gPNw.Nodes.Add("åa" & CurrentUnit.Nr, "System settings", "systemset", "systemset")

        gPNw = Nothing
        gPNw = tv.Nodes.Find("va" & CurrentUnit.Nr, True)(0)
        If gPNw.Nodes.ContainsKey("da" & CurrentUnit.Nr) = False Then gPNw.Nodes.Add("da" & CurrentUnit.Nr, "Pac database", "da", "da")

        If gPNw.Nodes.ContainsKey("xa" & CurrentUnit.Nr) = False Then gPNw.Nodes.Add("xa" & CurrentUnit.Nr, "Memory settings", "mem", "mem")

        gPNw = Nothing
        gPNw = tv.Nodes.Find("a4" & CurrentUnit.Nr, True)(0)
        If gPNw.Nodes.ContainsKey("a5" & CurrentUnit.Nr) = False Then gPNw.Nodes.Add("a5" & CurrentUnit.Nr, "General settings", "mtcpg", "mtcpg")

        If gPNw.Nodes.ContainsKey("a6" & CurrentUnit.Nr) = False Then gPNw.Nodes.Add("a6" & CurrentUnit.Nr, "Querys", "mtcpq", "mtcpq")

        gPNw = Nothing
        gPNw = tv.Nodes.Find("åa" & CurrentUnit.Nr, True)(0)
        If gPNw.Nodes.ContainsKey("a1" & CurrentUnit.Nr) = False Then gPNw.Nodes.Add("a1" & CurrentUnit.Nr, "Passwords", "passwords", "passwords")

        If gPNw.Nodes.ContainsKey("a2" & CurrentUnit.Nr) = False Then gPNw.Nodes.Add("a2" & CurrentUnit.Nr, "System date", "date", "date")

        ' On the first connected build, selects the new Programs node and calls tv_NodeClick with
        ' made-up arguments (no button, zero clicks, position 0,0) so its contents appear as if it
        ' had been clicked.
        If Not (nodX Is Nothing) Then
            UpdateTree = True
            tv.SelectedNode = nodX
            tv_NodeClick(tv, New System.Windows.Forms.TreeNodeMouseClickEventArgs(tv.SelectedNode, Windows.Forms.MouseButtons.None, 0, 0, 0))
        End If
    End Function
End Class
