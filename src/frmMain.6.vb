' Opens project files, sends program commands to the connected unit, and fills the tree view tv
' and list view lv for pacs, signals, Modelica models and variables, Python directories and user
' files. Every routine shares form-level state: CurrentUnit, its connection object t,
' GlobalFileSave, colTexts and LastFileName. Most list fillers follow one order: clear lv, call
' ExecuteCommand and continue only when it returns 0, rebuild the columns and rows from
' CurrentUnit collections, then call AdjustColumnsLV. Each routine uses On Error Resume Next, so a
' failing statement is skipped and the routine carries on with the next one.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads a saved project into a fresh cUnit and then refreshes the title, the recent-project
    ''' record and the tree.
    ''' </summary>
    Private Sub OpenProj(ByVal strFileName As String, ByVal lName As String)

        Dim res As String
        Dim lProgNr As Integer

        On Error Resume Next

        If strFileName <> "" Then

            ' Dir returns an empty string when nothing matches, so this is the existence check;
            ' Dir also accepts wildcards.
            res = Dir(strFileName)

            If res = "" Then
                ' ERROR ??
                MsgBox("File dosen't exist.", MsgBoxStyle.Exclamation)
                Exit Sub
            Else
                ' File does exist.


                ' Destroy current Unit data
                CurrentUnit.t.Disconnect()
                ' The old unit's connection is disconnected before the reference is dropped; if
                ' CurrentUnit is already Nothing, that error is skipped and the reset still runs.
                CurrentUnit = Nothing


                ' Create new Unit data
                CurrentUnit = New cUnit
                ' The new unit reuses the form's existing t object rather than a new connection.
                CurrentUnit.t = t
                colTexts = Nothing
                colTexts = New Collection
                ' The text table is reset to a count of 0 with a one-slot array, so nothing from
                ' the previous project survives.
                GlobalFileSave.Texts.Nr = 0
                ReDim GlobalFileSave.Texts.Text(0)



                ' A plain project starts without an S-record dump; only OpenProjFirstDoc sets one.
                GlobalFileSave.SrecDump.Exists = False

                LastFileName = strFileName

                OpenFile(strFileName)
                ' The tree and list are emptied after loading, so UpdateTree rebuilds them from
                ' the new unit.
                tv.Nodes.Item(0).Nodes.Clear()
                lv.Items.Clear()
                lv.Columns.Clear()


                Me.Text = "MicroController programming tool  -  " & "[" & LastFileName & "]"

                SaveLastProject(strFileName, lName)
                UpdateLastPaths()
                UpdateTree()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Imports an S-record file as a new project saved under a .mcd name. The checksum test runs
    ''' before the current unit is torn down, so a bad file leaves the open project untouched.
    ''' </summary>
    Private Sub OpenProjFirstDoc(ByVal strFileName As String, ByVal lName As String)

        Dim res As String
        Dim lProgNr As Integer
        Dim str1 As String
        Dim strTemp As String
        Dim lRet As Integer
        Dim bytData() As Byte
        Dim strNew As String
        Dim strPath As String

        On Error Resume Next

        If strFileName <> "" Then

            SaveLastInfo()

            strTemp = strFileName


            res = Dir(strFileName)

            If res = "" Then
                ' ERROR ??
                MsgBox("File dosen't exist.", MsgBoxStyle.Exclamation)
                Exit Sub
            Else
                ' File does exist.

                strNew = strFileName

                strPath = lName
                ' The Mid statement overwrites the last four characters, e.g. "unit.s19" (length
                ' 8, start 5) becomes "unit.mcd"; a name shorter than four characters raises an
                ' error that is skipped, leaving it unchanged.
                Mid(strPath, Len(strPath) - 3, 4) = ".mcd"

                Mid(strNew, Len(strNew) - 3, 4) = ".mcd"

                ' A non-zero result is the failing line number reported below; 0 means every
                ' record passed.
                lRet = CheckSrecFileCHS(strTemp)

                If lRet <> 0 Then
                    MsgBox("Checksum error srecords in file. Line: " & lRet & vbNewLine & "Import of Firstdoc file failed.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If


                ' Destroy current Unit data
                CurrentUnit.t.Disconnect()
                CurrentUnit = Nothing


                ' Create new Unit data
                CurrentUnit = New cUnit
                CurrentUnit.t = t
                colTexts = Nothing
                colTexts = New Collection
                GlobalFileSave.Texts.Nr = 0
                ReDim GlobalFileSave.Texts.Text(0)

                GlobalFileSave.SrecDump.Exists = False


                ' The returned string becomes the stored dump, and the dump is marked present with
                ' all three timestamps taken from Now.
                str1 = GetSRecordsFirstDOc(strTemp, bytData)

                GlobalFileSave.SrecDump.Exists = True
                GlobalFileSave.SrecDump.str1 = str1
                GlobalFileSave.SrecDump.FirstBackup = Now
                GlobalFileSave.SrecDump.LastChanged = Now
                GlobalFileSave.SrecDump.LastUpdated = Now


                CreateFiles(True)


                ' First-document data is read from the imported file itself, not from the .mcd
                ' name.
                GetFirstDocData(strFileName, CurrentUnit)

                ' LastFileName switches to the .mcd name before OpenLastInfo and SaveFIle, so the
                ' save, the title and the recent entry all refer to the new project file.
                LastFileName = strNew
                OpenLastInfo()

                SaveFIle(strNew, True)

                tv.Nodes.Item(0).Nodes.Clear()
                lv.Items.Clear()
                lv.Columns.Clear()


                Me.Text = "MicroController programming tool  -  " & "[" & LastFileName & "]"

                SaveLastProject(strNew, strPath)
                UpdateLastPaths()
                UpdateTree()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Acts only when GetObjectName reports "CPROGRAM"; the focused list row's Tag supplies the
    ''' cProgram whose nr goes to each command. With no focused row, lPr stays Nothing and every
    ''' statement reading lPr.nr is skipped.
    ''' </summary>
    Private Sub ProgramControl(ByVal str1 As String, ByVal DoDir As Boolean)

        Dim res As Integer
        Dim strr1 As String

        On Error Resume Next

        strr1 = GetObjectName()


        If strr1 = "CPROGRAM" Then


            Dim lPr As cProgram
            lPr = lv.FocusedItem.Tag

            Select Case str1


                Case "PSTOP"

                    res = ExecuteCommand(33, t, Me, lPr.nr)

                Case "PRUN"

                    res = ExecuteCommand(34, t, Me, lPr.nr)

                Case "PLOAD"
                    ' Three commands run in sequence, and a non-zero result stops at once, which
                    ' also skips the DoDir refresh below.
                    res = ExecuteCommand(3, t, Me, lPr.nr)
                    If res <> 0 Then Exit Sub
                    res = ExecuteCommand(35, t, Me, lPr.nr)
                    If res <> 0 Then Exit Sub
                    res = ExecuteCommand(17, t, Me, lPr.nr)


                Case "PUNLOAD"
                    res = ExecuteCommand(36, t, Me, lPr.nr)

                Case "PDELETE"
                    res = ExecuteCommand(37, t, Me, lPr.nr)

                Case "PDOWN"

                    ' Instead of calling ExecuteCommand, this stores the program number in
                    ' mDownProg and enables tmrLoadProg.
                    mDownProg = lPr.nr
                    tmrLoadProg.Enabled = True

            End Select

            ' The refresh runs for any str1, including unrecognised keys.
            If DoDir = True Then

                res = ExecuteCommand(5, t, Me)

                UpdatePrograms(lPr)

            End If

        End If
    End Sub


    ''' <summary>
    ''' Find searches all levels because of True; only the first match for each key has its children
    ''' cleared.
    ''' </summary>
    Private Sub RemoveDispPacs()

        Dim nArr() As TreeNode

        On Error Resume Next

        nArr = tv.Nodes.Find("na_L", True)
        If nArr.Length > 0 Then nArr(0).Nodes.Clear()


        nArr = tv.Nodes.Find("na_G", True)
        If nArr.Length > 0 Then nArr(0).Nodes.Clear()

        nArr = tv.Nodes.Find("na_B", True)
        If nArr.Length > 0 Then nArr(0).Nodes.Clear()


    End Sub
    ''' <summary>
    ''' Leaves a single untitled column, so the list shows as empty.
    ''' </summary>
    Private Sub UpdateDefault()

        On Error Resume Next


        lv.Columns.Clear()
        lv.Items.Clear()

        lv.Columns.Add("")

    End Sub

    ''' <summary>
    ''' Lists the pacs whose Media equals the node's Tag, adding each as both a child of nd and a
    ''' list row. When the pac file is not yet updated, command 24 runs first, and a failure leaves
    ''' only the "Pac Name" header.
    ''' </summary>
    Private Sub UpdateDispMedia(ByRef nd As TreeNode)

        Dim res As Integer
        Dim lstCount As Integer
        Dim lLI As ListViewItem
        Dim lST As TreeNode
        Dim nPac As cPac
        Dim strName As String

        On Error Resume Next


        lv.View = View.Details
        lv.Columns.Clear()
        lv.Items.Clear()


        lv.Columns.Add("Pac Name")

        If CurrentUnit.PacFileUpdated = False Then
            res = ExecuteCommand(24, t, Me, 1539)
            If res <> 0 Then Exit Sub
        End If

        nd.Nodes.Clear()

        lv.View = View.Details
        lv.Columns.Clear()
        lv.Items.Clear()


        lv.Columns.Add("Pac Name")
        lv.Columns.Add("Tagname")
        lv.Columns.Add("Description")


        For Each nPac In CurrentUnit.colPacs
            ' UCase on both sides plus Option Compare Text makes this match case-insensitive.
            If UCase(nPac.Media) = UCase(nd.Tag) Then

                lST = Nothing
                ' The node's Tag holds the pac's RefName, which UpdateDispList later passes to
                ' colPacs.Item to get the cPac back.
                lST = tv.Nodes.Find(nd.Name, True)(0).Nodes.Add("oa_" & nPac.RefName, nPac.PacName, "disppac", "disppac")
                lST.Tag = nPac.RefName

                lLI = Nothing
                ' The row reuses the tree node's key, text and image, and its Tag points back to
                ' the node.
                lLI = lv.Items.Add(lST.Name, lST.Text, lST.ImageKey)
                lLI.Tag = lST


                ' Tagname
                If lLI.SubItems.Count > 1 Then
                    lLI.SubItems.Item(1).Text = GetPacTagName(nPac.Media, nPac.PacName, -1, -1, -1)
                Else
                    lLI.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, GetPacTagName(nPac.Media, nPac.PacName, -1, -1, -1)))
                End If


                ' Description
                If lLI.SubItems.Count > 2 Then
                    lLI.SubItems.Item(2).Text = GetPacDescription(nPac.Media, nPac.PacName, -1, -1, -1)
                Else
                    lLI.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, GetPacDescription(nPac.Media, nPac.PacName, -1, -1, -1)))
                End If


            End If

        Next

        AdjustColumnsLV(lv, Me)

    End Sub

    ''' <summary>
    ''' Shows the numbered pacs of one cPac. A "Pac 000" row appears only when any of N_I0, N_R0 or
    ''' N_L0 is non-zero, followed by rows 1 to NrOfPacs.
    ''' </summary>
    Private Sub UpdateDispList(ByRef nd As TreeNode)

        Dim res As Integer
        Dim lstCount As Integer
        Dim lLI As ListViewItem
        Dim lST As TreeNode
        Dim nPac As cPac
        Dim strName As String

        Dim i As Integer

        On Error Resume Next

        lv.View = View.Details
        lv.Columns.Clear()
        lv.Items.Clear()


        lv.Columns.Add("Pac Name")


        RemoveChildren(tv, nd)

        lv.View = View.Details
        lv.Columns.Clear()
        lv.Items.Clear()


        lv.Columns.Add("Pac Name")
        lv.Columns.Add("Tagname")
        lv.Columns.Add("Description")


        nPac = CurrentUnit.colPacs.Item(nd.Tag)

        If nPac.N_I0 <> 0 Or nPac.N_R0 <> 0 Or nPac.N_L0 <> 0 Then
            lST = Nothing
            ' Keys carry the pac index, e.g. RefName "P1" with i = 7 gives key "qa_P1_7" and text
            ' "Pac 007"; UpdateDispPac recovers the number by passing this key to GetPacNrFromKey.
            lST = tv.Nodes.Find(nd.Name, True)(0).Nodes.Add("qa_" & nPac.RefName & "_" & 0, "Pac 000", "r5", "r5")
            lST.Tag = nPac


            lLI = Nothing
            lLI = lv.Items.Add(lST.Name, lST.Text, lST.ImageKey)
            lLI.Tag = lST


            ' Tagname
            If lLI.SubItems.Count > 1 Then
                lLI.SubItems.Item(1).Text = GetPacTagName(nPac.Media, nPac.PacName, -1, 0, -1)
            Else
                lLI.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, GetPacTagName(nPac.Media, nPac.PacName, -1, 0, -1)))
            End If


            ' Description
            If lLI.SubItems.Count > 2 Then
                lLI.SubItems.Item(2).Text = GetPacDescription(nPac.Media, nPac.PacName, -1, 0, -1)
            Else
                lLI.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, GetPacDescription(nPac.Media, nPac.PacName, -1, 0, -1)))
            End If

        End If

        ' When NrOfPacs is 0 or less, only the optional Pac 000 row is listed.
        For i = 1 To nPac.NrOfPacs

            lST = Nothing
            lST = tv.Nodes.Find(nd.Name, True)(0).Nodes.Add("qa_" & nPac.RefName & "_" & i, "Pac " & Format(i, "000"), "r5", "r5")
            lST.Tag = nPac


            lLI = Nothing
            lLI = lv.Items.Add(lST.Name, lST.Text, lST.ImageKey)
            lLI.Tag = lST


            ' Tagname
            If lLI.SubItems.Count > 1 Then
                lLI.SubItems.Item(1).Text = GetPacTagName(nPac.Media, nPac.PacName, -1, i, -1)
            Else
                lLI.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, GetPacTagName(nPac.Media, nPac.PacName, -1, i, -1)))
            End If


            ' Description
            If lLI.SubItems.Count > 2 Then
                lLI.SubItems.Item(2).Text = GetPacDescription(nPac.Media, nPac.PacName, -1, i, -1)
            Else
                lLI.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, GetPacDescription(nPac.Media, nPac.PacName, -1, i, -1)))
            End If


        Next


        AdjustColumnsLV(lv, Me)

    End Sub

    Private Sub UpdateDispPac(ByRef nd As TreeNode)

        Dim res As Integer
        Dim lstCount As Integer
        Dim lLI As ListViewItem
        Dim lST As TreeNode
        Dim nPac As cPac

        Dim strName As String
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        Dim str1 As String

        Dim PacNr As Integer

        Dim rVect() As Single
        Dim iVect() As Short
        Dim lVect() As Boolean

        Dim strTagname As String

        Dim nSig As cSignal

        On Error Resume Next

        lv.View = View.Details
        lv.Columns.Clear()
        lv.Items.Clear()

        nPac = nd.Tag


        PacNr = GetPacNrFromKey(nd.Name)
        res = ExecuteCommand(32, t, Me, PacNr, "", nPac)
        If res <> 0 Then Exit Sub

        lv.View = View.Details
        lv.Columns.Clear()
        lv.Items.Clear()


        lv.Columns.Add("Signal")
        lv.Columns.Add("Value")
        lv.Columns.Add("Tagname")
        lv.Columns.Add("Description")

        ' Right-aligns the Value column.
        lv.Columns.Item(1).TextAlign = HorizontalAlignment.Right

        ' Pac 0 uses the separate *0 counts, matching how UpdateDispList decides whether to show
        ' "Pac 000".
        If PacNr = 0 Then

            j = nPac.N_R0
            k = nPac.N_I0
            i = nPac.N_L0

        Else

            j = nPac.N_R
            k = nPac.N_I
            i = nPac.N_L

        End If


        If j > 0 Then
            ' ReDim gives indices 0 to j while the loop reads 1 to j, e.g. j = 3 yields rows R001
            ' to R003 and slot 0 is not read.
            ReDim rVect(j)

            nPac.GetDataVectR(rVect)
            For res = 1 To j
                lLI = Nothing
                ' The key is unpadded and the text padded, e.g. res = 12 gives key "R12" and text
                ' "R012".
                lLI = lv.Items.Add("R" & res, "R" & Format(res, "000"), "r5")
                lLI.SubItems.Add(rVect(res))

                strTagname = ""

                strTagname = GetPacTagName(nPac.Media, nPac.PacName, 1, PacNr, res)

                lLI.SubItems.Add(strTagname)

                strTagname = ""

                strTagname = GetPacDescription(nPac.Media, nPac.PacName, 1, PacNr, res)

                lLI.SubItems.Add(strTagname)

                ' Each row's Tag is a new cSignal whose DataType (1, 2 or 3 for R, I, L) is the
                ' same code passed to GetPacTagName and GetPacDescription.
                nSig = Nothing
                nSig = New cSignal

                nSig.DataType = 1
                nSig.PacName = nPac.PacName
                nSig.Media = nPac.Media
                nSig.PacNr = PacNr
                nSig.NR = res

                lLI.Tag = nSig
            Next

        End If

        If k > 0 Then
            ReDim iVect(k)

            nPac.GetDataVectI(iVect)

            ' res, already checked as the command result, is reused here as the loop counter.
            For res = 1 To k
                lLI = Nothing
                lLI = lv.Items.Add("I" & res, "I" & Format(res, "000"), "r5")
                lLI.SubItems.Add(iVect(res))


                strTagname = ""

                strTagname = GetPacTagName(nPac.Media, nPac.PacName, 2, PacNr, res)

                lLI.SubItems.Add(strTagname)

                strTagname = ""

                strTagname = GetPacDescription(nPac.Media, nPac.PacName, 2, PacNr, res)

                lLI.SubItems.Add(strTagname)

                nSig = Nothing
                nSig = New cSignal

                nSig.DataType = 2
                nSig.PacName = nPac.PacName
                nSig.Media = nPac.Media
                nSig.PacNr = PacNr
                nSig.NR = res

                lLI.Tag = nSig

            Next

        End If

        If i > 0 Then
            ReDim lVect(i)


            nPac.GetDataVectL(lVect)
            For res = 1 To i
                lLI = Nothing
                lLI = lv.Items.Add("L" & res, "L" & Format(res, "000"), "r5")
                ' With Option Strict Off, the Boolean is converted to "True" or "False" text.
                lLI.SubItems.Add(lVect(res))


                strTagname = ""
                strTagname = GetPacTagName(nPac.Media, nPac.PacName, 3, PacNr, res)

                lLI.SubItems.Add(strTagname)
                strTagname = ""
                strTagname = GetPacDescription(nPac.Media, nPac.PacName, 3, PacNr, res)

                lLI.SubItems.Add(strTagname)


                nSig = Nothing
                nSig = New cSignal

                nSig.DataType = 3
                nSig.PacName = nPac.PacName
                nSig.Media = nPac.Media
                nSig.PacNr = PacNr
                nSig.NR = res

                lLI.Tag = nSig


            Next

        End If

        AdjustColumnsLV(lv, Me)
    End Sub


    ''' <summary>
    ''' Lists Modelica models and syncs nd's children by mark and sweep: all child Tags are cleared,
    ''' each model re-tags its existing "a9" node or adds one, and nodes left untagged are removed.
    ''' The menu enables model add, delete and edit but not variables, the reverse of
    ''' UpdateModelicaVars.
    ''' </summary>
    Private Sub UpdateModelicaModels(ByRef nd As TreeNode)
        Dim res As Integer
        Dim lLI As ListViewItem
        Dim lTN As TreeNode
        Dim i As Integer
        Dim nModel As cModel

        On Error Resume Next
        lv.View = View.Details
        lv.Columns.Clear()
        lv.Items.Clear()

        If nd Is Nothing Then
            ' Nothing selected
            Exit Sub
        End If

        ' Remove signale under Nodes
        For Each lTN In nd.Nodes
            lTN.Tag = Nothing
        Next


        cMenuModelicaAddModel.Enabled = True
        cMenuModelicaDeleteModel.Enabled = True
        cMenuModelicaEditModel.Enabled = True
        cMenuModelicaVars.Enabled = False
        lv.ContextMenuStrip = cMenuModelica

        lv.Columns.Clear()
        lv.Items.Clear()

        lv.Columns.Add("Internal name")
        lv.Columns.Add("Original name")
        lv.Columns.Add("GUID")
        lv.Columns.Add("Description")


        ' On failure the child nodes are cleared and the list keeps only its headers.
        res = ExecuteCommand(62, t, Me, 1792, "/home/pi/projects/modelica/modellist")
        If res <> 0 Then
            nd.Nodes.Clear()
            Exit Sub

        End If


        lv.View = View.Details


        For Each nModel In CurrentUnit.Modelica.colModels
            lLI = Nothing
            lLI = lv.Items.Add(nModel.TagName, "model2")
            lLI.Tag = nModel
            lLI.SubItems.Add(nModel.ModelName)
            lLI.SubItems.Add(nModel.GUID)
            lLI.SubItems.Add(nModel.Description)

            lTN = Nothing
            If nd.Nodes.ContainsKey("a9" & nModel.TagName) Then
                lTN = nd.Nodes.Item("a9" & nModel.TagName)
            Else
                lTN = nd.Nodes.Add("a9" & nModel.TagName, nModel.TagName, "model2", "model2")
            End If
            lTN.Tag = nModel

        Next


        ' Iterating backwards keeps RemoveAt from shifting unvisited nodes, e.g. with A, B, C
        ' where B is untagged: C is kept, B is removed, then A is checked.
        For i = nd.Nodes.Count - 1 To 0 Step -1
            If nd.Nodes.Item(i).Tag Is Nothing Then nd.Nodes.RemoveAt(i)
        Next


        AdjustColumnsLV(lv, Me)
    End Sub

    Private Sub UpdatePython(ByRef nd As TreeNode, ByVal NewPath As String)
        Dim lLI As ListViewItem


        Dim res As Integer
        Dim lstCount As Integer
        Dim i As Integer
        Dim nST As TreeNode
        Dim nFD As cFileDir

        Dim strFileName As String
        Dim strPath As String

        strPath = ""


        On Error Resume Next

        ' LastPPATH is updated before the listing command, so it holds NewPath even when the
        ' command fails.
        LastPPATH = NewPath
        lv.View = View.Details
        lv.Columns.Clear()
        lv.Items.Clear()


        lv.ContextMenuStrip = cMenuPython
        lv.Columns.Clear()
        lv.Items.Clear()


        lv.Columns.Add("Name")


        res = ExecuteCommand(64, t, Me, 0, NewPath)
        If res <> 0 Then
            Exit Sub

        End If

        lv.View = View.Details


        ' Directories are tested first, then IsPythonFile, so a Python-flagged entry is listed
        ' whatever its extension.
        For Each nFD In CurrentUnit.FileDir
            If nFD.FileType = 1 Then
                ' Directory
                lLI = Nothing
                lLI = lv.Items.Add(" " & nFD.FileName, "dir")
                lLI.Tag = nFD


            ElseIf nFD.IsPythonFile = True Then
                ' Python file OK
                lLI = Nothing
                lLI = lv.Items.Add(nFD.FileName, "python")
                lLI.Tag = nFD

            ElseIf Len(nFD.FileName) > 4 Then
                If nFD.FileName.Substring(nFD.FileName.Length - 4, 4).ToUpper = ".PYC" Then
                    ' Don´t want to list pyc files
                Else
                    lLI = Nothing
                    lLI = lv.Items.Add(nFD.FileName, "r5")
                    lLI.Tag = nFD
                End If

            Else
                lLI = Nothing
                lLI = lv.Items.Add(nFD.FileName, "r5")
                lLI.Tag = nFD
            End If

        Next


        AdjustColumnsLV(lv, Me)

        lv.Sort()

    End Sub

    ''' <summary>
    ''' Lists the files returned by an FTP listing of the unit's host, each wrapped in a cUserFile
    ''' with a fixed remote directory. A listing that is Nothing or empty leaves only the Name
    ''' header.
    ''' </summary>
    Private Sub UpdateUserFiles(ByRef nd As TreeNode)
        Dim lLI As ListViewItem

        Dim res As Integer
        Dim lstCount As Integer
        Dim i As Integer
        Dim nST As TreeNode
        Dim nUFile As cUserFile


        Dim f As FTPComm

        f = New FTPComm


        On Error Resume Next

        lv.View = View.Details
        lv.Columns.Clear()
        lv.Items.Clear()

        If nd Is Nothing Then
            ' Nothing selected
            Exit Sub
        End If

        ' Remove signale under Nodes
        For Each nST In nd.Nodes
            nST.Tag = Nothing
        Next

        Dim mFiles() As String
        f.DirSimple("ftp://" & CurrentUnit.Host & "/files", mFiles, True, Me)


        cMenuModelicaAddModel.Enabled = True
        lv.ContextMenuStrip = cmsUserFiles
        lv.Columns.Clear()
        lv.Items.Clear()


        lv.Columns.Add("Name")

        If mFiles Is Nothing Then
            Exit Sub
        End If

        If mFiles.Length < 1 Then
            ' no files
            Exit Sub
        End If

        res = 0

        If res <> 0 Then
            nd.Nodes.Clear()
            Exit Sub

        End If


        lv.View = View.Details


        For i = 0 To mFiles.Length - 1
            nUFile = New cUserFile(mFiles(i), "/home/projects/pi/ftp/files")

            lLI = Nothing
            lLI = lv.Items.Add(nUFile.FileName, "userfiles")
            lLI.Tag = nUFile

            nUFile = Nothing
        Next


        AdjustColumnsLV(lv, Me)

    End Sub

    ''' <summary>
    ''' Shows the variables of model o, with name, direction and datatype. The menu is set to the
    ''' reverse of UpdateModelicaModels.
    ''' </summary>
    Private Sub UpdateModelicaVars(ByVal o As cModel)

        Dim res As Integer
        Dim lLI As ListViewItem



        Dim strFileName As String

        On Error Resume Next

        cMenuModelicaAddModel.Enabled = False
        cMenuModelicaDeleteModel.Enabled = False
        cMenuModelicaEditModel.Enabled = False
        cMenuModelicaVars.Enabled = True
        lv.ContextMenuStrip = cMenuModelica
        ' LastModel is set before the command, so it names the selected model even when the
        ' command fails.
        CurrentUnit.Modelica.LastModel = Nothing
        CurrentUnit.Modelica.LastModel = o


        lv.View = View.Details
        lv.Columns.Clear()
        lv.Items.Clear()


        ' Only a 0 result leads to the listing of o.colrefs below.
        res = ExecuteCommand(62, t, Me, 1794, o.RefPath)
        If res <> 0 Then
            Exit Sub
        End If

        lv.View = View.Details
        lv.Columns.Clear()
        lv.Items.Clear()


        lv.Columns.Add("Name")
        lv.Columns.Add("Direction")
        lv.Columns.Add("Datatype")


        Dim o2 As cModelVar
        For Each o2 In o.colrefs
            lLI = Nothing
            lLI = lv.Items.Add(o2.TagName, "modelvar")
            lLI.Tag = o2
            lLI.SubItems.Add(o2.DirectionStringRef)
            lLI.SubItems.Add(o2.DatatypeString)
        Next

        AdjustColumnsLV(lv, Me)
    End Sub
End Class
