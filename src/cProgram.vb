' Holds one program's header values and its blocks, kept in Blocks under keys "b1" plus an ID,
' each block holding its own Modules under keys "ma" plus an ID. Compile writes a header and then
' every block and its modules between level markers into a byte buffer; CheckProgram compiles into
' a buffer, trims it to the written length and hands it to SRECCONST.mcdraw.SortProgram.
' CreateFirstDoc writes tagged text lines for the program and calls SortBlocks first so each
' block's NextMo names the next block. InsertBlock and InsertModule place new items before the
' first one with a larger ModID.
Option Compare Text
Option Strict Off
Option Explicit On

Friend Class cProgram
    Public nr As Integer 'program nr
    Public version As Byte ' program version
    Public Size_Renamed As Integer 'size of program
    Public Mode As Byte ' program mode
    Public MODE_TEXT As String ' the mode text
    Public Ptype_text As String
    Public prior As Byte ' program priority
    Public cltype As Byte ' clock type.
    Public cltype_text As String
    Public ptype As Byte ' program protection level of program
    Public Blocks As Collection ' all blocks in this program Name = b1<BlockID>
    Public Description As String
    Public Updated As Boolean
    Public Conns As Collection
    Public oProgramPages As cProgramFD
    Private SaveData() As Byte
    Public Found As Boolean
    Public Status As Integer

    Public Function CheckProgram(ByRef strRet As Object) As Integer
        ' // CheckProgram()  //

        On Error Resume Next
        strRet = ""
        ' The 100001-byte buffer is written from index 0 by Compile, which advances pPos past the
        ' last byte written.
        Dim b(100000) As Byte
        Dim rb(1000) As Byte
        Dim pPos As Integer
        Dim str As String
        Dim ret As Integer

        On Error Resume Next

        Compile(1, b, pPos)
        Dim fSize As Integer = pPos
        ' Trims the buffer to exactly pPos bytes, so fSize and the array length agree when passed
        ' on.
        ReDim Preserve b(pPos - 1)

        ' rb receives up to 1000 bytes of message text from SortProgram; a nonzero result returns
        ' that code with the message in strRet, zero returns 0 with strRet empty.
        ret = SRECCONST.mcdraw.SortProgram(b, fSize, rb, 1000)

        If ret <> 0 Then
            str = ConvertMCString(rb)
            strRet = str
            Return ret
        End If

        Return 0

    End Function

    Public Sub Compile(ByVal ByteOrder As Integer, ByRef b() As Byte, ByRef Counter As Integer)
        ' // Compile()  //

        On Error Resume Next

        Dim CurrentModule As cModule
        Dim SubModule As cModule
        Dim byModDraw As Integer
        ' Writes the header at position Counter; byModDraw is passed as 0.
        SetPCHead(b, Counter, byModDraw, version, Mode, prior, cltype, ptype) ' sets head at the beginning
        ' Every SetLevel(True) here is paired with a later SetLevel(False), so for two blocks with
        ' three and zero modules the order is True, block1, True, m, m, m, False, block2, True,
        ' False, False.
        SetLevel(b, Counter, True) ' sets lev down

        For Each CurrentModule In Blocks
            ' ByteOrder is passed unchanged to each module; CheckProgram passes 1.
            CurrentModule.Compile(b, Counter, ByteOrder)
            SetLevel(b, Counter, True)
            For Each SubModule In CurrentModule.Modules
                SubModule.Compile(b, Counter, ByteOrder)
            Next
            SetLevel(b, Counter, False)
        Next

        SetLevel(b, Counter, False)

    End Sub

    Public Function CreateEditString(ByVal Old As Boolean, ByVal ExitLevel As Boolean) As String
        ' // CreateEditString()  //

        On Error Resume Next
        Dim ret As String

        Dim r As String = vbCr

        ' Lines are joined with vbCr: "head", the clock text, the priority number and the
        ' protection text.
        ret = ret & "head" & r

        ret = ret & SRECMODDEF.GetProgramClock(cltype) & r
        ret = ret & prior & r
        ret = ret & SRECMODDEF.GetProgramProtected(ptype) & r


        CreateEditString = ret
    End Function

    Public Sub CreateFirstDoc(ByRef strList As String, ByRef strPages As String, ByVal cu As cUnit)
        ' // CreateFirstDoc()  //

        On Error Resume Next

        With Me
            Dim strB As String = "PG " & .nr & CR
            strB = strB & "VE VERSION " & .version & CR
            strB = strB & "SI SIZE " & .Size_Renamed & CR
            ' Option Compare Text makes this match any casing; a mode of Unsorted is written as
            ' UNLOADED.
            If (UCase(.MODE_TEXT) = "UNSORTED") Then
                strB = strB & "MD MODE " & UCase("UNLOADED") & CR
            Else
                strB = strB & "MD MODE " & UCase(.MODE_TEXT) & CR
            End If
            strB = strB & "CL CLOCK TYPE " & UCase(.cltype_text) & CR
            strB = strB & "PR PRIORITY " & .prior & CR


            ' The page text gets PA, an FU line only when a description exists, then PG with the
            ' program number.
            strPages = strPages & "PA" & CR
            Dim desc As String
            Dim o As cModule
            desc = GetObjectDescription(.nr, 0, 0, 0, 0, 0, cu)
            If desc <> "" Then strPages = (strPages & "FU " & desc & CR)
            strPages = strPages & "PG " & .nr & CR

            strList = strList & strB

            ' Refreshes the NextMo links before each block writes its own lines, so the listing
            ' follows the current Blocks order.
            Call .SortBlocks()

            For Each o In .Blocks
                o.CreateFirstDoc(strList, strPages, cu)
            Next
        End With
    End Sub
    Public Sub CreateFirstDocPage(ByRef strList As String, ByRef strPages As String, ByVal cu As cUnit)
        ' // CreateFirstDocPage()  //

        On Error Resume Next
        ' Writes the same page header as CreateFirstDoc but adds nothing to strList and does not
        ' visit the blocks.
        strPages = strPages & "PA" & CR

        Dim desc As String
        desc = GetObjectDescription(nr, 0, 0, 0, 0, 0, cu)
        If desc <> "" Then strPages = (strPages & "FU " & desc & CR)
        strPages = strPages & "PG " & nr & CR

    End Sub
    Public Function FindFreeBlockNr() As Byte
        ' // FindFreeBlockNr()  //

        On Error Resume Next

        Dim l As Integer
        Dim m As cModule
        l = 1
        ' Returns the lowest number from 1 to 255 with no "b1" key; for blocks 1, 2 and 4 it
        ' returns 3. If all 255 are taken the loop ends without assigning and the result is 0.
        Do
            m = Nothing
            ' Checking Contains before Item keeps m as Nothing for a free number.
            If Me.Blocks.Contains("b1" & l) Then m = Me.Blocks.Item("b1" & l)
            If m Is Nothing Then
                FindFreeBlockNr = l
                Exit Do
            End If
            l = l + 1

        Loop While l <= 255
    End Function
    Public Function GetBackwardRefName(ByVal BlockID As Integer, ByVal ModID As Integer, ByVal SigID As Integer, ByVal DType As Integer, ByRef lModName As String, ByRef lSigName As String)
        ' // GetBackwardRefName()  //

        On Error Resume Next
        Dim m As cModule
        Dim md As cModule
        Dim ModTyp As Integer

        ' A missing block or module key raises an error that is skipped, leaving the variable
        ' Nothing so the function exits with lModName and lSigName unchanged.
        m = Me.Blocks("b1" & BlockID)
        If m Is Nothing Then Exit Function
        md = m.Modules("ma" & ModID)
        If md Is Nothing Then Exit Function

        ' From here errors reach the caller, for example a SigID outside the signal text table.
        On Error GoTo 0

        ModTyp = md.ModType

        lModName = md.ModName
        lSigName = ""
        ' DType 1 reads ROUT, 2 IOUT, 3 LOUT and 4 TOUT; any other value leaves lSigName empty.
        Select Case DType
            Case 1
                lSigName = SRECMODDEF.ModTexts(ModTyp).ROUT(SigID)
            Case 3
                lSigName = SRECMODDEF.ModTexts(ModTyp).LOUT(SigID)
            Case 2
                lSigName = SRECMODDEF.ModTexts(ModTyp).IOUT(SigID)
            Case 4
                lSigName = SRECMODDEF.ModTexts(ModTyp).TOUT(SigID)

        End Select
    End Function
    Public Function GetConnectedToMod(ByRef m As cModule, ByRef colModules As Collection)
        ' // GetConnectedToMod()  //

        On Error Resume Next
        Dim cb As cModule
        For Each cb In Me.Blocks
            ' Each block adds its own matches to colModules, so the result collects matches from
            ' the whole program.
            cb.GetConnectedToMod(m, colModules)
        Next
    End Function
    Public Sub GetForwardRefs(ByVal lBlID As Integer, ByVal lModID As Integer, ByVal lSigID As Integer, ByVal lExpNr As Integer, ByVal lDataType As Integer, ByRef col As Collection)
        ' // GetForwardRefs()  //

        On Error Resume Next
        Dim cm As cModule
        For Each cm In Me.Blocks
            ' Each block adds the references it finds to col.
            cm.GetForwardRefs(lBlID, lModID, lSigID, lExpNr, lDataType, col)
        Next

    End Sub

    Public Sub ConvertToSREC()
        ' // ConvertToSREC()  //

    End Sub
    Public Sub InsertModule(ByVal BlockNr As Byte, ByRef m As cModule, ByRef CurrentPage As cPage)
        ' // InsertModule()  //

        On Error Resume Next
        Dim b As cModule
        Dim bo As cModule
        Dim added As Boolean
        Dim mfd As cModFD
        b = Me.Blocks("b1" & BlockNr)


        ' Inserting before the first module with a larger ModID keeps an ascending list ascending;
        ' with modules 2, 5 and 9, ModID 7 goes before 9, and ModID 12 falls through to the end.
        For Each bo In b.Modules
            If bo.ModID > m.ModID Then
                b.Modules.Add(m, "ma" & m.ModID, "ma" & bo.ModID)
                added = True
                Exit For
            End If
        Next
        If Not added Then

            b.Modules.Add(m, "ma" & m.ModID)
        End If
        ' With a page given, the page gets a cModFD pointing at the module under the same "ma"
        ' key, and the module's Page points back to that page.
        If CurrentPage IsNot Nothing Then
            mfd = New cModFD
            mfd.ModID = m.ModID
            mfd.RefMod = m
            CurrentPage.Objs.Add(mfd, "ma" & mfd.ModID)
            m.Page = CurrentPage
        End If
    End Sub
    Public Sub InsertBlock(ByRef b As cModule)
        ' // InsertBlock()  //

        On Error Resume Next
        Dim bo As cModule
        Dim added As Boolean
        ' Same ordering as InsertModule but over Blocks with "b1" keys; a ModID already used as a
        ' key makes Add fail, the error is skipped and the existing block stays.
        For Each bo In Me.Blocks
            If bo.ModID > b.ModID Then
                Me.Blocks.Add(b, "b1" & b.ModID, "b1" & bo.ModID)
                added = True
                Exit For
            End If
        Next
        If Not added Then Me.Blocks.Add(b, "b1" & b.ModID)
    End Sub

    Public Sub SaveProgram()
        ' // SaveProgram()  //

        On Error Resume Next
        ReDim SaveData(100000)

    End Sub
    Public Sub LoadProgram()
        ' // LoadProgram()  //


        On Error Resume Next
        ReDim SaveData(100000)

    End Sub
    Public Sub SortBlocks()
        ' // SortBlocks()  //

        On Error Resume Next
        Dim i As Integer
        ' Collections are 1-based, so item i links to item i + 1; blocks with BlockIDs 3, 5 and 8
        ' get NextMo 5, 8 and 0. The order of Blocks itself is not changed.
        For i = 1 To Me.Blocks.Count() - 1
            Me.Blocks(i).NextMo = Me.Blocks(i + 1).BlockID
        Next
        ' With no blocks the loop has not run, and this exit avoids reading item 0.
        If Me.Blocks.Count = 0 Then Exit Sub
        Me.Blocks(Me.Blocks.Count()).NextMo = 0
    End Sub
    Public Sub UpdateModels(ByRef col As Collection)


        ' The caller's collection is replaced by a new one rather than cleared, so other
        ' references to the old collection keep their items.
        col = Nothing
        col = New Collection


        For Each cb As cModule In Blocks
            For Each cm As cModule In cb.Modules
                If cm.ModType = 189 Then
                    ' a modelica block
                    ' loop thru the wires
                    For Each w As dWire In cm.c
                        ' Trim and Option Compare Text make the match ignore surrounding spaces
                        ' and casing.
                        If Trim(w.Text) = "modelname" Then
                            Dim modelName As String = w.cWire_Renamed.Value
                            ' Names not found in CurrentUnit.Modelica.colModels are skipped; there
                            ' is no error trap in this method, so other failures reach the caller.
                            If CurrentUnit.Modelica.colModels.Contains(modelName) Then
                                Dim m As cModel = CurrentUnit.Modelica.colModels.Item(modelName)

                                ' Keying by model name stores each model once even when several
                                ' blocks use it.
                                If Not col.Contains(modelName) Then
                                    col.Add(m, modelName)
                                End If
                            End If
                        End If
                    Next

                End If
            Next
        Next
    End Sub
    Private Sub Class_Initialize_Renamed()
        On Error Resume Next
        ' Created here so Blocks, Conns and oProgramPages are usable straight after New.
        Me.Blocks = New Collection
        Me.Conns = New Collection
        Me.oProgramPages = New cProgramFD
    End Sub
    Public Sub New()
        Call Class_Initialize_Renamed()
    End Sub
    Private Sub Class_Terminate_Renamed()
        On Error Resume Next
        Me.Blocks = Nothing
        Me.Conns = Nothing
        Me.oProgramPages = Nothing
    End Sub
End Class
