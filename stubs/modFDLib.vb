' STAND-IN for the native function-diagram drawing library (resource FDLib, a Windows DLL that
' draws programs into window and device-context handles). That library can't be had and is not
' rebuilt; this plain stand-in, compiled into the program, gives cFDDraw and modMain the members
' they call. It keeps the FirstDoc bytes it is handed (modFD: S-records, END, FirstDoc text), puts
' the objects of each page on a grid (a "PG" page shows the program's blocks, a "BL" page its
' block, the other pages their "MO" modules), draws each as a box with its name (from the list
' part's "TY TYPE" line) through System.Drawing, with its inputs on the left, its outputs on the
' right and its parameters below: as many as the module definitions give for its type (the
' S-records decoded by the program's own DecodeSrecordData and GetModDef), each a small hit area
' with its "WI" text of the list part (outputs: their names); an input whose "CONNECT" text names
' an output on the page shows its name and a straight line to it. GetDrawingSize, FD_GetPageInfo,
' FD_Click and FD_GetInfo answer from that layout, for boxes (wtype 4) and pins (wtype 1 input,
' 2 output, 3 parameter).
Option Compare Text
Option Strict Off
Option Explicit On

Friend Module modFDLib
    Public FD_DLL_INITATED As Boolean
    ''' <summary>
    ''' Zoom in percent (GlobalFileSave.ScaleFactor, 160 from Main).
    ''' </summary>
    Public FD_ScaleFactor As Integer
    ''' <summary>
    ''' The page info FD_GetPageInfo fills: an Int32 count, then FD_INFOSIZE bytes per object.
    ''' </summary>
    Public fDBuffer() As Byte

    Private Const COLS As Integer = 4
    Private Const ROWS As Integer = 2
    Private Const CELLW As Integer = 240
    Private Const CELLH As Integer = 140
    Private Const BOXW As Integer = 200
    Private Const HEAD As Integer = 20
    Private Const PINW As Integer = 80
    Private Const PINH As Integer = 16
    Private mScale As Integer = 100
    Private Pages As New Dictionary(Of Integer, List(Of FDClickRet))
    Private Names As New Dictionary(Of String, String)
    ''' <summary>
    ''' The "WI" texts of the list part per object ("block.module"), and the text of each pin
    ''' (PinKey).
    ''' </summary>
    Private Wires As New Dictionary(Of String, List(Of String))
    Private Texts As New Dictionary(Of String, String)
    Private PageNow As Integer = 2
    Private SizeX As Integer
    Private SizeY As Integer

    ''' <summary>
    ''' The native library was unpacked and loaded here; the stand-in has nothing to load.
    ''' </summary>
    Public Sub Init()
    End Sub

    Public Sub InitFD(ByVal hWnd As Integer)
        ReDim fDBuffer(4 + FD_INFOSIZE * FD_MAXOBJECTS - 1)
    End Sub

    Public Function SetScale(ByVal Scale As Integer) As Integer
        If Scale > 0 Then mScale = Scale
        Return 1
    End Function

    Public Sub Init_Windows(ByVal hdc As Integer, ByVal hWnd As Integer)
    End Sub

    Public Sub Close_Windows()
        Pages.Clear()
        Names.Clear()
        Wires.Clear()
        Texts.Clear()
    End Sub

    ''' <summary>
    ''' Takes the first Size bytes of FDBytes as a FirstDoc file and lays out its pages, numbered
    ''' from 2 as cFDDraw counts them. NewSize is the last page number.
    ''' </summary>
    Public Sub SetFirstDocFileBytes(ByRef FDBytes() As Byte, ByVal Size As Integer, ByVal hdc As Integer, ByRef OldSize As Integer, ByRef NewSize As Integer)
        Dim Page As List(Of FDClickRet) = Nothing
        Dim ProgPages As New List(Of List(Of FDClickRet))
        Dim Blocks As New List(Of Integer)
        Dim InPages As Boolean
        Dim Block As Integer
        Dim Key As String = ""
        Dim Nr As Integer
        Dim s As String = System.Text.Encoding.ASCII.GetString(FDBytes, 0, Size)
        OldSize = Pages.Count + 1
        Close_Windows()
        For Each l As String In GetFirstDocLines(s)
            Nr = Val(Mid(l, 3))
            Select Case UCase(Left(l, 2))
                Case "PA"
                    InPages = True
                    Page = New List(Of FDClickRet)
                    Pages.Add(Pages.Count + 2, Page)
                Case "PG"
                    If InPages Then ProgPages.Add(Page)
                Case "BL"
                    Block = Nr
                    Key = Nr & ".0"
                    If Not Blocks.Contains(Nr) Then Blocks.Add(Nr)
                    If InPages Then AddObject(Page, Nr, 0)
                Case "MO"
                    Key = Block & "." & Nr
                    If InPages Then AddObject(Page, Block, Nr)
                Case "TY"
                    If Not InPages Then Names(Key) = Trim(Mid(l, 8))
                Case "WI"
                    If Not InPages Then
                        If Not Wires.ContainsKey(Key) Then Wires(Key) = New List(Of String)
                        Wires(Key).Add(UCase(Trim(Mid(l, 3))))
                    End If
            End Select
        Next
        For Each Page In ProgPages
            For Each Block In Blocks
                AddObject(Page, Block, 0)
            Next
        Next
        Dim Prog As cProgram = DecodeProgram(s)
        SizeX = CELLW * COLS * mScale / 100
        SizeY = CELLH * ROWS * mScale / 100
        For Each Page In Pages.Values
            LayOut(Page, Prog)
        Next
        PageNow = 2
        NewSize = Pages.Count + 1
    End Sub

    ''' <summary>
    ''' The program of the S-records before END, decoded as a backup is (SREC.DecodeSrec,
    ''' DecodeSrecordData): its blocks and modules with their wires.
    ''' </summary>
    Private Function DecodeProgram(ByVal s As String) As cProgram
        Dim b As New List(Of Byte) From {0}
        Dim l() As Byte = Nothing
        Dim Address, Counter, LTYPE As Integer
        Dim Programs As New Collection
        For Each x As String In Split(Replace(s, vbLf, ""), vbCr)
            If DecodeSrec(x, l, Address, Counter, LTYPE) <> 0 Then Continue For
            If LTYPE = SRTYPETOTALEND Then Exit For
            If LTYPE = SRTYPEDATA Then b.AddRange(l)
        Next
        DecodeSrecordData(b.ToArray, 0, Programs)
        Return Programs("pa0")
    End Function

    Private Sub AddObject(ByVal Page As List(Of FDClickRet), ByVal BlockID As Integer, ByVal ModID As Integer)
        Dim o As New FDClickRet
        o.BlockID = BlockID
        o.ModID = ModID
        o.lBlID = BlockID
        o.lModID = ModID
        o.wtype = 4
        Page.Add(o)
    End Sub

    ''' <summary>
    ''' Sets the boxes of a page four to a row, each row as high as its highest box, and adds the
    ''' pins of each box (AddPins) after the boxes.
    ''' </summary>
    Private Sub LayOut(ByVal Page As List(Of FDClickRet), ByVal Prog As cProgram)
        Dim Top As Integer
        Dim RowH As Integer
        Dim n As Integer = Page.Count
        For i As Integer = 0 To n - 1
            If i Mod COLS = 0 Then
                Top = Top + RowH
                RowH = 0
            End If
            Dim o As FDClickRet = Page(i)
            RowH = Math.Max(RowH, AddPins(o, Prog, Page, (i Mod COLS) * CELLW + (CELLW - BOXW) \ 2, Top + PINH) + 2 * PINH)
            Page(i) = o
        Next
        SizeY = Math.Max(SizeY, (Top + RowH) * mScale / 100)
    End Sub

    ''' <summary>
    ''' Puts box o at X, Y and adds to Page a pin for each row of its wires (dWire, an expandable
    ''' one a row per expansion): wtype and DType of the wire, loutid its number among the wires of
    ''' that kind and data type, lexpID the expansion, WireNr the row among those of its kind
    ''' (as cModule.SetValueWire counts), InNr/OutNr/ParNr the rows of each kind. Inputs take the
    ''' object's "WI" texts in order, then the parameters. Gives the height of the box.
    ''' </summary>
    Private Function AddPins(ByRef o As FDClickRet, ByVal Prog As cProgram, ByVal Page As List(Of FDClickRet), ByVal X As Integer, ByVal Y As Integer) As Integer
        Dim md As cModule = Nothing
        Dim w As List(Of String) = Nothing
        Dim Rows(3) As Integer
        Dim Nr(3, 4) As Integer
        Dim k As Integer
        Dim First As Integer = Page.Count
        If Not Wires.TryGetValue(o.BlockID & "." & o.ModID, w) Then w = New List(Of String)
        If Prog.Blocks.Contains("b1" & o.BlockID) Then md = Prog.Blocks("b1" & o.BlockID)
        If o.ModID <> 0 And Not md Is Nothing Then
            If md.Modules.Contains("ma" & o.ModID) Then md = md.Modules("ma" & o.ModID) Else md = Nothing
        End If
        If Not md Is Nothing Then
            For Each dw As dWire In md.c
                Nr(dw.mtype, dw.mDataType) += 1
                For e As Integer = If(dw.Expandable, 1, 0) To If(dw.Expandable, dw.ExpandNr, 0)
                    Dim p As FDClickRet = o
                    p.wtype = dw.mtype
                    p.DType = dw.mDataType
                    p.loutid = Nr(dw.mtype, dw.mDataType)
                    p.lexpID = e
                    Rows(dw.mtype) += 1
                    p.WireNr = Rows(dw.mtype)
                    If dw.mtype = 2 Then
                        Texts(PinKey(p)) = UCase(dw.Text & If(e > 0, "." & e, ""))
                    ElseIf k < w.Count Then
                        Texts(PinKey(p)) = w(k)
                        k = k + 1
                    End If
                    Page.Add(p)
                Next
            Next
        End If
        o.InNr = Rows(1)
        o.OutNr = Rows(2)
        o.ParNr = Rows(3)
        Dim Below As Integer = Math.Max(Rows(1), Rows(2))
        For i As Integer = First To Page.Count - 1
            Dim p As FDClickRet = Page(i)
            p.InNr = Rows(1)
            p.OutNr = Rows(2)
            p.ParNr = Rows(3)
            Select Case p.wtype
                Case 1
                    p.r = Area(X, Y + HEAD + (p.WireNr - 1) * PINH, PINW, PINH)
                Case 2
                    p.r = Area(X + BOXW - PINW, Y + HEAD + (p.WireNr - 1) * PINH, PINW, PINH)
                Case Else
                    p.r = Area(X, Y + HEAD + (Below + p.WireNr - 1) * PINH, BOXW, PINH)
                    p.ParTextWidth = (BOXW \ 2) * mScale / 100
            End Select
            Page(i) = p
        Next
        AddPins = HEAD + (Below + Rows(3)) * PINH + PINH \ 2
        o.r = Area(X, Y, BOXW, AddPins)
    End Function

    Private Function Area(ByVal X As Integer, ByVal Y As Integer, ByVal Width As Integer, ByVal Height As Integer) As modDraw.RECT
        Area.Left_Renamed = X * mScale / 100
        Area.Top = Y * mScale / 100
        Area.Right_Renamed = (X + Width) * mScale / 100
        Area.Bottom = (Y + Height) * mScale / 100
    End Function

    Private Function PinKey(ByVal p As FDClickRet) As String
        Return p.BlockID & "." & p.ModID & "." & p.wtype & "." & p.WireNr
    End Function

    ''' <summary>
    ''' The output of the page that an input text "NAME CONNECT block module output[.expansion] ..."
    ''' names, of data type DType; False when it is not connected or its output is not there.
    ''' </summary>
    Private Function Source(ByVal Page As Integer, ByVal t As String, ByVal DType As Integer, ByRef s As FDClickRet) As Boolean
        Dim w() As String = Split(t, " ")
        If UBound(w) < 4 OrElse w(1) <> "CONNECT" Then Return False
        Dim n() As String = Split(w(4) & ".0", ".")
        For Each o As FDClickRet In Pages(Page)
            If o.wtype = 2 And o.DType = DType And o.BlockID = Val(w(2)) And o.ModID = Val(w(3)) And o.loutid = Val(n(0)) And o.lexpID = Val(n(1)) Then
                s = o
                Return True
            End If
        Next
        Return False
    End Function

    Public Function GetDrawingSize(ByRef dx As Integer, ByRef dy As Integer) As Integer
        dx = SizeX
        dy = SizeY
        Return 1
    End Function

    ''' <summary>
    ''' Draws page Page into the device context hdc: scaled into Width x Height when Fit is 1,
    ''' otherwise at full size moved by X, Y. The page drawn is the one the other calls answer for.
    ''' </summary>
    Public Function DrawWindow(ByVal Page As Integer, ByVal hdc As IntPtr, ByVal Fit As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal Width As Integer, ByVal Height As Integer) As Integer
        If Not Pages.ContainsKey(Page) Then Return 0
        PageNow = Page
        Using g As Graphics = Graphics.FromHdc(hdc), f As New Font("Arial", 8.0! * mScale / 100), sf As New StringFormat(StringFormatFlags.NoWrap)
            sf.Trimming = StringTrimming.EllipsisCharacter
            sf.LineAlignment = StringAlignment.Center
            g.Clear(Color.White)
            If Fit = 1 Then g.ScaleTransform(Width / SizeX, Height / SizeY) Else g.TranslateTransform(X, Y)
            For Each o As FDClickRet In Pages(Page)
                Dim rc As New Rectangle(o.r.Left_Renamed, o.r.Top, o.r.Right_Renamed - o.r.Left_Renamed, o.r.Bottom - o.r.Top)
                Dim n As String = ""
                Dim src As FDClickRet
                If o.wtype = 4 Then
                    If Not Names.TryGetValue(o.BlockID & "." & o.ModID, n) Then n = If(o.ModID = 0, "BL", "MO")
                    g.DrawRectangle(Pens.Black, rc)
                    rc.Height = HEAD * mScale / 100
                    sf.Alignment = StringAlignment.Center
                    g.DrawString(n & " " & If(o.ModID = 0, o.BlockID, o.ModID), f, Brushes.Black, rc, sf)
                Else
                    Texts.TryGetValue(PinKey(o), n)
                    If o.wtype = 1 AndAlso Source(Page, n, o.DType, src) Then
                        g.DrawLine(Pens.Blue, src.r.Right_Renamed, (src.r.Top + src.r.Bottom) \ 2, o.r.Left_Renamed, (o.r.Top + o.r.Bottom) \ 2)
                        n = Split(n, " ")(0)
                    End If
                    g.DrawRectangle(Pens.LightGray, rc)
                    sf.Alignment = If(o.wtype = 2, StringAlignment.Far, StringAlignment.Near)
                    g.DrawString(n, f, Brushes.Black, rc, sf)
                End If
            Next
        End Using
        Return 1
    End Function

    ''' <summary>
    ''' The pin, else the box, of the page drawn last under the drawing point X, Y; 0 when there is
    ''' none. Pins stand after the boxes.
    ''' </summary>
    Public Function FD_Click(ByVal X As Integer, ByVal Y As Integer, ByRef r As FDClickRet) As Integer
        If Not Pages.ContainsKey(PageNow) Then Return 0
        For i As Integer = Pages(PageNow).Count - 1 To 0 Step -1
            Dim o As FDClickRet = Pages(PageNow)(i)
            If X >= o.r.Left_Renamed And X < o.r.Right_Renamed And Y >= o.r.Top And Y < o.r.Bottom Then
                r = o
                Return 1
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Fills r from the object r.BlockID, r.ModID on the page drawn last: for wtype 1 to 3 its pin
    ''' of row r.WireNr (txtEdit's next field) or, with WireNr 0, of r.DType, r.loutid, r.lexpID (a
    ''' logged output; WireNr stays 0, as CheckLogLabels asks again with the same r), otherwise its
    ''' box. 1 when found.
    ''' </summary>
    Public Function FD_GetInfo(ByRef r As FDClickRet) As Integer
        If Not Pages.ContainsKey(PageNow) Then Return 0
        Dim Pin As Boolean = r.wtype >= 1 And r.wtype <= 3
        For Each o As FDClickRet In Pages(PageNow)
            If o.BlockID = r.BlockID And o.ModID = r.ModID And o.wtype = If(Pin, r.wtype, 4) Then
                If Not Pin OrElse If(r.WireNr > 0, o.WireNr = r.WireNr, o.DType = r.DType And o.loutid = r.loutid And o.lexpID = r.lexpID) Then
                    o.WireNr = r.WireNr
                    r = o
                    Return 1
                End If
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Writes the objects of the page drawn last into fDBuffer, in modMain.ConvertBufferToStruct's
    ''' layout. FirstByte is fDBuffer(0), through which the native library was given the buffer.
    ''' </summary>
    Public Function FD_GetPageInfo(ByRef FirstByte As Byte) As Integer
        Dim l As New List(Of FDClickRet)
        If Pages.ContainsKey(PageNow) Then l = Pages(PageNow)
        Dim n As Integer = Math.Min(l.Count, FD_MAXOBJECTS)
        Dim pos As Integer = 4
        BitConverter.GetBytes(n).CopyTo(fDBuffer, 0)
        For i As Integer = 0 To n - 1
            With l(i)
                For Each v As Integer In New Integer() {.BlockID, .ModID, .r.Left_Renamed, .r.Top, .r.Right_Renamed, .r.Bottom, .OutNr, .InNr, .ParNr, .Mnemo, .lLoop, .linv, .lBlID, .lModID, .loutid, .lexpID, .wtype, .DType, .ParTextWidth, .ParValueWidth, .WireNr, .ParRect.Left_Renamed, .ParRect.Top, .ParRect.Right_Renamed, .ParRect.Bottom, .InRect.Left_Renamed, .InRect.Top, .InRect.Right_Renamed, .InRect.Bottom}
                    BitConverter.GetBytes(v).CopyTo(fDBuffer, pos)
                    pos += 4
                Next
            End With
        Next
        Return 1
    End Function
End Module
