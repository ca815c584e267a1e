' Keeps the page layout of one program's function description: the program's own page, one
' cBlockFD per block keyed "b1" plus the block ID, and the cPages inside each block that hold
' cModFD entries keyed "ma" plus the module ID. CreateFirstDoc numbers the program page, writes
' its lines into a shared page list and hands the counter on to each block in collection order.
' The lookup and move methods rely on those page numbers and keys. UpdatePages brings Blocks back
' in line with a live cProgram. Every method ignores runtime errors, so failed lookups leave
' Nothing instead of raising.
Option Compare Text

Class cProgramFD 'the description of a Program in the FD
    Public Pages As Collection 'collection of cPages, not need to be serialized
    Public Blocks As Collection 'collection of cBlockFDs, blocks with description in FD
    Public ProgID As Integer 'the id of the program in the ActiveWorksheet
    Public PageNr As Integer 'the number of the page, relative to begin of the FD, made by "CreateFirstDoc"
    Public Description As String 'the description of the program
    Sub CreateFirstDoc(ByRef strPages As String, ByRef PageCounter As Integer, ByVal cu As cUnit)
        On Error Resume Next
        Dim Block As cBlockFD
        ' PageCounter is shared by reference with the blocks, so the program takes the next number
        ' and its blocks follow it. For example, a counter of 4 gives this program page 5.
        PageCounter += 1 'increment the global page counter
        PageNr = PageCounter
        strPages &= "PA" & CR 'add a new page in the list
        'set the description and the program block
        Dim strDescription As String
        strDescription = GetObjectDescription(ProgID, 0, 0, 0, 0, 0, cu)
        If strDescription <> "" Then strPages &= "FU " & strDescription & CR
        strPages &= "PG " & ProgID & CR
        'create all blocks
        For Each Block In Blocks
            Block.CreateFirstDoc(strPages, PageCounter, cu)
        Next

    End Sub
    ''' <summary>
    ''' The program page is matched when both BlockNr and ModNr are 0, and the block page when only
    ''' ModNr is 0. Otherwise the block's pages are scanned for the module. If nothing matches, the
    ''' Integer result is 0.
    ''' </summary>
    Function FindPageNr(ByVal progNr As Byte, ByVal BlockNr As Byte, ByVal ModNr As Byte) As Integer
        On Error Resume Next
        If BlockNr = 0 And ModNr = 0 Then Return PageNr

        'Now find the page
        Dim block1 As cBlockFD = Blocks("b1" & BlockNr)
        If ModNr = 0 Then Return block1.PageNr

        Dim p As cPage
        Dim fdmod As cModFD
        For Each p In block1.Pages
            For Each fdmod In p.Objs
                If fdmod.ModID = ModNr Then Return p.PageNr
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Moves the module's cModFD entry from its current page into the page of its own block that
    ''' has number PageNr. The key is taken out of the old page before it is added to the target, so
    ''' a key never sits in two pages.
    ''' </summary>
    Sub MoveToPage(ByVal PageNr As Integer, ByRef o As cModule)
        On Error Resume Next
        Dim block As cBlockFD = Blocks("b1" & o.BlockID)
        Dim p1, p As cPage
        Dim fdmod As cModFD
        For Each p In block.Pages
            If p.PageNr = PageNr And p.BlockID = o.BlockID Then
                p1 = o.Page
                fdmod = p1.Objs("ma" & o.ModID)
                p1.Objs.Remove("ma" & o.ModID)
                p.Objs.Add(fdmod, "ma" & o.ModID)
                o.Page = Nothing
                o.Page = p
            End If
        Next

    End Sub
    ''' <summary>
    ''' Program and block pages are built fresh on each call with PageType 1 or 2. Their
    ''' descriptions come from the stored object description, so edits to them only persist through
    ''' SetPageDescription. Module pages are returned from the stored block pages.
    ''' </summary>
    Function GetPage(ByVal lPageNr As Integer, ByVal cu As cUnit) As cPage
        On Error Resume Next
        If lPageNr = PageNr Then
            Dim lPage As cPage
            lPage = New cPage
            lPage.BlockID = 0
            lPage.ProgID = ProgID
            lPage.PageType = 1
            lPage.ProgID = Me.ProgID
            lPage.Description = GetObjectDescription(ProgID, 0, 0, 0, 0, 0, cu)
            Return lPage
        End If

        For Each Block As cBlockFD In Blocks
            If Block.PageNr = lPageNr Then 'if a block - not first page!
                Dim lPage As cPage
                lPage = New cPage
                lPage.BlockID = Block.BlockID
                lPage.ProgID = ProgID
                lPage.PageType = 2
                lPage.Description = GetObjectDescription(ProgID, lPage.BlockID, 0, 0, 0, 0, cu)
                Return lPage
            End If

            Dim p As cPage = Nothing
            For Each p In Block.Pages
                If p.PageNr = lPageNr Then Return p
            Next

        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Inserts a new page in the first module's block, ahead of that module's current page by its
    ''' Index. It then moves every module in col that shares that block onto the new page. Modules
    ''' of other blocks stay where they are.
    ''' </summary>
    Sub KeepOnSame(ByVal PageNr As Integer, ByRef col As Collection)
        On Error Resume Next
        If col.Count = 0 Then Exit Sub 'collection empty

        'take the first and check if exist
        Dim o As cModule
        Dim fdmod As cModFD
        Dim op, fdpage As cPage
        o = col.Item(1)
        If o Is Nothing Then Exit Sub

        'get old page
        op = o.Page
        Dim Block As cBlockFD = Blocks("b1" & o.BlockID)
        fdpage = New cPage
        fdpage.BlockID = o.BlockID
        Block.Pages.Add(fdpage, , op.Index)

        For Each o In col
            If fdpage.BlockID = o.BlockID Then
                op = o.Page
                fdmod = op.Objs("ma" & o.ModID)
                op.Objs.Remove("ma" & o.ModID)
                fdpage.Objs.Add(fdmod, "ma" & o.ModID) 'move to moved page
                o.Page = Nothing
                o.Page = fdpage
            End If
        Next

    End Sub

    ''' <summary>
    ''' Unlike MoveToPage, the target is matched on the page number alone within the module's block.
    ''' </summary>
    Sub MoveAllToPage(ByVal PageNr As Integer, ByRef o As cModule, ByRef col As Microsoft.VisualBasic.Collection)
        On Error Resume Next
        Dim fdmod As cModFD
        Dim op, fdpage As cPage
        Dim block As cBlockFD = Blocks("b1" & o.BlockID)
        For Each fdpage In block.Pages
            If fdpage.PageNr = PageNr Then
                op = o.Page
                fdmod = op.Objs("ma" & o.ModID)
                op.Objs.Remove("ma" & o.ModID)
                fdpage.Objs.Add(fdmod, "ma" & o.ModID) 'move to moved page
                o.Page = Nothing
                o.Page = fdpage
            End If
        Next

    End Sub
    ''' <summary>
    ''' Only page types 1 and 2 are written back, as program-level and block-level descriptions. Any
    ''' other type is ignored.
    ''' </summary>
    Function SetPageDescription(ByRef p As cPage) As Object
        On Error Resume Next
        Select Case p.PageType
            Case 1
                SetObjectDescription(p.ProgID, 0, 0, 0, 0, 0, p.Description)
            Case 2
                SetObjectDescription(p.ProgID, p.BlockID, 0, 0, 0, 0, p.Description)
        End Select
        Return Nothing
    End Function

    Sub UpdatePages(ByRef o As cProgram)
        On Error Resume Next
        ProgID = o.nr

        ' The paging is loaded only the first time, while no blocks are held.
        If Me.Blocks.Count = 0 Then LoadPageing2(Me)
        Dim m As cModule
        Dim fdp As cBlockFD
        Dim b As cBlockFD
        Dim bAdded As Boolean
        Dim Cleanup As New Collection
        ProgID = o.nr

        ' First pass: FD blocks without a live block are collected for removal, and the rest get
        ' their RefBlock refreshed.
        For Each b In Me.Blocks
            m = Nothing

            On Error Resume Next
            If o.Blocks.Contains("b1" & b.BlockID) Then
                m = o.Blocks("b1" & b.BlockID)
            End If
            ' From here to the end of the sub, errors are no longer ignored and reach the caller.
            On Error GoTo 0

            If m Is Nothing Then 'block deleted!
                Cleanup.Add(b)
            Else 'update block ref!
                b.RefBlock = Nothing
                b.RefBlock = m
            End If

        Next

        ' Removal happens after the loop so that Blocks is not changed while it is being
        ' enumerated.
        For Each b In Cleanup
            Me.Blocks.Remove("b1" & b.BlockID) 'do the cleanup
        Next
        Cleanup = Nothing

        ' Second pass: live blocks with no FD entry are created and inserted before the first held
        ' block with a higher ID. With held IDs 1, 3 and 5, a new block 4 goes before "b13".
        ' Ascending order is kept if it already holds. Every block then updates its own pages.
        For Each m In o.Blocks
            b = Nothing
            If Me.Blocks.Contains("b1" & m.BlockID) Then
                b = Me.Blocks("b1" & m.BlockID)
            End If

            If b Is Nothing Then 'it is new!
                b = New cBlockFD
                b.BlockID = m.BlockID
                b.ProgID = m.ProgID
                b.RefBlock = m
                bAdded = False
                For Each fdp In Me.Blocks
                    If fdp.BlockID > b.BlockID Then
                        Me.Blocks.Add(b, "b1" & m.BlockID, "b1" & fdp.BlockID)
                        bAdded = True
                        Exit For
                    End If
                Next
                If bAdded = False Then Me.Blocks.Add(b, "b1" & m.BlockID)
            End If

            b.UpdatePages(m)
        Next


    End Sub

    Private Sub Class_Initialize_Renamed()
        On Error Resume Next
        Blocks = New Collection
    End Sub
    ''' <summary>
    ''' Only Blocks is created here, and Pages stays Nothing.
    ''' </summary>
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub
    Private Sub Class_Terminate_Renamed()
        On Error Resume Next
        Pages = Nothing
        Blocks = Nothing
    End Sub

End Class
