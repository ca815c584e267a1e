' Gathers the Win32 GDI and user32 declarations, structures and constants used for drawing, plus
' helpers that paint filled and edged rectangles, check typed input values and keep a shared
' collection of texts. The texts in colTexts are keyed by strings built from object or signal
' coordinates: each Set method creates or updates a cText entry and the matching Get method reads
' it back, returning an empty string when the key is absent, so each pair must build its key the
' same way. The brush and pen helpers hold a single brush and a single pen in module fields, so
' each SetBackColorDC or SetPenDC call must be followed by its reset before a new color can take
' effect. Every method with a body runs under On Error Resume Next, so failures are swallowed and
' not raised. Option Compare Text makes the module's string comparisons case-insensitive.
Option Compare Text
Module modDraw
    ''' <summary>
    ''' Holds counts of vertical and horizontal entries next to arrays of rectangles for them;
    ''' nothing in this module fills or reads it apart from declaring the usedlines field.
    ''' </summary>
    Public Structure typUsedLines
        Dim NrVert As Integer
        Dim NrHor As Integer
        Dim V() As RECT
        Dim h() As RECT
    End Structure
    ''' <summary>
    ''' The "A" aliases bind to the ANSI entry points, so String arguments are marshalled as ANSI
    ''' text; nCount is given as Len of the string, as Draw_FilledRectText does.
    ''' </summary>
    Public Declare Function DrawText Lib "user32" Alias "DrawTextA" (ByVal hdc As Integer, ByVal lpStr As String, ByVal nCount As Integer, ByRef lpRect As RECT, ByVal wFormat As Integer) As Integer
    Public Declare Function CreateRectRgn Lib "gdi32" (ByVal X1 As Integer, ByVal Y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Integer
    Public Declare Function PaintRgn Lib "gdi32" (ByVal hdc As Integer, ByVal hRgn As Integer) As Integer
    Public Declare Function CallWindowProc Lib "user32" Alias "CallWindowProcA" (ByVal lpPrevWndFunc As Integer, ByVal hWnd As Integer, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Public Declare Function CreateCompatibleDC Lib "gdi32" (ByVal hdc As Integer) As Integer
    Public Declare Function CreateCompatibleBitmap Lib "gdi32" (ByVal hdc As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer) As Integer
    Public Declare Function SelectObject Lib "gdi32" (ByVal hdc As Integer, ByVal hObject As Integer) As Integer

    Public Declare Function CreatePen Lib "gdi32" (ByVal nPenStyle As Integer, ByVal nWidth As Integer, ByVal crColor As Integer) As Integer
    Public Declare Function LineTo Lib "gdi32" (ByVal hdc As Integer, ByVal X As Integer, ByVal Y As Integer) As Integer
    Public Declare Function MoveToEx Lib "gdi32" (ByVal hdc As Integer, ByVal X As Integer, ByVal Y As Integer, ByRef lpPoint As POINTAPI) As Integer

    Public Declare Function BitBlt Lib "gdi32" (ByVal hDestDC As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As Integer, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal dwRop As Integer) As Integer
    Public Declare Function Polyline Lib "gdi32" (ByVal hdc As Integer, ByRef lpPoint As POINTAPI, ByVal nCount As Integer) As Integer

    Public Declare Function DeleteDC Lib "gdi32" (ByVal hdc As Integer) As Integer
    Public Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer
    Public Declare Function CreateRectRgnIndirect Lib "gdi32" (ByRef lpRect As RECT) As Integer
    Public Declare Function SetTextColor Lib "gdi32" (ByVal hdc As Integer, ByVal crColor As Integer) As Integer
    Public Declare Function TextOut Lib "gdi32" Alias "TextOutA" (ByVal hdc As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal lpString As String, ByVal nCount As Integer) As Integer
    Public Declare Function GetTextMetrics Lib "gdi32" Alias "GetTextMetricsA" (ByVal hdc As Integer, ByRef lpMetrics As TEXTMETRIC) As Integer
    Public Declare Function GetTextFace Lib "gdi32" Alias "GetTextFaceA" (ByVal hdc As Integer, ByVal nCount As Integer, ByVal lpFacename As String) As Integer
    Public Declare Function CreateFontIndirect Lib "gdi32" Alias "CreateFontIndirectA" (ByRef lpLogFont As LOGFONT) As Integer
    Public Declare Function SetBkColor Lib "gdi32" (ByVal hdc As Integer, ByVal crColor As Integer) As Integer
    Public Declare Function CreateBrushIndirect Lib "gdi32" (ByRef lpLogBrush As LOGBRUSH) As Integer

    Public Declare Function FillRect Lib "user32" (ByVal hdc As Integer, ByRef lpRect As RECT, ByVal hBrush As Integer) As Integer
    ''' <summary>
    ''' With GWL_WNDPROC as the index, SetWindowLong replaces a window's procedure and returns the
    ''' previous one, which CallWindowProc can then be given to pass messages on.
    ''' </summary>
    Public Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hWnd As Integer, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
    Public Declare Function GetWindowRect Lib "user32" (ByVal hWnd As Integer, ByRef lpRect As RECT) As Integer
    Public Declare Function ScreenToClient Lib "user32" (ByVal hWnd As Integer, ByRef lpPoint As POINTAPI) As Integer
    Public Declare Function WindowFromPoint Lib "user32" (ByVal xPoint As Integer, ByVal yPoint As Integer) As Integer
    Public Declare Function GetTextExtentPoint Lib "gdi32" Alias "GetTextExtentPointA" (ByVal hdc As Integer, ByVal lpszString As String, ByVal cbString As Integer, ByRef lpSize As Size) As Integer
    Public Declare Function CreateSolidBrush Lib "gdi32" (ByVal crColor As Integer) As Integer
    Public Declare Sub GetLocalTime Lib "kernel32" (ByRef lpSystemTime As SYSTEMTIME)
    Public Declare Function DrawEdge Lib "user32" (ByVal hdc As Integer, ByRef qrc As RECT, ByVal Edge As Integer, ByVal grfFlags As Integer) As Integer
    Public Declare Function StretchBlt Lib "gdi32" (ByVal hdc As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As Integer, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal nSrcWidth As Integer, ByVal nSrcHeight As Integer, ByVal dwRop As Integer) As Integer
    Public Declare Function PtInRect Lib "user32" (ByRef lpRect As RECT, ByVal X As Integer, ByVal Y As Integer) As Integer
    Public Declare Function IntersectRect Lib "user32" (ByRef lpDestRect As RECT, ByRef lpSrc1Rect As RECT, ByRef lpSrc2Rect As RECT) As Integer
    Public Declare Function IsRectEmpty Lib "user32" (ByRef lpRect As RECT) As Integer
    Public Declare Function Rectangle Lib "gdi32" (ByVal hdc As Integer, ByVal X1 As Integer, ByVal Y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Integer
    Public Declare Function FrameRect Lib "user32" (ByVal hdc As Integer, ByRef lpRect As RECT, ByVal hBrush As Integer) As Integer
    Public Declare Function GetCursorPos Lib "user32" (ByRef lpPoint As POINTAPI) As Integer
    Public Const OUT_DEFAULT_PRECIS As Short = 0
    Public Const DEFAULT_QUALITY As Short = 0
    Public Const DEFAULT_PITCH As Short = 0
    Public Const FF_DONTCARE As Short = 0
    Public Const DEFAULT_CHARSET As Short = 1
    Public Const LF_FACESIZE As Short = 32

    ''' <summary>
    ''' DT_ flags are ORed together into the format argument of DrawText; DT_LEFT and DT_TOP are
    ''' zero and so are the defaults when no horizontal or vertical flag is set.
    ''' </summary>
    Public Const DT_BOTTOM = &H8
    Public Const DT_CALCRECT = &H400
    Public Const DT_CENTER = &H1
    Public Const DT_EXPANDTABS = &H40
    Public Const DT_EXTERNALLEADING = &H200
    Public Const DT_LEFT = &H0
    Public Const DT_NOCLIP = &H100
    Public Const DT_NOPREFIX = &H800
    Public Const DT_RIGHT = &H2
    Public Const DT_SINGLELINE = &H20
    Public Const DT_TABSTOP = &H80
    Public Const DT_TOP = &H0
    Public Const DT_VCENTER = &H4
    Public Const DT_WORDBREAK = &H10
    Public Const GWL_WNDPROC As Short = -4
    ''' <summary>
    ''' Raster operation codes for the dwRop argument of BitBlt and StretchBlt.
    ''' </summary>
    Public Const SRCCOPY = &HCC0020
    Public Const NOTSRCERASE = &H1100A6
    Public Const PS_SOLID As Short = 0
    ''' <summary>
    ''' BF_ flags select which sides DrawEdge draws and BDR_ flags select inner and outer border
    ''' styles; the EDGE_ constants combine them, e.g. EDGE_RAISED is 1 Or 4 = 5 and BF_RECT is 1 Or
    ''' 4 Or 2 Or 8 = &amp;HF, which means all four sides.
    ''' </summary>
    Public Const BF_LEFT = &H1
    Public Const BF_RIGHT = &H4
    Public Const BF_TOP = &H2
    Public Const BF_BOTTOM = &H8
    Public Const BDR_INNER = &HC
    Public Const BDR_OUTER = &H3
    Public Const BDR_RAISED = &H5
    Public Const BDR_RAISEDINNER = &H4
    Public Const BDR_RAISEDOUTER = &H1
    Public Const BDR_SUNKEN = &HA
    Public Const BDR_SUNKENOUTER = &H2
    Public Const BDR_SUNKENINNER = &H8
    Public Const EDGE_RAISED As Integer = BDR_RAISEDOUTER Or BDR_RAISEDINNER
    Public Const EDGE_ETCHED As Integer = BDR_SUNKENOUTER Or BDR_RAISEDINNER
    Public Const EDGE_BUMP As Integer = BDR_RAISEDOUTER Or BDR_SUNKENINNER
    Public Const EDGE_NONE As Short = 0
    Public Const EDGE_SUNKEN As Integer = BDR_SUNKENOUTER Or BDR_SUNKENINNER
    Public Const BF_RECT As Integer = BF_LEFT Or BF_RIGHT Or BF_TOP Or BF_BOTTOM

    Public Const IN_TYPE_CONNECTION As Short = 1
    Public Const IN_TYPE_VALUE As Short = 2
    Public Const IN_TYPE_EXP As Short = 3
    Public Const DATATYPE_BOOL As Short = 1
    Public Const DATATYPE_INT As Short = 2
    Public Const DATATYPE_REAL As Short = 3
    Public Const DATATYPE_TEXT As Short = 4

    Public Structure POINTAPI
        Dim X As Integer
        Dim Y As Integer
    End Structure

    Public Structure Size
        Dim cx As Integer
        Dim cy As Integer
    End Structure
    Public Structure SYSTEMTIME
        Dim wYear As Short
        Dim wMonth As Short
        Dim wDayOfWeek As Short
        Dim wDay As Short
        Dim wHour As Short
        Dim wMinute As Short
        Dim wSecond As Short
        Dim wMilliseconds As Short
    End Structure
    ''' <summary>
    ''' Only field order matters for the layout passed to the API, matching left, top, right,
    ''' bottom, so the renamed fields still line up with the Win32 rectangle.
    ''' </summary>
    Public Structure RECT
        Dim Left_Renamed As Integer
        Dim Top As Integer
        Dim Right_Renamed As Integer
        Dim Bottom As Integer
    End Structure

    Public Structure LOGFONT
        Dim lfHeight As Integer
        Dim lfWidth As Integer
        Dim lfEscapement As Integer
        Dim lfOrientation As Integer
        Dim lfWeight As Integer
        Dim lfItalic As Byte
        Dim lfUnderline As Byte
        Dim lfStrikeOut As Byte
        Dim lfCharSet As Byte
        Dim lfOutPrecision As Byte
        Dim lfClipPrecision As Byte
        Dim lfQuality As Byte
        Dim lfPitchAndFamily As Byte
        ''' <summary>
        ''' A structure's array field starts as Nothing, so Initialize must be called before the
        ''' face name is filled or the structure is passed to CreateFontIndirect; ReDim with
        ''' LF_FACESIZE as upper bound gives indices 0 to 32.
        ''' </summary>
        <VBFixedArray(LF_FACESIZE)> Public lfFaceName() As Byte
        Public Sub Initialize()
            ReDim lfFaceName(LF_FACESIZE)
        End Sub

    End Structure
    Public Structure TEXTMETRIC
        Dim tmHeight As Integer
        Dim tmAscent As Integer
        Dim tmDescent As Integer
        Dim tmInternalLeading As Integer
        Dim tmExternalLeading As Integer
        Dim tmAveCharWidth As Integer
        Dim tmMaxCharWidth As Integer
        Dim tmWeight As Integer
        Dim tmOverhang As Integer
        Dim tmDigitizedAspectX As Integer
        Dim tmDigitizedAspectY As Integer
        Dim tmFirstChar As Byte
        Dim tmLastChar As Byte
        Dim tmDefaultChar As Byte
        Dim tmBreakChar As Byte
        Dim tmItalic As Byte
        Dim tmUnderlined As Byte
        Dim tmStruckOut As Byte
        Dim tmPitchAndFamily As Byte
        Dim tmCharSet As Byte
    End Structure
    Public Structure LOGBRUSH
        Dim lbStyle As Integer
        Dim lbColor As Integer
        Dim lbHatch As Integer
    End Structure
    Public Structure WINDOWPOS
        Dim hWnd As Integer
        Dim hWndInsertAfter As Integer
        Dim X As Integer
        Dim Y As Integer
        Dim cx As Integer
        Dim cy As Integer
        Dim flags As Integer
    End Structure

    ''' <summary>
    ''' The brush and pen handles created by SetBackColorDC and SetPenDC, along with the objects
    ''' they displaced from the DC; a handle of zero means nothing is currently selected, and the
    ''' reset methods restore that state.
    ''' </summary>
    Public hBrushBackcolor As Integer
    Public hGlobalPen As Integer
    Public hOldPen As Integer
    Private hOldBrush As Integer

    Public usedlines As typUsedLines
''' <summary>
''' Shared store of cText objects keyed by the "R…", "PD…" and "PT…" strings built below; it is not
''' created in this module and must be set before any text method runs.
''' </summary>
Public colTexts As Collection
    ''' <summary>
    ''' Validates strVal for data type lDataType and, on success, writes the converted value to
    ''' vValue and returns True; on failure it returns False and may leave vValue unchanged. wtype
    ''' first picks how the raw text is treated, then lDataType picks the conversion, and a data
    ''' type not handled below returns False.
    ''' </summary>
    Public Function CheckValue(ByVal lDataType As Integer, ByVal strVal As String, ByRef vValue As Object, ByVal wtype As Integer) As Boolean


        ' lDataType enthält den DatenTyp der Input-Variablen z.B. 3 = Boolean

        ' strVal enthält den über die Tastatur eingegebenen Wert z.B. v1 oder false

        ' vValue enthält den entgültigen errechneten Wert des Eingabewertes, also den
        '        denn von einer Zuweisung für einen Input übrig bleibt, wenn der eingegebene
        '        Input gültig war, z.B. v1 -> 1 oder TRUE -> true

        ' blnValue: Falls der errechnete Input gültig ist, gibt die Funktion wahr zurück
        

        On Error Resume Next
        Dim blnValue As Boolean
        strVal = Trim$(strVal)
        ' wtype 2 takes the trimmed text unchanged and accepts it regardless of lDataType; wtype 3
        ' keeps the text as typed; any other wtype drops one leading "V" or "v", so "v12" is
        ' checked as "12".
        Select Case wtype
            Case 2
            vValue = strVal
            blnValue = True
            CheckValue = blnValue
            Exit Function

            Case 3
    
            Case Else
                If UCase$(Mid$(strVal, 1, 1)) = "V" Then
                    strVal = Mid$(strVal, 2)
                End If
        End Select

       
        Select Case lDataType

            Case 3 ' Boolean
                ' Accepts "true", "false" in any case, or any number; a number maps to True when
                ' CInt of it is non-zero. CInt rounds, so "2.5" gives 2 and True, while "0.4"
                ' gives 0 and False.
                If UCase$(strVal) = "FALSE" Or UCase$(strVal) = "TRUE" Or IsNumeric(strVal) Then
                    If UCase$(strVal) = "FALSE" Then
                        vValue = False
                        blnValue = True
                    ElseIf UCase$(strVal) = "TRUE" Then
                        vValue = True
                        blnValue = True
                    Else
                        If CInt(strVal) <> 0 Then
                            vValue = True
                        Else
                            vValue = False
                        End If
                        blnValue = True
                    End If
                End If
            Case 2 ' Integer
                If IsNumeric(strVal) Then
                    Dim intvalue As Integer
                    intvalue = CInt(strVal)
                    ' The Err check catches a CInt overflow that On Error Resume Next would
                    ' otherwise hide, and the range check keeps the value within 16 bits before
                    ' CShort. For example "v40000" becomes 40000, fails the range and returns
                    ' False, while "v12" stores the Short 12.
                    If Err.Number = 0 And intvalue >= -32768 And intvalue <= 32767 Then
                        vValue = CShort(intvalue)
                        blnValue = True
                    End If
                End If
            Case 1 ' Float
                ' Val only reads a dot as the decimal separator, so a comma is turned into a dot
                ' first: "1,5" gives 1.5 instead of 1. Val returns 0 for text that does not start
                ' with a number, and this branch still returns True.
                strVal = Replace(strVal, ",", ".")
                vValue = Val(strVal)
                blnValue = True

            Case 4 ' Text
                vValue = strVal
                blnValue = True


        End Select
        CheckValue = blnValue
    End Function
    ''' <summary>
    ''' Joins the five ids with underscores after an "R_" prefix, e.g. 1, 2, 3, 4, 5 gives
    ''' "R_1_2_3_4_5".
    ''' </summary>
    Public Function CreateConnectionTag(ByVal pId As Integer, ByVal bLID As Integer, ByVal mId As Integer, ByVal sId As Integer, ByVal iId As Integer) As String
        On Error Resume Next
        Dim strTag As String
        strTag = "R_" & pId & "_" & bLID & "_" & mId & "_" & sId & "_" & iId
        CreateConnectionTag = strTag
    End Function
    ''' <summary>
    ''' Fills r with BColor and, when Edge is non-zero, draws that edge style on all four sides. The
    ''' brush comes from SetBackColorDC and is released by ResetBackcolorDc only after FillRect,
    ''' since the reset deletes it.
    ''' </summary>
    Public Sub Draw_FilledRect(ByVal hdc As Integer, ByRef r As RECT, ByVal BColor As Integer, ByVal Edge As Integer)
        On Error Resume Next
        Dim lret As Integer, hbr As Integer
        hbr = SetBackColorDC(hdc, BColor)
        lret = FillRect(hdc, r, hbr)
        If Edge <> 0 Then
            lret = DrawEdge(hdc, r, Edge, BF_RECT)
        End If
        ResetBackcolorDc(hdc)
    End Sub
    ''' <summary>
    ''' Same fill and edge as Draw_FilledRect, then draws strText inside r with the DT_ flags in
    ''' Align. The text is drawn after the brush is reset, so it does not depend on the fill brush.
    ''' </summary>
    Public Sub Draw_FilledRectText(ByVal hdc As Integer, ByRef r As RECT, ByVal BColor As Integer, ByVal strText As String, ByVal Align As Integer, ByVal Edge As Object)
        On Error Resume Next
        Dim lret As Integer, hbr As Integer
        hbr = SetBackColorDC(hdc, BColor)
        lret = FillRect(hdc, r, hbr)
        If Edge <> 0 Then
            lret = DrawEdge(hdc, r, Edge, BF_RECT)
        End If
        ResetBackcolorDc(hdc)
        lret = DrawText(hdc, strText, Len(strText), r, Align)
    End Sub
    ''' <summary>
    ''' Builds a key from the most specific non-zero level and returns the stored text, or an empty
    ''' string when none is stored. A non-zero exp_id gives the full key with "." and exp_id
    ''' appended; otherwise each zero id drops the levels from there on, e.g. pg 1, bL_ID 2, mod_id
    ''' 3, Nr_ID 0 gives "R1_2_3", and DataType appears only when Nr_ID is non-zero.
    ''' </summary>
    Public Function GetObjectDescription(ByVal pg As Integer, ByVal bL_ID As Integer, ByVal mod_id As Integer, ByVal DataType As Integer, ByVal Nr_ID As Integer, ByVal exp_id As Integer, ByVal cu As cUnit) As String
        On Error Resume Next
        Dim strDesc As String = ""
        Dim strID As String
        If exp_id <> 0 Then
            strID = "R" & pg & "_" & bL_ID & "_" & mod_id & "_" & DataType & "_" & Nr_ID & "." & exp_id
        Else
            If Nr_ID Then
                strID = "R" & pg & "_" & bL_ID & "_" & mod_id & "_" & DataType & "_" & Nr_ID
            Else
                If mod_id Then
                    strID = "R" & pg & "_" & bL_ID & "_" & mod_id
                Else
                    If bL_ID Then
                        strID = "R" & pg & "_" & bL_ID
                    Else
                        strID = "R" & pg
                    End If
                End If
            End If
        End If
        ' The key scheme here must match SetObjectDescription exactly, or stored texts will not be
        ' found.
        If colTexts.Contains(strID) Then
                                Dim x As cText
            x = colTexts(strID)
            Dim st As String
                        st = x.Text
                        strDesc = st
        End If

        GetObjectDescription = strDesc
    End Function
    Public Function GetPacDescription(ByVal Media As String, ByVal PacName As String, _
                                      ByVal DataType As Integer, ByVal PacNr As Integer, _
                                      ByVal SigNr As Integer) As String

        On Error Resume Next
        Dim strDesc As String = ""
        Dim strID As String

        ' Null characters separate the parts, so fields such as Media and PacName cannot run
        ' together into a matching key as long as none of them holds a null character; the "PD"
        ' prefix keeps descriptions apart from the "PT" tag names of the same signal.
        strID = "PD" & vbNullChar & Media & vbNullChar & PacName & vbNullChar & _
                DataType & vbNullChar & PacNr & vbNullChar & SigNr
                       
                                
        If colTexts.Contains(strID) Then
            Dim x As cText
            x = colTexts(strID)

            Dim st As String
            st = x.Text
            strDesc = st
        End If

        GetPacDescription = strDesc

    End Function
    ''' <summary>
    ''' Chooses which stored text to return according to PacReferenceType: 0 returns the
    ''' description, 1 returns the tag name and 2 combines both. For any other value nothing is
    ''' looked up.
    ''' </summary>
    Public Function GetPacDescriptionValue(ByVal Media As String, ByVal PacName As String, _
                                      ByVal DataType As Integer, ByVal PacNr As Integer, _
                                      ByVal SigNr As Integer) As String

        On Error Resume Next
        Dim strDesc As String
        Dim strID As String

        strID = "PD" & vbNullChar & Media & vbNullChar & PacName & vbNullChar & _
                DataType & vbNullChar & PacNr & vbNullChar & SigNr

        Dim strTagName As String

        strTagName = "PT" & vbNullChar & Media & vbNullChar & PacName & vbNullChar & _
                DataType & vbNullChar & PacNr & vbNullChar & SigNr
        ' In case 2 a tag name comes first with the description in brackets, e.g. tag "T1" and
        ' description "Motor" give "T1 (Motor)"; with no tag name only the description is
        ' returned, and with a tag name but no description the result is "T1 ()".
        Select Case PacReferenceType

            Case 0
                If colTexts.Contains(strID) Then
                    Dim x As cText
                    x = colTexts(strID)

                    Dim st As String
                    st = x.Text
                    strDesc = st
                End If

            Case 1
                If colTexts.Contains(strTagName) Then
                    Dim x As cText
                    x = colTexts(strTagName)

                    Dim st As String
                    st = x.Text
                    strDesc = st
                End If
            Case 2
                Dim strDesc2 As String
                Dim strTagname2 As String
                If colTexts.Contains(strID) Then
                    Dim x As cText
                    x = colTexts(strID)

                    Dim st As String
                    st = x.Text
                    strDesc2 = st
                End If
                If colTexts.Contains(strTagName) Then
                    Dim x As cText
                    x = colTexts(strTagName)

                    Dim st As String
                    st = x.Text
                    strTagname2 = st
                End If
                If strTagname2 <> "" Then
                    strDesc = strTagname2
                End If
                If strDesc <> "" Then
                    strDesc = strDesc & " (" & strDesc2 & ")"
                Else
                    strDesc = strDesc2
                End If


        End Select
        GetPacDescriptionValue = strDesc

    End Function
    ''' <summary>
    ''' Reads the "PT" entry that SetPacTagName writes, using the same null-separated key as the
    ''' descriptions, and returns an empty string when none is stored.
    ''' </summary>
    Public Function GetPacTagName(ByVal Media As String, ByVal PacName As String, _
                                      ByVal DataType As Integer, ByVal PacNr As Integer, _
                                      ByVal SigNr As Integer) As String

        On Error Resume Next
        Dim strDesc As String = ""
        Dim strID As String

        strID = "PT" & vbNullChar & Media & vbNullChar & PacName & vbNullChar & _
                DataType & vbNullChar & PacNr & vbNullChar & SigNr

        If colTexts.Contains(strID) Then
            Dim x As cText
            x = colTexts(strID)

            Dim st As String
            st = x.Text
            strDesc = st
        End If

        GetPacTagName = strDesc

    End Function
    ''' <summary>
    ''' Stores Text under the same key GetObjectDescription builds, creating the cText entry on
    ''' first use and overwriting its text afterwards, so one key never holds two entries.
    ''' </summary>
    Public Sub SetObjectDescription(ByVal pg As Integer, ByVal bL_ID As Integer, ByVal mod_id As Integer, ByVal DataType As Integer, ByVal Nr_ID As Integer, ByVal exp_id As Integer, ByVal Text As String)
        On Error Resume Next
        Dim strID As String
        If exp_id <> 0 Then
            strID = "R" & pg & "_" & bL_ID & "_" & mod_id & "_" & DataType & "_" & Nr_ID & "." & exp_id
        Else
            If Nr_ID Then
                strID = "R" & pg & "_" & bL_ID & "_" & mod_id & "_" & DataType & "_" & Nr_ID
            Else
                If mod_id Then
                    strID = "R" & pg & "_" & bL_ID & "_" & mod_id
                Else
                    If bL_ID Then
                        strID = "R" & pg & "_" & bL_ID
                    Else
                        strID = "R" & pg
                    End If
                End If
            End If
        End If
        Dim ct As cText
        ' The key is kept in RefName as well as used as the collection key, so an entry can report
        ' the key it is filed under.
        If Not colTexts.Contains(strID) Then
            ct = New cText
            ct.RefName = strID
            colTexts.Add(ct, ct.RefName)
        Else
            ct = colTexts(strID)
        End If
        ct.Text = Text
    End Sub
    ''' <summary>
    ''' Create-or-update of a signal description under the "PD" key read by GetPacDescription and
    ''' GetPacDescriptionValue.
    ''' </summary>
    Public Sub SetPacDescription(ByVal Media As String, ByVal PacName As String, _
                                      ByVal DataType As Integer, ByVal PacNr As Integer, _
                                      ByVal SigNr As Integer, ByVal Text As String)
        On Error Resume Next
        Dim strID As String


        strID = "PD" & vbNullChar & Media & vbNullChar & PacName & vbNullChar & _
                DataType & vbNullChar & PacNr & vbNullChar & SigNr
        Dim ct As cText
        If Not colTexts.Contains(strID) Then
            ct = New cText
            ct.RefName = strID
            colTexts.Add(ct, ct.RefName)
        Else
            ct = colTexts(strID)
        End If
        ct.Text = Text
    End Sub

    ''' <summary>
    ''' Create-or-update of a signal tag name under the "PT" key read by GetPacTagName and by
    ''' GetPacDescriptionValue for reference types 1 and 2.
    ''' </summary>
    Public Sub SetPacTagName(ByVal Media As String, ByVal PacName As String, _
                                      ByVal DataType As Integer, ByVal PacNr As Integer, _
                                      ByVal SigNr As Integer, ByVal Text As String)
        On Error Resume Next
        Dim strID As String


        strID = "PT" & vbNullChar & Media & vbNullChar & PacName & vbNullChar & _
                DataType & vbNullChar & PacNr & vbNullChar & SigNr
        Dim ct As cText
        If Not colTexts.Contains(strID) Then
            ct = New cText
            ct.RefName = strID
            colTexts.Add(ct, ct.RefName)
        Else
            ct = colTexts(strID)
        End If

        ct.Text = Text
    End Sub

    ''' <summary>
    ''' Finds the program keyed "pa" plus pId, then its connection keyed SourceData, and removes the
    ''' TargetData entry from that connection's targets. When the program or the target is missing,
    ''' the error is swallowed and nothing changes.
    ''' </summary>
    Public Sub RemoveConnection(ByRef pId As Integer, ByVal SourceData As String, ByVal TargetData As String)
        On Error Resume Next
        Dim con As FirstGraph.cConnection
        Dim cp As FirstGraph.cProgram

        cp = CurrentUnit.Programs("pa" & pId)
        con = cp.Conns(SourceData)
        If Not (con Is Nothing) Then
            con.TargetConnections.Remove(TargetData)
        End If

    End Sub

    ''' <summary>
    ''' Puts the brush saved by SetBackColorDC back into the DC before deleting the created brush,
    ''' since a GDI object should not be deleted while it is selected. Zeroing the handle lets the
    ''' next SetBackColorDC create a new brush.
    ''' </summary>
    Public Sub ResetBackcolorDc(ByRef hdc As Object)
        On Error Resume Next
        SelectObject(hdc, hOldBrush)
        DeleteObject(hBrushBackcolor)
        hBrushBackcolor = 0
    End Sub

    Public Sub ResetPenDc(ByRef hdc As Object)
        On Error Resume Next
        SelectObject(hdc, hOldPen)
        DeleteObject(hGlobalPen)
        hGlobalPen = 0
    End Sub

    ''' <summary>
    ''' Creates a solid brush (lbStyle 0) of Color, selects it into hdc and returns it, remembering
    ''' the displaced brush for ResetBackcolorDc. When a brush is still held from an earlier call,
    ''' nothing is created or selected and 0 is returned, so calls must be paired with
    ''' ResetBackcolorDc.
    ''' </summary>
    Public Function SetBackColorDC(ByVal hdc As Integer, ByVal Color As Integer) As Integer
        ' Setzt die Backcolor des hdc auf eine bestimmte Farbe
        ' Bekommt die als Parameter hdc und Farbe.
        On Error Resume Next
        Dim hBrush As Integer
        If hBrushBackcolor = 0 Then
            Dim LB As LOGBRUSH
            LB.lbStyle = 0
            LB.lbColor = Color  ' Mask-Farbe (RGB)
            hBrushBackcolor = CreateBrushIndirect(LB)
            hBrush = hBrushBackcolor
            hOldBrush = SelectObject(hdc, hBrushBackcolor)
        End If
        SetBackColorDC = hBrush
    End Function

    ''' <summary>
    ''' Pen version of SetBackColorDC: creates a solid pen of LineWidth and Color, selects it and
    ''' returns it, or returns 0 without selecting anything while hGlobalPen is still set;
    ''' ResetPenDc must follow before a new pen can be made.
    ''' </summary>
    Public Function SetPenDC(ByVal hdc As Integer, ByVal Color As Integer, ByVal LineWidth As Integer) As Integer
        On Error Resume Next
        Dim hPen As Integer
        If hGlobalPen = 0 Then
            hGlobalPen = CreatePen(PS_SOLID, LineWidth, Color)
            hPen = hGlobalPen
            hOldPen = SelectObject(hdc, hGlobalPen)
        End If
        SetPenDC = hPen
    End Function
    Public Sub SortColumns(ByRef p As cPage)

    End Sub
End Module
