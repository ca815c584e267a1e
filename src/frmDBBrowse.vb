Option Compare Text
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class frmDBBrowse
    Inherits System.Windows.Forms.Form

    'output variables
    Dim mblnSaved As Boolean
    Dim mCol As Collection
    ''' <summary>
    ''' Pac taken from the selected tree node when OK succeeds, and handed back through ShowWindow's
    ''' p argument.
    ''' </summary>
    Dim mPac As cPac
    ''' <summary>
    ''' Lowest and highest selected signal index per type (L, R, I), filled by cmdOK; 0 means no
    ''' signal of that type was selected.
    ''' </summary>
    Dim MinL, MaxL, MinR, MaxR, MinI, MaxI As Integer
    ''' <summary>
    ''' Slot number parsed from the selected tree node's key when OK is pressed.
    ''' </summary>
    Dim PacNr As Integer


    ''' <summary>
    ''' Handles clicks on "oa" nodes (one pac). It rebuilds that node's children as slot nodes,
    ''' adding slot 0 only when the pac has extra signals and then slots 1 to NrOfPacs, and mirrors
    ''' each slot as a list row with its tag name and description. The slot number is the fourth
    ''' argument to GetPacTagName and GetPacDescription.
    ''' </summary>
    Private Sub UpdateDispList(ByRef nd As System.Windows.Forms.TreeNode)
        On Error Resume Next
        lv.View = System.Windows.Forms.View.Details
        lv.Columns.Clear()
        lv.Items.Clear()
        lv.Columns.Add("Pac Name")

        ' Children are cleared first so that repeated clicks do not stack duplicate slot nodes.
        nd.Nodes.Clear()
        lv.View = System.Windows.Forms.View.Details
        lv.Columns.Clear()
        lv.Items.Clear()
        lv.Columns.Add("Pac Name")
        lv.Columns.Add("Tagname")
        lv.Columns.Add("Description")

        Dim p As cPac
        p = nd.Tag
        Dim quickitem As System.Windows.Forms.ListViewItem
        Dim nn As System.Windows.Forms.TreeNode
        Dim n As Integer
        ' Slot 0 has its own signal counts (N_R0, N_I0, N_L0) and is offered only if at least one
        ' of them is nonzero.
        If p.N_I0 <> 0 Or p.N_R0 <> 0 Or p.N_L0 <> 0 Then
            nn = Nothing
            ' The "qa_" prefix routes later clicks to UpdateDispPac, and the trailing "_0" is what
            ' GetPacNrFromKey reads back as the slot number.
            nn = tv.Nodes.Find(nd.Name, True)(0).Nodes.Add("qa_" & p.RefName & "_" & "0", "Pac " & "000", "dispfolder", "dispfolder")
            nn.Tag = p

            quickitem = Nothing
            quickitem = lv.Items.Add(nn.Name, nn.Text, nn.ImageKey)
            ' The row's Tag holds the tree node, so lv_DoubleClick can recognise the row and jump
            ' into that slot.
            quickitem.Tag = nn

            ' A row created from text alone has one subitem, so the Insert branch normally runs;
            ' the branch keeps either case correct.
            If quickitem.SubItems.Count > 1 Then
                quickitem.SubItems(1).Text = GetPacTagName(p.Media, p.PacName, -1, 0, -1)
            Else
                quickitem.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetPacTagName(p.Media, p.PacName, -1, 0, -1)))
            End If

            If quickitem.SubItems.Count > 2 Then
                quickitem.SubItems(2).Text = GetPacDescription(p.Media, p.PacName, -1, 0, -1)
            Else
                quickitem.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetPacDescription(p.Media, p.PacName, -1, 0, -1)))
            End If
        End If
        ' When NrOfPacs is 0 or less, no numbered slots are added. For n = 7 the key is
        ' "qa_<RefName>_7" and the text is "Pac 007".
        For n = 1 To p.NrOfPacs
            nn = Nothing
            nn = tv.Nodes.Find(nd.Name, True)(0).Nodes.Add("qa_" & p.RefName & "_" & n, "Pac " & VB6.Format(n, "000"), "dispfolder", "dispfolder")
            nn.Tag = p

            quickitem = Nothing
            quickitem = lv.Items.Add(nn.Name, nn.Text, nn.ImageKey)
            quickitem.Tag = nn

            If quickitem.SubItems.Count > 1 Then
                quickitem.SubItems(1).Text = GetPacTagName(p.Media, p.PacName, -1, n, -1)
            Else
                quickitem.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetPacTagName(p.Media, p.PacName, -1, n, -1)))
            End If
            If quickitem.SubItems.Count > 2 Then
                quickitem.SubItems(2).Text = GetPacDescription(p.Media, p.PacName, -1, n, -1)
            Else
                quickitem.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetPacDescription(p.Media, p.PacName, -1, n, -1)))
            End If
        Next n
    End Sub

    ''' <summary>
    ''' Handles clicks on "qa" nodes: lists every signal of one slot of the pac held in the node's
    ''' Tag. Reals come first, then integers, then logicals. The type code 1, 2 or 3 and the slot
    ''' number are passed to GetPacTagName and GetPacDescription to fill the Tagname and Description
    ''' columns.
    ''' </summary>
    Private Sub UpdateDispPac(ByRef nd As System.Windows.Forms.TreeNode)
        On Error Resume Next
        lv.View = System.Windows.Forms.View.Details
        lv.Columns.Clear()
        lv.Items.Clear()
        Dim p As cPac
        p = nd.Tag
        Dim quickitem As System.Windows.Forms.ListViewItem
        Dim n As Integer
        Dim curPacNr As Integer
        ' The slot number comes from the node key's last "_" segment, for example "qa_X_12" gives
        ' 12.
        curPacNr = GetPacNrFromKey(nd.Name)

        lv.View = System.Windows.Forms.View.Details
        lv.Columns.Clear()
        lv.Items.Clear()

        lv.Columns.Add("Signal")
        lv.Columns.Add("Tagname")
        lv.Columns.Add("Description")
        lv.Columns(2).TextAlign = System.Windows.Forms.HorizontalAlignment.Right

        Dim nrR, nrI, nrL As Integer
        ' Slot 0 uses the separate N_*0 counts; every other slot uses the regular per-slot counts.
        If curPacNr = 0 Then
            nrR = p.N_R0
            nrI = p.N_I0
            nrL = p.N_L0
        Else
            nrR = p.N_R
            nrI = p.N_I
            nrL = p.N_L
        End If
        Dim vectR() As Single
        Dim vectI() As Short
        Dim vectL() As Boolean
        Dim newtext As String
        If nrR > 0 Then
            p.GetDataVectR(vectR)
            For n = 1 To nrR
                quickitem = Nothing
                ' The key is unpadded ("R12") while the text is padded ("R012"). cmdOK parses the
                ' key, so the key format must stay a type letter followed by a plain number.
                quickitem = lv.Items.Add("R" & n, "R" & VB6.Format(n, "000"), "r5")
                newtext = ""
                newtext = GetPacTagName(p.Media, p.PacName, 1, curPacNr, n)
                If quickitem.SubItems.Count > 1 Then
                    quickitem.SubItems(1).Text = newtext
                Else
                    quickitem.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, newtext))
                End If
                newtext = ""
                newtext = GetPacDescription(p.Media, p.PacName, 1, curPacNr, n)
                If quickitem.SubItems.Count > 2 Then
                    quickitem.SubItems(2).Text = newtext
                Else
                    quickitem.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, newtext))
                End If
            Next n
        End If

        If nrI > 0 Then
            p.GetDataVectI(vectI)
            For n = 1 To nrI
                quickitem = Nothing
                quickitem = lv.Items.Add("I" & n, "I" & VB6.Format(n, "000"), "r5")
                newtext = ""
                newtext = GetPacTagName(p.Media, p.PacName, 2, curPacNr, n)
                If quickitem.SubItems.Count > 1 Then
                    quickitem.SubItems(1).Text = newtext
                Else
                    quickitem.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, newtext))
                End If
                newtext = ""
                newtext = GetPacDescription(p.Media, p.PacName, 2, curPacNr, n)
                If quickitem.SubItems.Count > 2 Then
                    quickitem.SubItems(2).Text = newtext
                Else
                    quickitem.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, newtext))
                End If
            Next n
        End If
        If nrL > 0 Then
            p.GetDataVectL(vectL)
            For n = 1 To nrL
                quickitem = Nothing
                quickitem = lv.Items.Add("L" & n, "L" & VB6.Format(n, "000"), "r5")
                newtext = ""
                newtext = GetPacTagName(p.Media, p.PacName, 3, curPacNr, n)
                If quickitem.SubItems.Count > 1 Then
                    quickitem.SubItems(1).Text = newtext
                Else
                    quickitem.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, newtext))
                End If
                newtext = ""
                newtext = GetPacDescription(p.Media, p.PacName, 3, curPacNr, n)
                If quickitem.SubItems.Count > 2 Then
                    quickitem.SubItems(2).Text = newtext
                Else
                    quickitem.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, newtext))
                End If
            Next n
        End If

    End Sub

    ''' <summary>
    ''' Returns the text after the last underscore, converted to Integer, for example "qa_A_B_5"
    ''' gives 5, so underscores inside RefName do no harm. If the conversion fails, the error is
    ''' skipped, the assignment never happens and the function returns 0.
    ''' </summary>
    Private Function GetPacNrFromKey(ByVal sKey As String) As Integer
        On Error Resume Next
        Dim arr, result As Object
        arr = Split(sKey, "_")
        result = arr(UBound(arr))
        GetPacNrFromKey = result
    End Function

    ''' <summary>
    ''' Handles clicks on "na" nodes, whose Tag is a media letter. It adds an "oa_&lt;RefName&gt;"
    ''' child and a matching list row for every pac in CurrentUnit.colPacs with that Media. Each pac
    ''' is stored as the node's Tag, and -1 is passed as the slot so the lookups describe the pac as
    ''' a whole.
    ''' </summary>
    Private Sub UpdateDispMedia(ByRef nd As System.Windows.Forms.TreeNode)
        On Error Resume Next
        lv.View = System.Windows.Forms.View.Details
        lv.Columns.Clear()
        lv.Items.Clear()
        lv.Columns.Add("Pac Name")

        ' Old pac nodes are removed before the unit's pac collection is scanned again, so the list
        ' always matches it.
        nd.Nodes.Clear()
        lv.View = System.Windows.Forms.View.Details
        lv.Columns.Clear()
        lv.Items.Clear()
        lv.Columns.Add("Pac Name")
        lv.Columns.Add("Tagname")
        lv.Columns.Add("Description")

        Dim p As cPac
        Dim quickitem As System.Windows.Forms.ListViewItem
        Dim nn As System.Windows.Forms.TreeNode

        For Each p In CurrentUnit.colPacs
            If UCase(p.Media) = UCase(nd.Tag) Then
                nn = Nothing
                nn = tv.Nodes.Find(nd.Name, True)(0).Nodes.Add("oa_" & p.RefName, p.PacName, "dispfolder", "dispfolder")
                nn.Tag = p

                quickitem = Nothing
                quickitem = lv.Items.Add(nn.Name, nn.Text, nn.ImageKey)
                quickitem.Tag = nn

                If quickitem.SubItems.Count > 1 Then
                    quickitem.SubItems(1).Text = GetPacTagName(p.Media, p.PacName, -1, -1, -1)
                Else
                    quickitem.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetPacTagName(p.Media, p.PacName, -1, -1, -1)))
                End If

                If quickitem.SubItems.Count > 2 Then
                    quickitem.SubItems(2).Text = GetPacDescription(p.Media, p.PacName, -1, -1, -1)
                Else
                    quickitem.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetPacDescription(p.Media, p.PacName, -1, -1, -1)))
                End If
            End If
        Next p
    End Sub


    ''' <summary>
    ''' Resets the result fields, builds the tree only when it has no nodes, and shows the form
    ''' modally. The call returns when cmdOK or cmdCancel hides the form. The ByRef outputs are
    ''' written only when OK succeeded; after a cancel they keep the caller's values, and the return
    ''' value tells the two cases apart.
    ''' </summary>
    Public Function ShowWindow(ByRef t As TelnetConnection, ByRef owner_Renamed As System.Windows.Forms.Form, ByRef p As cPac, ByRef lMinL As Integer, ByRef lMaxL As Integer, ByRef lMinR As Integer, ByRef lMaxR As Integer, ByRef lMinI As Integer, ByRef lMaxI As Integer, ByRef lpacnr As Integer, ByRef lReadData As Boolean) As Boolean
        On Error Resume Next
        MinL = 0
        MaxL = 0
        MinR = 0
        MaxR = 0
        MinI = 0
        MaxI = 0
        mblnSaved = False
        mPac = Nothing
        ' Because the tree is only built when empty, later calls on the same form instance reuse
        ' the existing root and media nodes.
        If tv.Nodes.Count = 0 Then
            UpdateTree()
        End If
        VB6.ShowForm(Me, VB6.FormShowConstants.Modal, owner_Renamed)
        If mblnSaved Then
            p = Nothing
            p = mPac
            lMinL = MinL
            lMaxL = MaxL
            lMinR = MinR
            lMaxR = MaxR
            lMinI = MinI
            lMaxI = MaxI
            lpacnr = PacNr
        End If
        ShowWindow = mblnSaved
    End Function


    ''' <summary>
    ''' Creates the root node "la" and three media nodes keyed "na_L", "na_G" and "na_B". Their
    ''' Tags, "L", "G" and "B", are compared with cPac.Media in UpdateDispMedia.
    ''' </summary>
    Private Sub UpdateTree()
        On Error Resume Next
        Dim na As System.Windows.Forms.TreeNode
        na = Nothing
        na = tv.Nodes.Add("la", "Database", "disppacs", "disppacs")

        Dim nb As System.Windows.Forms.TreeNode
        nb = Nothing
        nb = tv.Nodes.Find(na.Name, True)(0).Nodes.Add("na_L", "Local", "dispmedia", "dispmedia")
        nb.Tag = "L"

        nb = Nothing
        nb = tv.Nodes.Find(na.Name, True)(0).Nodes.Add("na_G", "Global", "dispmedia", "dispmedia")
        nb.Tag = "G"

        nb = Nothing
        nb = tv.Nodes.Find(na.Name, True)(0).Nodes.Add("na_B", "Battery", "dispmedia", "dispmedia")
        nb.Tag = "B"

        If Not na Is Nothing Then
            na.EnsureVisible()
        End If
    End Sub

    ''' <summary>
    ''' Hiding without setting mblnSaved ends the modal show, and ShowWindow then returns False.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        On Error Resume Next
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Accepts only when the selected tree node carries a cPac. If a media node's String Tag is
    ''' selected, the conversion error is skipped, p stays Nothing and the click does nothing.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        On Error Resume Next
        Dim p As cPac
        p = tv.SelectedNode.Tag
        If p Is Nothing Then
            Exit Sub
        End If

        Dim quickitem As System.Windows.Forms.ListViewItem
        Dim tmp As String
        Dim i As Integer
        Dim nrsig As Integer
        Dim curPacNr As Integer
        curPacNr = GetPacNrFromKey(tv.SelectedNode.Name)
        mPac = Nothing
        mPac = p
        MinL = 0
        MaxL = 0
        MinR = 0
        MaxR = 0
        MinI = 0
        MaxI = 0
        ' Each selected row's key gives a type letter and an index. Because 0 means unset, the
        ' first index of a type sets both its Min and its Max. For example, selecting R003, R007
        ' and I002 gives MinR=3, MaxR=7 and MinI=MaxI=2.
        For Each quickitem In lv.Items
            If quickitem.Selected Then
                tmp = quickitem.Name
                i = 0
                ' Keys of pac and slot rows start with "o" or "q", so they match no case and are
                ' ignored here.
                If Len(tmp) > 1 Then
                    Select Case Mid(tmp, 1, 1)
                        Case "R"
                            i = Mid(tmp, 2)
                            If i > 0 Then
                                If MinR = 0 Then
                                    MinR = i
                                End If
                                If MaxR = 0 Then
                                    MaxR = i
                                End If
                                If MinR > i Then
                                    MinR = i
                                End If
                                If MaxR < i Then
                                    MaxR = i
                                End If
                            End If
                        Case "L"
                            i = Mid(tmp, 2)
                            If i > 0 Then
                                If MinL = 0 Then
                                    MinL = i
                                End If
                                If MaxL = 0 Then
                                    MaxL = i
                                End If
                                If MinL > i Then
                                    MinL = i
                                End If
                                If MaxL < i Then
                                    MaxL = i
                                End If
                            End If
                        Case "I"
                            i = Mid(tmp, 2)
                            If i > 0 Then
                                If MinI = 0 Then
                                    MinI = i
                                End If
                                If MaxI = 0 Then
                                    MaxI = i
                                End If
                                If MinI > i Then
                                    MinI = i
                                End If
                                If MaxI < i Then
                                    MaxI = i
                                End If
                            End If
                    End Select
                End If
            End If
        Next quickitem

        ' The count is the width of each range, not the number of rows selected. In the example
        ' above, R3 to R7 counts 5 and I2 counts 1, for a total of 6.
        If MaxL > 0 Then
            nrsig = nrsig + (MaxL - MinL + 1)
        End If
        If MaxR > 0 Then
            nrsig = nrsig + (MaxR - MinR + 1)
        End If
        If MaxI > 0 Then
            nrsig = nrsig + (MaxI - MinI + 1)
        End If
        ' More than 30 signals keeps the dialog open after the message, so the user can change the
        ' selection.
        If nrsig > 30 Then
            MsgBox("To many signals selected.", MsgBoxStyle.Exclamation)
            Exit Sub
        Else
            PacNr = curPacNr
            ' With no signals selected, PacNr is still updated, but nothing is saved and the
            ' dialog stays open.
            If nrsig = 0 Then
                Exit Sub
            Else
                mblnSaved = True
                Me.Hide()
            End If
        End If

    End Sub

    ''' <summary>
    ''' When the focused row's Tag is a TreeNode, the double-click selects that node and replays
    ''' tv_NodeClick for it. This lets the user drill down from the list exactly as from the tree.
    ''' </summary>
    Private Sub lv_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lv.DoubleClick
        On Error Resume Next
        Dim item As System.Windows.Forms.ListViewItem
        Dim keys(0) As String
        Dim ot As String
        ot = GetObjectName()
        If ot = "TREENODE" Then
            Dim nd As System.Windows.Forms.TreeNode
            nd = CType(lv.FocusedItem.Tag, System.Windows.Forms.TreeNode)
            nd.EnsureVisible()
            tv.SelectedNode = nd
            tv_NodeClick(tv, New System.Windows.Forms.TreeNodeMouseClickEventArgs(nd, System.Windows.Forms.MouseButtons.None, 0, 0, 0))
        Else
            For Each item In lv.Items
                If item.Selected Then
                    ReDim Preserve keys(UBound(keys) + 1)
                    keys(UBound(keys)) = item.Name
                End If
            Next item
            item = lv.FocusedItem
            If item Is Nothing Then Exit Sub
            Exit Sub
        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Returns the upper-case type name of the focused row's Tag, for example "TREENODE". It
    ''' returns "" when no row has focus or the Tag is not a reference.
    ''' </summary>
    Private Function GetObjectName() As String
        On Error Resume Next
        GetObjectName = ""
        Dim item As System.Windows.Forms.ListViewItem
        item = lv.FocusedItem

        If item Is Nothing Then
            Exit Function
        End If
        If Not IsReference(item.Tag) Then
            Exit Function
        End If

        Dim o As Object
        Dim tmp As String
        o = item.Tag
        tmp = UCase(TypeName(o))
        GetObjectName = tmp

    End Function

    ''' <summary>
    ''' Dispatches on the first two characters of the clicked node's key: "na" lists a medium's
    ''' pacs, "oa" a pac's slots and "qa" a slot's signals. "sa" does nothing, and any other key,
    ''' such as the root's "la", lists the node's children. Afterwards sibling nodes are collapsed
    ''' and the clicked node is expanded.
    ''' </summary>
    Private Sub tv_NodeClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tv.NodeMouseClick
        Dim Node As System.Windows.Forms.TreeNode = eventArgs.Node
        On Error Resume Next

        Dim trimmedKey As String
        Dim UpdCollapse As Boolean
        UpdCollapse = True
        trimmedKey = Mid(Node.Name, 1, 2)
        Select Case trimmedKey
            Case "na" 'media
                UpdCollapse = False
                UpdateDispMedia(Node)
            Case "oa" 'disp media
                UpdCollapse = False
                UpdateDispList(Node)
            Case "qa" 'disp pac
                UpdCollapse = False
                UpdateDispPac(Node)
            Case "sa" 'Disp signal select
            Case Else
                UpdateListNodes(Node)
        End Select

        ' Only in the default case are the pac nodes built under the three media nodes discarded;
        ' UpdateDispMedia rebuilds them on the next visit.
        If UpdCollapse Then
            RemoveDispPacs()
        End If
        CollapseNodes(Node)
    End Sub

    ''' <summary>
    ''' Gives accordion-style expansion: every other node at the clicked node's level is collapsed
    ''' and the clicked node is expanded.
    ''' </summary>
    Private Sub CollapseNodes(ByRef nd As System.Windows.Forms.TreeNode)
        On Error Resume Next
        Dim nn As System.Windows.Forms.TreeNode
        For Each nn In If(nd.Parent Is Nothing, tv.Nodes, nd.Parent.Nodes)
            If nn.Parent Is nd.Parent And Not nn Is nd Then
                nn.Collapse()
            End If
        Next nn

        nd.Expand()
    End Sub

    ''' <summary>
    ''' Empties the three media nodes. Each lookup's Length is checked before indexing so that a
    ''' missing node is skipped.
    ''' </summary>
    Private Sub RemoveDispPacs()
        On Error Resume Next
        Dim nn As System.Windows.Forms.TreeNode
        If tv.Nodes.Find("na_L", True).Length > 0 Then
            nn = tv.Nodes.Find("na_L", True)(0)
            nn.Nodes.Clear()
        End If

        nn = Nothing
        If tv.Nodes.Find("na_G", True).Length > 0 Then
            nn = tv.Nodes.Find("na_G", True)(0)
            nn.Nodes.Clear()
        End If

        nn = Nothing
        If tv.Nodes.Find("na_B", True).Length > 0 Then
            nn = tv.Nodes.Find("na_B", True)(0)
            nn.Nodes.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Lists the node's direct children in a single column. Each row's Tag holds its child node, so
    ''' a double-click on the row opens that child.
    ''' </summary>
    Private Sub UpdateListNodes(ByRef nd As System.Windows.Forms.TreeNode)
        On Error Resume Next
        lv.Items.Clear()
        lv.Columns.Clear()
        lv.View = System.Windows.Forms.View.Details
        lv.Columns.Add("Name   ")
        Dim nn As System.Windows.Forms.TreeNode
        Dim quickitem As System.Windows.Forms.ListViewItem
        For Each nn In nd.Nodes
            quickitem = Nothing
            quickitem = lv.Items.Add(nn.Name, nn.Text, nn.ImageKey)
            quickitem.Tag = nn
        Next nn
    End Sub

    Private Sub frmDBBrowse_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtConvert.UpdateTexts(Me)
    End Sub

End Class
