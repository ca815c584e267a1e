' STAND-IN for the native function-diagram drawing library (resource FDLib, a Windows DLL that
' draws programs into window and device-context handles). That library can't be had and is not
' rebuilt; this plain stand-in, compiled into the program, gives cFDDraw and modMain the members
' they call. It keeps the FirstDoc bytes it is handed (modFD: S-records, END, FirstDoc text), puts
' the objects of each page on a grid (a "PG" page shows the program's blocks, a "BL" page its
' block, the other pages their "MO" modules), draws each as a box with its name (from the list
' part's "TY TYPE" line) through System.Drawing, and answers GetDrawingSize, FD_GetPageInfo,
' FD_Click and FD_GetInfo from that layout. It draws no wires, inputs, outputs or values.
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
    Private Const CELLW As Integer = 200
    Private Const CELLH As Integer = 140
    Private Const BOXW As Integer = 160
    Private Const BOXH As Integer = 100
    Private mScale As Integer = 100
    Private Pages As New Dictionary(Of Integer, List(Of FDClickRet))
    Private Names As New Dictionary(Of String, String)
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
        OldSize = Pages.Count + 1
        Close_Windows()
        For Each l As String In GetFirstDocLines(System.Text.Encoding.ASCII.GetString(FDBytes, 0, Size))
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
            End Select
        Next
        For Each Page In ProgPages
            For Each Block In Blocks
                AddObject(Page, Block, 0)
            Next
        Next
        SizeX = CELLW * COLS * mScale / 100
        SizeY = CELLH * ROWS * mScale / 100
        For Each Page In Pages.Values
            SizeY = Math.Max(SizeY, CELLH * ((Page.Count + COLS - 1) \ COLS) * mScale / 100)
        Next
        PageNow = 2
        NewSize = Pages.Count + 1
    End Sub

    ''' <summary>
    ''' Puts the next object of a page in the next grid cell, row by row.
    ''' </summary>
    Private Sub AddObject(ByVal Page As List(Of FDClickRet), ByVal BlockID As Integer, ByVal ModID As Integer)
        Dim o As New FDClickRet
        o.BlockID = BlockID
        o.ModID = ModID
        o.lBlID = BlockID
        o.lModID = ModID
        o.wtype = 4
        o.r.Left_Renamed = ((Page.Count Mod COLS) * CELLW + (CELLW - BOXW) \ 2) * mScale / 100
        o.r.Top = ((Page.Count \ COLS) * CELLH + (CELLH - BOXH) \ 2) * mScale / 100
        o.r.Right_Renamed = o.r.Left_Renamed + BOXW * mScale / 100
        o.r.Bottom = o.r.Top + BOXH * mScale / 100
        Page.Add(o)
    End Sub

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
        Using g As Graphics = Graphics.FromHdc(hdc), f As New Font("Arial", 9.0! * mScale / 100), sf As New StringFormat
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Center
            g.Clear(Color.White)
            If Fit = 1 Then g.ScaleTransform(Width / SizeX, Height / SizeY) Else g.TranslateTransform(X, Y)
            For Each o As FDClickRet In Pages(Page)
                Dim rc As New Rectangle(o.r.Left_Renamed, o.r.Top, o.r.Right_Renamed - o.r.Left_Renamed, o.r.Bottom - o.r.Top)
                Dim n As String = ""
                If Not Names.TryGetValue(o.BlockID & "." & o.ModID, n) Then n = If(o.ModID = 0, "BL", "MO")
                g.DrawRectangle(Pens.Black, rc)
                g.DrawString(n & vbCrLf & If(o.ModID = 0, o.BlockID, o.ModID), f, Brushes.Black, rc, sf)
            Next
        End Using
        Return 1
    End Function

    ''' <summary>
    ''' The object of the page drawn last under the drawing point X, Y; 0 when there is none.
    ''' </summary>
    Public Function FD_Click(ByVal X As Integer, ByVal Y As Integer, ByRef r As FDClickRet) As Integer
        If Not Pages.ContainsKey(PageNow) Then Return 0
        For Each o As FDClickRet In Pages(PageNow)
            If X >= o.r.Left_Renamed And X < o.r.Right_Renamed And Y >= o.r.Top And Y < o.r.Bottom Then
                r = o
                Return 1
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Gives r the rectangle of the object r.BlockID, r.ModID on the page drawn last; 1 when found.
    ''' </summary>
    Public Function FD_GetInfo(ByRef r As FDClickRet) As Integer
        If Not Pages.ContainsKey(PageNow) Then Return 0
        For Each o As FDClickRet In Pages(PageNow)
            If o.BlockID = r.BlockID And o.ModID = r.ModID Then
                r.r = o.r
                Return 1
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
