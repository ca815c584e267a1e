Option Compare Text
Option Strict Off
Option Explicit On

''' <summary>
''' Function-diagram (FirstDoc) types and the FirstDoc file import. A FirstDoc file holds the
''' S-records of the programs up to the END line, then the FirstDoc text, lines ending in CR: the
''' list part that cProgram.CreateFirstDoc writes (PG, VE, SI, MD, CL, PR, BL, MO, TY, NE, EX,
''' WI) and, from the first "PA" line on, the page part. A page is "PA", then "FU &lt;text&gt;"
''' lines and the objects on it: "PG &lt;program&gt;", "BL &lt;block&gt;" or "MO &lt;module&gt;".
''' An FU line describes the object line after it; an FU line followed by another FU line
''' describes the page.
''' </summary>
Friend Module modFD

    ''' <summary>
    ''' Most objects one page info holds (typFDPageInfo.Info, modFDLib.fDBuffer).
    ''' </summary>
    Public Const FD_MAXOBJECTS As Integer = 1000
    ''' <summary>
    ''' Bytes of one FDClickRet in the page-info buffer: 29 Int32 (modMain.ConvertBufferToStruct).
    ''' </summary>
    Public Const FD_INFOSIZE As Integer = 116

    ''' <summary>
    ''' An object of the drawing as the drawing library gives it: the hit of FD_Click, the object of
    ''' FD_GetInfo, an entry of the page info. wtype is the kind of hit (1 input wire, 2 output,
    ''' 3 parameter, 4 module, 6 function text), DType the data type (1 R, 2 I, 3 L, 4 T).
    ''' </summary>
    Public Structure FDClickRet
        Dim BlockID As Integer
        Dim ModID As Integer
        Dim r As modDraw.RECT
        Dim OutNr As Integer
        Dim InNr As Integer
        Dim ParNr As Integer
        Dim Mnemo As Integer
        Dim lLoop As Integer
        Dim linv As Integer
        Dim lBlID As Integer
        Dim lModID As Integer
        Dim loutid As Integer
        Dim lexpID As Integer
        Dim wtype As Integer
        Dim DType As Integer
        Dim ParTextWidth As Integer
        Dim ParValueWidth As Integer
        Dim WireNr As Integer
        Dim ParRect As modDraw.RECT
        Dim InRect As modDraw.RECT
    End Structure

    ''' <summary>
    ''' The objects of the page shown (FD_GetPageInfo, then modMain.ConvertBufferToStruct).
    ''' </summary>
    Public Structure typFDPageInfo
        Dim NR As Integer
        Dim Info() As FDClickRet
        Public Sub Initialize()
            ReDim Info(FD_MAXOBJECTS - 1)
        End Sub
    End Structure

    ''' <summary>
    ''' Sets the line end of the FirstDoc text (modMain.CR) and empties the page layout table.
    ''' </summary>
    Public Sub InitFirstDOC()
        CR = vbCrLf
        GlobalFileSave.Paging.Nr = 0
        ReDim GlobalFileSave.Paging.Programs(0)
    End Sub

    ''' <summary>
    ''' Reads a FirstDoc file into b and returns its S-records, from the first "S003" header to
    ''' the END line and the character after it, as SrecUpload cuts an upload.
    ''' </summary>
    Public Function GetSRecordsFirstDOc(ByRef strFile As String, ByRef b() As Byte) As String
        b = System.IO.File.ReadAllBytes(strFile)
        Dim s As String = System.Text.Encoding.ASCII.GetString(b)
        Dim li As Integer = InStr(1, s, "S003", CompareMethod.Text)
        Dim lx As Integer = InStr(1, s, "END", CompareMethod.Text)
        If li = 0 Or lx = 0 Then Return ""
        Return Mid(s, li, lx - li + 4)
    End Function

    ''' <summary>
    ''' The lines of the FirstDoc text of a FirstDoc file (after the END line), empty ones left out.
    ''' </summary>
    Public Function GetFirstDocLines(ByVal s As String) As String()
        Dim lx As Integer = InStr(1, s, "END", CompareMethod.Text)
        Return Split(Replace(Mid(s, lx + 3), vbLf, vbCr), vbCr).Where(Function(x) Trim(x) <> "").ToArray()
    End Function

    ''' <summary>
    ''' Takes the descriptions of the FirstDoc pages (FU lines) into colTexts and the page layout
    ''' of each program into GlobalFileSave.Paging (as SavePageing2 keeps it), the project of u.
    ''' </summary>
    Public Sub GetFirstDocData(ByVal FileName As String, ByRef u As cUnit)
        Dim Prog As cProgramFD = Nothing
        Dim Block As cBlockFD = Nothing
        Dim Page As cPage = Nothing
        Dim FU As String = ""
        Dim PageText As String = ""
        Dim InPages As Boolean
        Dim Nr As Integer
        For Each l As String In GetFirstDocLines(System.IO.File.ReadAllText(FileName, System.Text.Encoding.ASCII))
            If Left(l, 2) = "PA" Then InPages = True
            If Not InPages Then Continue For
            Nr = Val(Mid(l, 3))
            Select Case UCase(Left(l, 2))
                Case "PA"
                    Page = Nothing
                    FU = ""
                    PageText = ""
                Case "FU"
                    If FU <> "" Then PageText = FU
                    FU = Trim(Mid(l, 3))
                Case "PG"
                    If Not Prog Is Nothing Then SavePageing2(Prog)
                    Prog = New cProgramFD
                    Prog.ProgID = Nr
                    Prog.Description = FU
                    Block = Nothing
                    If FU <> "" Then SetObjectDescription(Nr, 0, 0, 0, 0, 0, FU)
                    FU = ""
                Case "BL"
                    If Prog Is Nothing Then Continue For
                    Block = New cBlockFD
                    Block.ProgID = Prog.ProgID
                    Block.BlockID = Nr
                    Block.Description = FU
                    If Not Prog.Blocks.Contains("b1" & Nr) Then Prog.Blocks.Add(Block, "b1" & Nr)
                    If FU <> "" Then SetObjectDescription(Prog.ProgID, Nr, 0, 0, 0, 0, FU)
                    FU = ""
                Case "MO"
                    If Block Is Nothing Then Continue For
                    If Page Is Nothing Then
                        Page = New cPage
                        Page.ProgID = Prog.ProgID
                        Page.BlockID = Block.BlockID
                        Page.PageType = ePageType.ptBlock
                        Page.Description = PageText
                        Block.Pages.Add(Page)
                    End If
                    Dim m As New cModFD
                    m.ProgID = Prog.ProgID
                    m.BlockID = Block.BlockID
                    m.ModID = Nr
                    If Not Page.Objs.Contains("ma" & Nr) Then Page.Objs.Add(m, "ma" & Nr)
                    If FU <> "" Then SetObjectDescription(Prog.ProgID, Block.BlockID, Nr, 0, 0, 0, FU)
                    FU = ""
            End Select
        Next
        If Not Prog Is Nothing Then SavePageing2(Prog)
    End Sub

End Module
