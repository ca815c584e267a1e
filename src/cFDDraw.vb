' Drives an interactive view of a drawing that modFDLib renders into a PictureBox. Init builds the
' child controls and timers, UpdateFDBytes loads the document bytes and sizes the page, and the
' Paint handler draws through DrawWindow, then outlines selected items and places log labels.
' Mouse presses only set flags; the 10 ms tmr tick routes them by LineMode to NormalHandler,
' LineHandler or TextHandler, which hit-test with FD_Click at coordinates converted by GetXY.
' Results leave the class as events rather than as direct edits to mProg. FitToPage scales the
' whole drawing into the client area; otherwise scrollbar offsets shift it unscaled.
Option Compare Text
Option Strict Off
Option Explicit On

Imports FirstGraph.modDraw
Imports FirstGraph.modFD
Imports FirstGraph.modFDLib
Imports FirstGraph.modLog
Imports FirstGraph.modMain
Imports System.Resources

''' <summary>
''' Call order the code relies on: Init creates pct and the scrollbars, then UpdateFDBytes uses
''' pct's handle and sets Started to 1. Until then the mouse handlers and RedrawWindow2 return
''' early. Dispose stops both timers and removes the controls again.
''' </summary>
Friend Class cFDDraw
    ''' <summary>
    ''' Stays 0 until UpdateFDBytes sets it to 1; NormalHandler, pct_MouseDown and RedrawWindow2 do
    ''' nothing while it is 0.
    ''' </summary>
    Private Started As Integer
    ''' <summary>
    ''' Filled from GetDrawingSize in UpdateFDBytes and used as the drawing's full extent by GetXY,
    ''' ScaleXY, ScaleXY2, RedrawFromFit and the scrollbar ranges.
    ''' </summary>
    Private DrawingSizeX As Integer 'Size of Drawing
    Private DrawingSizeY As Integer
    ''' <summary>
    ''' Set to True on every load and toggled by a right click on empty drawing area; it selects
    ''' both the paint call and the coordinate mapping.
    ''' </summary>
    Public FitToPage As Boolean
    ''' <summary>
    ''' Last client point passed to RedrawFromFit, which RedrawFromLast replays to centre the view
    ''' on the same spot again.
    ''' </summary>
    Public LastX As Single
    Public LastY As Single
    ''' <summary>
    ''' Set from the scrollbar values and by RedrawFromFit. GetXY adds them and ScaleXY/ScaleXY2
    ''' subtract them, so drawing coordinate = client coordinate + offset.
    ''' </summary>
    Private OffsetX As Single 'Used when if not fit to page
    Private OffsetY As Single
    Private LastOffsetX As Single 'offset before resize
    Private LastOffsetY As Single
    ''' <summary>
    ''' Passed through to every modLog call as the identifier for this view's log entries.
    ''' </summary>
    Public Host As String
    ''' <summary>
    ''' Set first thing in Dispose; both timer ticks test it before touching any control.
    ''' </summary>
    Private IsDisposed As Boolean

    ''' <summary>
    ''' RedrawFromFit sets it while writing scrv and then scrH. Without it, the first write would
    ''' fire scrv_ValueChanged, which copies the old scrH.Value into OffsetX and overwrites the
    ''' value just computed.
    ''' </summary>
    Private InR As Boolean 'Flag used to block changing while reading pos

    ''' <summary>
    ''' Captured in pct_MouseDown. ShiftDown is cleared again at the end of every tmr tick, so it
    ''' only applies to the click being processed.
    ''' </summary>
    Private ShiftDown As Boolean
    Private RightMouseButton As Boolean

    ''' <summary>
    ''' Owner form for the log curve window opened from NormalHandler; Dispose also removes controls
    ''' from it.
    ''' </summary>
    Public frm As Form

    ''' <summary>
    ''' Host box handed to Init; it holds pct and the three scrollbars, and its Resize event lays
    ''' them out.
    ''' </summary>
    Public WithEvents Container As PictureBox
    ''' <summary>
    ''' Drawing surface that Init creates inside Container; lbl, lbl2, txtEdit and LogLabels(1) are
    ''' its children, so they float over the drawing.
    ''' </summary>
    Public WithEvents pct As PictureBox
    Public WithEvents scrH As HScrollBar
    Public WithEvents scrv As VScrollBar
    ''' <summary>
    ''' Page selector: its Value is the page number handed to DrawWindow and GetPage; UpdateFDBytes
    ''' sets its range to start at 2.
    ''' </summary>
    Public WithEvents scrPage As HScrollBar
    ''' <summary>
    ''' Runs every 10 ms and is also called directly by the mouse handlers; it is the single place
    ''' where clicks are processed.
    ''' </summary>
    Public WithEvents tmr As Timer
    ''' <summary>
    ''' Runs every 50 ms and repaints log labels only when modLog.LogVersion has changed.
    ''' </summary>
    Private WithEvents tmrLog As Timer
    ''' <summary>
    ''' lbl highlights the pin under the cursor in line mode; lbl2 carries the start pin's text
    ''' while a connection is being drawn.
    ''' </summary>
    Public WithEvents lbl As Label
    Public WithEvents lbl2 As Label
    ''' <summary>
    ''' Only index 1 is ever created (in Init).
    ''' </summary>
    Private LogLabels(10) As Label
    ''' <summary>
    ''' Inline editor for text mode. Its Tag holds the value it was opened with, and a commit is
    ''' raised only when the text differs from it, compared case-insensitively.
    ''' </summary>
    Public WithEvents txtEdit As TextBox
    ''' <summary>
    ''' Becomes True on the first UpdateFDBytes. Later loads and Dispose call Close_Windows first
    ''' when it is set.
    ''' </summary>
    Public IsInitated As Boolean

    ''' <summary>
    ''' Raised by NormalHandler after a module or block is selected or deselected; dbl is True when
    ''' a double click arrived before the tick ran.
    ''' </summary>
    Public Event ModClicked(ByVal BlockID As Integer, ByVal ModID As Integer, ByVal OutNr As Integer, ByVal Expnr As Integer, ByVal Mnemo As Integer, ByVal dbl As Boolean)
    Public Event ModDBLClicked(ByVal BlockID As Integer, ByVal ModID As Integer)
    ''' <summary>
    ''' Raised from pct_MouseDown for a right click (without Shift) on anything GetModuleClicked
    ''' accepts.
    ''' </summary>
    Public Event ModClicked_Right(ByVal BlockID As Integer, ByVal ModID As Integer, ByVal eventArgs As MouseEventArgs)
    Public mProg As cProgram
    Public cu As cUnit
    ''' <summary>
    ''' Keyed "ma" &amp; module ID for modules. NormalHandler keeps it to either one block or
    ''' modules of a single block, and every member has Selected = True.
    ''' </summary>
    Public ColSelected As Collection
    Public BlockSel As Integer
    Public Mode As Integer
    Private WithEvents o As cLine2

    ''' <summary>
    ''' Start pin of a connection, captured on the first click in LineHandler. These are Byte, so
    ''' only IDs 0 to 255 fit.
    ''' </summary>
    Dim S_Bl As Byte
    Dim S_Mod As Byte
    Dim S_NR As Byte
    Dim S_EXP As Byte
    Dim S_DTYPE As Byte
    Dim S_TYPE As Byte
    Private ConnectionStarted As Boolean
    ''' <summary>
    ''' LineHandler orders the arguments so that the end whose wire type is 1 always comes first,
    ''' whichever end was clicked first.
    ''' </summary>
    Public Event NewConnectionLine(ByVal sbl As Byte, ByVal smd As Byte, ByVal snr As Byte, ByVal sexp As Byte, ByVal ebl As Byte, ByVal emd As Byte, ByVal enr As Byte, ByVal eEXP As Byte, ByVal DType As Byte)
    Public Event TextClick(ByVal BlockID As Integer, ByVal ModID As Integer, ByVal ExpId As Integer, ByVal wtype As Integer, ByVal DType As Integer)
    ''' <summary>
    ''' Raised when txtEdit is committed (by Enter or by clicking elsewhere in text mode) with text
    ''' that differs from its Tag.
    ''' </summary>
    Public Event NewValueModule(ByVal BlockID As Integer, ByVal ModID As Integer, ByVal wtype As Integer, ByVal WireNr As Integer, ByVal strText As String)
    ''' <summary>
    ''' Raised in normal mode for an unlocked click on a wire of type 1 whose FixType is 0.
    ''' </summary>
    Public Event ConnectedWireClick(ByRef md As cModule, ByRef f As cWire)
    ''' <summary>
    ''' Raised in text mode when text of wire type 6 is clicked, with the page currently shown.
    ''' </summary>
    Public Event FunctionTextClick(ByRef p As cPage)
    ''' <summary>
    ''' Holds one of the MODE_ constants. SetMode writes 0, 1 or 3; LineHandler alone switches
    ''' between 1 and 2.
    ''' </summary>
    Public LineMode As Integer
    ''' <summary>
    ''' Wire type and data type of the last hit; LineHandler uses them to check that a connection's
    ''' end matches its start.
    ''' </summary>
    Private LastWTYPE As Integer
    Private LastDtype As Integer
    Private LastNr As Integer
    Private LastExpNr As Integer
    ''' <summary>
    ''' Values for LineMode: normal selection, waiting for a line's first pin, waiting for its
    ''' second pin, and text editing.
    ''' </summary>
    Const MODE_NORMAL As Integer = 0
    Const MODE_LINE_START As Integer = 1
    Const MODE_LINE_DRAWING As Integer = 2
    Const MODE_TEXT As Integer = 3

    ''' <summary>
    ''' Set by the mouse handlers and consumed by the next tmr tick, which clears both at its end so
    ''' each click is handled once.
    ''' </summary>
    Private IsClicked As Boolean
    Private IsDblClicked As Boolean
    ''' <summary>
    ''' Scaled height of the field last opened in txtEdit, set in TextHandler3.
    ''' </summary>
    Private LastTextHeight As Single
    Private mMouseButton As Integer
    Public Event PageDblClick(ByVal p As cPage)
    ''' <summary>
    ''' Drawing coordinates remembered by TextHandler2 so a later call with blnNew False hits the
    ''' same spot again.
    ''' </summary>
    Private OldXL As Integer
    Private OldYL As Integer
    ''' <summary>
    ''' Set after scrolling or toggling the zoom, so the next text-mode tick repositions the open
    ''' editor instead of treating the tick as a click.
    ''' </summary>
    Private blnRedrawtxtEdit As Boolean
    ''' <summary>
    ''' The hit last opened in txtEdit, stored in drawing coordinates. It supplies the IDs for
    ''' NewValueModule and the starting point for Enter navigation, and FD_GetInfo re-reads it after
    ''' scrolling.
    ''' </summary>
    Private LastMODINfo As FDClickRet
    Public colLogLabels As Collection
    ''' <summary>
    ''' Set to True when Enter is pressed in txtEdit; nothing in this class clears it.
    ''' </summary>
    Public HasEdit As Boolean
    ''' <summary>
    ''' Rebuilt by RedrawSelected and RedrawSelected2 on each call and read by CheckLogLabels to
    ''' decide which log labels belong on the page.
    ''' </summary>
    Private LogInfo As typLoginfo
    Private oLabel As cLabel
    ''' <summary>
    ''' True from construction. While set, line mode does nothing, normal-mode clicks on wires of
    ''' type 1 and 2 are ignored, and text mode only opens wire types 2 and 6.
    ''' </summary>
    Public Locked As Boolean
    Public ScaleFactor As Integer

    ''' <summary>
    ''' modvect is indexed by module ID (0 to 255) and flags the modules found on the page just
    ''' painted; CurrentBlockID is the block of the last entry scanned.
    ''' </summary>
    Private Structure typLoginfo
        Dim CurrentBlockID As Integer
        Dim CurrentProgID As Integer
        Dim modvect() As Boolean
    End Structure

    ''' <summary>
    ''' Gives each log entry of the current program, block and flagged module a fresh cLabel
    ''' positioned on its wire, and drops the label of every other entry. It depends on LogInfo,
    ''' which RedrawSelected2 rebuilds just before this is called during paint.
    ''' </summary>
    Private Sub CheckLogLabels(ByRef pct As System.Windows.Forms.PictureBox)
        Dim l As cLogValue
        Dim FDClick As New FDClickRet

        On Error Resume Next

        For Each l In modLog.LogCollection
            With l
                If .BlockID = LogInfo.CurrentBlockID And .ProgID = LogInfo.CurrentProgID And LogInfo.modvect(.ModID) Then
                    .oLabel = New cLabel
                    .oLabel.pct = pct

                    FDClick.BlockID = .BlockID
                    FDClick.ModID = .ModID
                    FDClick.lModID = .ModID
                    FDClick.loutid = .OutId
                    FDClick.lexpID = .ExpId
                    ' The log stores data types one lower than the drawing library reports
                    ' (NormalHandler passes r.DType - 1), so 1 is added back: a wire of DType 3 is
                    ' logged as 2 and looked up here as 3.
                    FDClick.DType = .DType + 1

                    ' Wire type 2 together with the IDs asks FD_GetInfo for that field's rectangle
                    ' in drawing coordinates; a result of 1 means it was found.
                    FDClick.wtype = 2
                    Dim res As Integer = modFDLib.FD_GetInfo(FDClick)

                    If res = 1 Then
                        ScaleLogLabel(FDClick.r.Left_Renamed, FDClick.r.Top, FDClick.r.Right_Renamed, FDClick.r.Bottom, .oLabel)
                    End If
                Else
                    ' Entries not on the shown page lose their label, so UpdateLogLabels has
                    ' nothing to draw for them.
                    l.oLabel = Nothing
                End If
            End With
        Next
    End Sub
    ''' <summary>
    ''' Replaces the shared log collection with an empty one, hands it to SendLogCollection, drops
    ''' the labels and repaints. LogVersion is bumped last so the next tmrLog tick sees a change and
    ''' runs UpdateLogLabels.
    ''' </summary>
    Public Sub ClearLogs()
        Dim l As cLogValue

        On Error Resume Next

        modLog.LogCollection = Nothing
        modLog.LogCollection = New Collection

        modLog.SendLogCollection(Host)
        CheckLogLabels(pct)

        RedrawWindow()

        modLog.LogVersion += 1
    End Sub
    ''' <summary>
    ''' Clears Selected on every member and then swaps in a new collection. It does not repaint;
    ''' DeselectAndRedraw adds that.
    ''' </summary>
    Public Sub DeselectAll()
        Dim md As cModule

        On Error Resume Next

        For Each md In ColSelected
            md.Selected = False
        Next
        ColSelected = Nothing
        ColSelected = New Collection
    End Sub
    Public Sub DeselectAndRedraw()
        DeselectAll()
        RedrawWindow()
    End Sub
    ''' <summary>
    ''' Looks up the page for the current scrPage value and the given unit.
    ''' </summary>
    Public Function GetCurrentPage(ByVal cu As cUnit) As cPage
        On Error Resume Next

        GetCurrentPage = mProg.oProgramPages.GetPage(PageNr, cu)
    End Function
    ''' <summary>
    ''' Copies the drawing rectangle into a RECT, converts it to client coordinates with ScaleXY2
    ''' (which also resets pct's font size), then moves the label there.
    ''' </summary>
    Sub ScaleLogLabel(ByRef Left_Renamed As Integer, ByRef Top As Integer, ByRef Right_Renamed As Integer, ByRef Bottom As Integer, ByRef l As cLabel)
        On Error Resume Next

        Dim r As modDraw.RECT
        r.Left_Renamed = Left_Renamed
        r.Top = Top
        r.Right_Renamed = Right_Renamed
        r.Bottom = Bottom
        ScaleXY2(r)
        l.SetNewPos(r.Left_Renamed, r.Top, r.Right_Renamed, r.Bottom, 10, pct)
    End Sub

    ''' <summary>
    ''' Converts a pct client point to drawing coordinates, the inverse of ScaleXY. Fit example:
    ''' DrawingSizeX 2000, client width 500, X 100 gives 400. Scroll example: OffsetX 300, X 100
    ''' gives 400. The Single result is rounded to nearest, ties to even, when assigned to the
    ''' Integer outputs.
    ''' </summary>
    Public Sub GetXY(ByVal X As Single, ByVal Y As Single, ByRef xret As Integer, ByRef yret As Integer)
        On Error Resume Next

        If FitToPage Then
            X = (DrawingSizeX / pct.ClientRectangle.Width * X)
            Y = (DrawingSizeY / pct.ClientRectangle.Height * Y)
        Else
            X = X + OffsetX
            Y = Y + OffsetY
        End If

        xret = X
        yret = Y
    End Sub

    ''' <summary>
    ''' Handle of pct when the cursor is over pct and over none of its visible child controls,
    ''' otherwise 0: what user32 WindowFromPoint gave the handlers, which Mono lacks.
    ''' </summary>
    Private Function WindowFromCursor() As Integer
        ' Control.MousePosition is in screen coordinates; the hit test needs pct client
        ' coordinates.
        Dim pt As Point = pct.PointToClient(Control.MousePosition)
        If pct.ClientRectangle.Contains(pt) AndAlso pct.GetChildAtPoint(pt, GetChildAtPointSkip.Invisible) Is Nothing Then Return pct.Handle.ToInt32
        Return 0
    End Function

    ''' <summary>
    ''' Finds the page holding the given program, block and module and sets PageNr. The setter
    ''' clamps the number and moves scrPage, whose ValueChanged handler repaints.
    ''' </summary>
    Public Function GotoPage(ByVal ProgID As Byte, ByVal BlockID As Byte, ByVal ModuleID As Byte)
        On Error Resume Next

        Dim p As Integer = mProg.oProgramPages.FindPageNr(ProgID, BlockID, ModuleID)
        PageNr = p
    End Function

    ''' <summary>
    ''' Runs on every tick in both line modes, so the hover label follows the mouse even without a
    ''' click. It is a two-click state machine: a click on a pin of type 1 or 2 in MODE_LINE_START
    ''' records the start and enters MODE_LINE_DRAWING; a click on a matching opposite pin raises
    ''' NewConnectionLine and returns to MODE_LINE_START; a click on nothing cancels.
    ''' </summary>
    Private Sub LineHandler()
        Dim p As modDraw.POINTAPI 'get cursor pos
        Dim X, Y As Single
        Dim mNR As Integer
        Dim Wtype As Integer
        Dim XL, YL As Integer
        Dim blnIsClicked As Boolean
        Dim r As FDClickRet
        Dim l As Integer
        Dim blnOK As Boolean
        Dim wDType As Integer
        Dim md As cModule

        On Error Resume Next

        ' Copied and cleared at once, so a click is consumed by this call even though tmr_Tick
        ' clears the flag again later.
        blnIsClicked = IsClicked
        IsClicked = False
        p.X = Control.MousePosition.X : p.Y = Control.MousePosition.Y
        Dim wHandle As Integer = WindowFromCursor()

        If wHandle <> pct.Handle.ToInt32 Then
        End If
        p.X = pct.PointToClient(Control.MousePosition).X : p.Y = pct.PointToClient(Control.MousePosition).Y
        X = p.X
        Y = p.Y
        ' While drawing, lbl2 trails the cursor: by default its right edge sits at the cursor and
        ' it is vertically centred on it.
        If LineMode = MODE_LINE_DRAWING Then
            Dim newX As Integer = X - lbl2.Width
            Dim newy As Integer = Y - lbl2.Height / 2

            ' When a pin is hovered, lbl2 snaps beside the hover label instead: to its left if the
            ' start pin had wire type 2, otherwise to its right.
            If lbl.Visible = True Then
                If LastWTYPE = 2 Then
                    newX = lbl.Left - lbl2.Width
                    newy = lbl.Top
                Else
                    newX = lbl.Left + lbl.Width
                    newy = lbl.Top
                End If
            End If

            ' Positions and visibility are assigned only when they change, so a still mouse leaves
            ' the labels untouched on each 10 ms tick.
            If newX <> lbl2.Left Then
                lbl2.Left = newX
            End If
            If newy <> lbl2.Top Then
                lbl2.Top = newy
            End If
            If lbl2.Visible = False Then
                lbl2.Visible = True
            End If
        End If

        Dim XL2, YL2 As Integer
        GetXY(X, Y, XL, YL)

        ' A nonzero result means something was hit and r now describes it: IDs, wire type, data
        ' type and rectangle in drawing coordinates.
        l = modFDLib.FD_Click(XL, YL, r)
        If l Then
            mNR = r.Mnemo
            Wtype = r.wtype
            wDType = r.DType
            Select Case LineMode
                Case MODE_LINE_START
                    If lbl2.Visible = True Then lbl2.Visible = False

                    ' Only wire types 1 and 2 can start a line; blnOK also turns on the hover
                    ' label further down.
                    If Wtype = 1 Or Wtype = 2 Then
                        blnOK = True
                    End If

                    If blnIsClicked And blnOK Then
                        LineMode = MODE_LINE_DRAWING
                        LastWTYPE = Wtype
                        LastDtype = wDType

                        lbl2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
                        lbl2.ForeColor = System.Drawing.Color.Black

                        ' ModID 0 means the block itself was hit. Blocks are keyed "b1" & ID in
                        ' mProg.Blocks, and modules "ma" & ID inside their block.
                        If r.ModID <> 0 Then
                            md = mProg.Blocks("b1" & r.BlockID).Modules("ma" & r.ModID)
                            If md Is Nothing = False Then
                                If Wtype = 2 Then
                                    ' A type 2 pin on a module of ModType 72 or 53 cannot start a
                                    ' line, so the mode is reset before anything is recorded.
                                    If md.ModType = 72 Or md.ModType = 53 Then
                                        LineMode = MODE_LINE_START
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Else
                            md = mProg.Blocks("b1" & r.BlockID)
                        End If
                        Dim wtxt As String

                        lbl.Height = pct.CreateGraphics.MeasureString("W", pct.Font).Height

                        wtxt = md.GetModuleText(r.wtype, r.DType, r.loutid, r.lexpID)
                        ' The start label reads as the upper-cased "(name id)" prefix followed by
                        ' the wire text, and lbl2 is sized to fit that text in pct's current font.
                        wtxt = UCase("(" & md.ModName & " " & md.ModID & ")") & wtxt
                        lbl2.Text = wtxt


                        lbl2.Width = pct.CreateGraphics.MeasureString(wtxt, pct.Font).Width
                        lbl2.Height = pct.CreateGraphics.MeasureString(wtxt, pct.Font).Height


                        lbl2.Left = X - lbl2.Width
                        lbl2.Top = Y - lbl2.Height / 2
                        lbl2.Visible = True
                        ' Top ends at the cursor's Y; the next tick in drawing mode recentres it.
                        lbl2.Top = Y

                        ' The start pin is stored here and read back when the second click
                        ' completes the connection.
                        S_Bl = r.BlockID
                        S_Mod = r.ModID
                        S_NR = r.loutid
                        S_EXP = r.lexpID
                        S_TYPE = r.wtype
                        S_DTYPE = r.DType

                    End If

                Case MODE_LINE_DRAWING
                    ' The end must carry the same data type as the start and the other wire type.
                    ' Example: start wire type 1, DType 2, then a click on a wire type 2, DType 2
                    ' raises the event with the start's IDs first.
                    If wDType = LastDtype And (Wtype = 1 Or Wtype = 2) Then
                        If Wtype <> LastWTYPE Then
                            blnOK = True
                            If blnIsClicked Then
                                Dim ebl, emd, enr, eexp, eType, eDType As Byte
                                ebl = r.BlockID
                                emd = r.ModID
                                enr = r.loutid
                                eexp = r.lexpID
                                eType = r.wtype
                                eDType = r.DType
                                If S_TYPE = 1 Then
                                    RaiseEvent NewConnectionLine(S_Bl, S_Mod, S_NR, S_EXP, ebl, emd, enr, eexp, eDType)
                                Else
                                    RaiseEvent NewConnectionLine(ebl, emd, enr, eexp, S_Bl, S_Mod, S_NR, S_EXP, S_DTYPE)
                                End If

                                ' After a connection the machine goes back to waiting for a new
                                ' first pin.
                                LineMode = MODE_LINE_START
                                lbl2.Visible = False
                            End If
                        End If
                    End If
            End Select
        End If


        ' Hover label: placed over the hit rectangle converted to client coordinates, coloured by
        ' data type (1 lime, 2 yellow, 3 blue with white text; any other DType keeps the previous
        ' colours), and filled with the wire's text.
        If blnOK Then
            If Wtype = 2 Then
                If md Is Nothing Then
                    If r.ModID <> 0 Then
                        md = mProg.Blocks("b1" & r.BlockID).Modules("ma" & r.ModID)
                    End If
                End If

                If md Is Nothing = False Then
                    ' Type 2 pins of modules with ModType 72 or 53 get no hover label, matching
                    ' the rule that stops them starting a line.
                    If md.ModType = 72 Or md.ModType = 53 Then
                        lbl.Visible = False
                        Exit Sub
                    End If
                End If
            End If
            ScaleXY2(r.r)
            If lbl.Left <> r.r.Left_Renamed Then
                lbl.Left = r.r.Left_Renamed
            End If
            If lbl.Top <> r.r.Top Then
                lbl.Top = r.r.Top
            End If

            If lbl.Width <> (r.r.Right_Renamed - r.r.Left_Renamed) Then
                lbl.Width = r.r.Right_Renamed - r.r.Left_Renamed
            End If
            If lbl.Height <> (r.r.Bottom - r.r.Top) Then
                lbl.Height = r.r.Bottom - r.r.Top
            End If


            If lbl.Visible = False Then
                lbl.Visible = True
            End If
            Dim wText As String

            Select Case wDType
                Case 3
                    If lbl.BackColor <> Color.Blue Then
                        lbl.BackColor = Color.Blue
                    End If
                    If lbl.ForeColor <> Color.White Then
                        lbl.ForeColor = Color.White
                    End If
                Case 1
                    If lbl.BackColor <> Color.Lime Then
                        lbl.BackColor = Color.Lime
                    End If
                    If lbl.ForeColor <> Color.Black Then
                        lbl.ForeColor = Color.Black
                    End If
                Case 2
                    If lbl.BackColor <> Color.Yellow Then
                        lbl.BackColor = Color.Yellow
                    End If
                    If lbl.ForeColor <> Color.Black Then
                        lbl.ForeColor = Color.Black
                    End If

            End Select


            ' Fetched again because md may still be unset here; the block itself supplies the text
            ' when ModID is 0.
            If r.ModID <> 0 Then
                md = mProg.Blocks("b1" & r.BlockID).Modules("ma" & r.ModID)
            Else
                md = mProg.Blocks("b1" & r.BlockID)
            End If
            wText = md.GetModuleText(r.wtype, r.DType, r.loutid, r.lexpID)
            If lbl.Text <> wText Then
                lbl.Text = wText
            End If
        Else
            ' Nothing under the cursor: the hover label goes, and a click on empty area cancels
            ' any line in progress.
            If lbl.Visible Then
                lbl.Visible = False
            End If
            If blnIsClicked Then
                If lbl2.Visible = True Then lbl2.Visible = False
                LineMode = MODE_LINE_START
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handles one pending click in normal mode, choosing by the hit's wire type. While unlocked,
    ''' type 1 raises ConnectedWireClick and type 2 records a log entry, opening the curve window
    ''' when Shift is held. Types 3 and 4 toggle selection even when locked, and a miss clears the
    ''' selection.
    ''' </summary>
    Private Sub NormalHandler()
        Dim p As modDraw.POINTAPI 'get cursor pos
        Dim X As Integer
        Dim Y As Integer
        Dim X1 As Integer
        Dim Y1 As Integer
        Dim l As Integer
        Dim r As FDClickRet
        Dim md As cModule
        Dim md2 As cModule
        Dim bl As cModule
        Dim X2 As Single, Y2 As Single
        Dim blnAction As Boolean
        Dim n As String
        Dim nR As String
        Dim WireR As cWire

        On Error Resume Next

        If Started = 0 Then Exit Sub

        p.X = Control.MousePosition.X : p.Y = Control.MousePosition.Y
        Dim wHandle As Integer = WindowFromCursor()

        ' WindowFromCursor returns 0 when a visible child of pct is under the cursor, so such
        ' clicks are ignored.
        If wHandle <> pct.Handle.ToInt32 Then
            Exit Sub
        End If

        p.X = pct.PointToClient(Control.MousePosition).X : p.Y = pct.PointToClient(Control.MousePosition).Y
        X2 = p.X
        Y2 = p.Y
        GetXY(X2, Y2, X1, Y1)
        r.wtype = 0
        l = modFDLib.FD_Click(X1, Y1, r)
        If Locked = False Then
            If l <> 0 And r.wtype = 1 Then

                If mProg.Blocks.Contains("b1" & r.BlockID) Then
                    bl = mProg.Blocks("b1" & r.BlockID)
                End If

                If bl Is Nothing Then Exit Sub

                ' A nonzero ModID selects that module inside the block; zero means the click was
                ' on the block itself.
                If r.ModID Then
                    If bl.Modules.Contains("ma" & r.ModID) Then
                        md = bl.Modules("ma" & r.ModID)

                    End If
                    If md Is Nothing Then Exit Sub
                Else
                    md = bl
                End If

                WireR = md.GetWireF(r.wtype, r.DType, r.loutid, r.lexpID)
                ' Only wires with FixType 0 are reported to the host.
                If WireR.FixType = 0 Then
                    RaiseEvent ConnectedWireClick(md, WireR)
                End If

                Exit Sub
            ElseIf l <> 0 And r.wtype = 2 Then

                If mProg.Blocks.Contains("b1" & r.BlockID) Then
                    bl = mProg.Blocks("b1" & r.BlockID)
                End If

                If bl Is Nothing Then Exit Sub

                If r.ModID Then
                    If bl.Modules.Contains("ma" & r.ModID) Then
                        md = bl.Modules("ma" & r.ModID)
                    End If
                Else
                    md = bl
                End If

                If md Is Nothing = False Then
                    If md.ModType = 72 Or md.ModType = 53 Then
                        Exit Sub
                    End If
                End If
                ' Logged with DType - 1; CheckLogLabels adds the 1 back when it looks the wire up
                ' again.
                modLog.CheckLog(r.DType - 1, mProg.nr, r.BlockID, r.ModID, r.loutid, r.lexpID, Host, "")

                Dim locl As cLogValue = GetLogObject(r.DType - 1, mProg.nr, r.BlockID, r.ModID, r.loutid, r.lexpID, Host, "")
                If locl Is Nothing Then
                    'Wire Not defined
                End If
                ' Shift click: makes sure a log object exists, then opens a curve window titled
                ' with the upper-cased module and wire names. Example: module "add", wire text
                ' "in1" gives "(ADD.IN1) " followed by the object description.
                If ShiftDown Then
                    locl = GetLogObject(r.DType - 1, mProg.nr, r.BlockID, r.ModID, r.loutid, r.lexpID, Host, "")
                    If locl Is Nothing Then
                        modLog.CheckLog(r.DType - 1, mProg.nr, r.BlockID, r.ModID, r.loutid, r.lexpID, Host, "")
                        locl = GetLogObject(r.DType - 1, mProg.nr, r.BlockID, r.ModID, r.loutid, r.lexpID, Host, "")
                    End If

                    If locl Is Nothing = False Then
                        Dim FLC As New fLogCurve

                        Dim cmod As cModel = Nothing

                        'Only for cmd gen BAT
                        If md.ModType = 189 Then

                            Dim mid As String

                            ' The value read here is used as a key into
                            ' CurrentUnit.Modelica.colModels; when the key is absent, cmod stays
                            ' Nothing and GetWireText receives Nothing.
                            mid = md.GetModuleValue(3, 4, 2, 0)
                            cmod = Nothing

                            If CurrentUnit.Modelica.colModels.Contains(mid) Then
                                cmod = CurrentUnit.Modelica.colModels(mid)
                            End If
                        End If
                        Dim nn As String = md.GetWireText(r.wtype, r.DType, r.loutid, r.lexpID, cmod)
                        n = GetObjectDescription(mProg.nr, r.BlockID, r.ModID, r.DType, r.loutid, r.lexpID, Nothing)

                        locl.Text = "(" & UCase(md.ModName) & "." & UCase(nn) & ") " & n

                        FLC.ShowWindow(locl, frm)
                    End If
                End If
                ' Labels are rebuilt and LogVersion bumped so the next tmrLog tick refreshes them;
                ' Refresh repaints at once.
                CheckLogLabels(pct)
                modLog.LogVersion += 1
                pct.Refresh()

                Exit Sub

            End If
        End If
        ' Selection path for wire types 3 and 4. A hit on block 0 clears the selection and stops
        ' there.
        If l <> 0 And (r.wtype = 4 Or r.wtype = 3) Then
            If r.BlockID = 0 Then
                DeselectAll()
                Exit Sub
            End If
            If mProg.Blocks.Contains("b1" & r.BlockID) Then
                bl = mProg.Blocks("b1" & r.BlockID)
            End If

            If bl Is Nothing Then
                Exit Sub
            End If

            If r.ModID Then
                If bl.Modules.Contains("ma" & r.ModID) Then
                    md = bl.Modules("ma" & r.ModID)
                End If
                If md Is Nothing Then
                    Exit Sub
                End If
            Else
                md = bl
            End If
            ' Keeps the selection homogeneous: it is cleared first when either the new item or the
            ' first selected item is a block, or when the new module lies in a different block.
            ' Example: module 5 of block 2 is selected, then a click on module 7 of block 3 leaves
            ' only module 7 selected.
            If ColSelected.Count > 0 Then
                If md.IsBlock Or ColSelected(1).IsBlock Then
                    DeselectAll()
                Else

                    If ColSelected(1).BlockID <> bl.BlockID Then
                        DeselectAll()
                    End If
                End If
            End If
            ' A click toggles the item: an unselected item is added with Selected set, a selected
            ' one is removed and cleared.
            If Not md.Selected Then
                md.Selected = True
                blnAction = True
                If Not md.IsBlock Then
                    ColSelected.Add(md, "ma" & r.ModID)
                Else
                    ColSelected.Add(md, "b1" & r.ModID)
                End If
            Else
                If Not md.IsBlock Then
                    ColSelected.Remove("ma" & r.ModID)
                Else
                    ColSelected.Remove("b1" & r.ModID)
                End If
                md.Selected = False
                blnAction = True

            End If

            ' Raised after the toggle, so handlers see the updated selection.
            RaiseEvent ModClicked(r.BlockID, r.ModID, r.loutid, r.lexpID, r.Mnemo, IsDblClicked)

        Else
            DeselectAll()

            blnAction = True
        End If

        ' Refresh repaints synchronously, so the blue outlines from RedrawSelected2 update before
        ' the next tick.
        If blnAction Then
            pct.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Reads and writes the page through scrPage.Value. The setter caps the value at Maximum -
    ''' LargeChange + 1, which equals Maximum once UpdateFDBytes has set LargeChange to 1; a value
    ''' below Minimum raises an error that On Error Resume Next skips, leaving the page unchanged.
    ''' </summary>
    Public Property PageNr() As Integer
        Get
            On Error Resume Next
            Dim lp As Integer
            PageNr = scrPage.Value

        End Get
        Set(ByVal value As Integer)
            On Error Resume Next
            Dim p As Integer
            p = value

            If p <> scrPage.Value Then
                If p > scrPage.Maximum - scrPage.LargeChange + 1 Then
                    p = scrPage.Maximum - scrPage.LargeChange + 1
                End If
                scrPage.Value = p
            End If
        End Set
    End Property

    ''' <summary>
    ''' Showing runs the layout again, which also decides whether the scrollbars are needed; hiding
    ''' hides pct and all three scrollbars.
    ''' </summary>
    Public WriteOnly Property Visible() As Boolean
        Set(ByVal Value As Boolean)
            On Error Resume Next

            If Value Then
                pct.Visible = True
                scrPage.Visible = True
                container_Resize(Container, New System.EventArgs())
            Else
                pct.Visible = False
                scrPage.Visible = False
                scrv.Visible = False
                scrH.Visible = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Turns a client point from the fit view into drawing coordinates and centres the scrolled
    ''' view there, clamped to the drawing's edges. Example: DrawingSizeX 2000, client width 500, X
    ''' 100 gives X1 400 and OffsetX 150; X 10 gives X1 40, which is raised to 250, so OffsetX is 0.
    ''' </summary>
    Public Sub RedrawFromFit(ByVal X As Single, ByVal Y As Single)
        On Error Resume Next

        Dim X1 As Single, Y1 As Single
        LastX = X
        LastY = Y

        X1 = (DrawingSizeX / pct.ClientRectangle.Width * X)
        Y1 = (DrawingSizeY / pct.ClientRectangle.Height * Y)
        If X1 + pct.ClientRectangle.Width / 2 > DrawingSizeX Then
            X1 = DrawingSizeX - pct.ClientRectangle.Width / 2
        End If
        If X1 - pct.ClientRectangle.Width / 2 < 0 Then
            X1 = pct.ClientRectangle.Width / 2
        End If
        If Y1 + pct.ClientRectangle.Height / 2 > DrawingSizeY Then
            Y1 = DrawingSizeY - pct.ClientRectangle.Height / 2
        End If
        If Y1 - pct.ClientRectangle.Height / 2 < 0 Then
            Y1 = pct.ClientRectangle.Height / 2
        End If

        OffsetX = X1 - pct.ClientRectangle.Width / 2
        OffsetY = Y1 - pct.ClientRectangle.Height / 2
        InR = True
        scrv.Value = OffsetY
        scrH.Value = OffsetX
        InR = False

    End Sub

    ''' <summary>
    ''' Only acts in scroll mode: it lays out the controls again and recentres on the last point
    ''' given to RedrawFromFit.
    ''' </summary>
    Public Sub RedrawFromLast()
        On Error Resume Next

        If FitToPage Then Exit Sub

        FitToPage = False
        container_Resize(Container, New System.EventArgs())
        RedrawFromFit(LastX, LastY)
        RedrawWindow()

    End Sub
    ''' <summary>
    ''' Outlines selected items by drawing rectangles straight onto a device context. It also
    ''' rebuilds LogInfo from the page's entries, the same way RedrawSelected2 does.
    ''' </summary>
    Public Sub RedrawSelected(ByVal hdc As IntPtr)
        Dim g As Imaging.Metafile
        Dim pi As typFDPageInfo
        Dim R As Integer
        Dim NOBL As Integer
        Dim NOMD As Integer
        Dim bl As cModule
        Dim m As cModule
        Dim NOREC As Integer
        Dim ok As Integer


        On Error Resume Next

        ' A fresh vector for every call, sized for module IDs 0 to 255.
        LogInfo.modvect = New Boolean(255) {}
        LogInfo.CurrentBlockID = 0
        LogInfo.CurrentProgID = mProg.nr
        pi.Initialize()
        ' FD_GetPageInfo fills the shared fDBuffer, which is unpacked into pi; ScaleXY then
        ' converts every rectangle to client coordinates.
        ok = modFDLib.FD_GetPageInfo(fDBuffer(0))

        modMain.ConvertBufferToStruct(pi, fDBuffer)

        ScaleXY(pi)

        For R = 0 To pi.NR - 1
            NOBL = pi.Info(R).BlockID
            NOMD = pi.Info(R).ModID
            LogInfo.CurrentBlockID = NOBL

            ' An entry with both IDs zero ends the scan.
            If NOBL = 0 And NOMD = 0 Then Exit Sub

            If NOMD > 0 Then
                LogInfo.modvect(NOMD) = True
            End If

            ' bl is resolved from the first entry only, and every later entry's module is looked
            ' up in that same block.
            If bl Is Nothing Then
                bl = mProg.Blocks("b1" & NOBL)
                If bl Is Nothing Then Exit Sub
            End If
            m = Nothing
            If NOMD Then
                m = bl.Modules("ma" & NOMD)
            Else
                m = bl
            End If
            If m.Selected Then
                SetPenDC(hdc.ToInt32, System.Drawing.ColorTranslator.ToOle(Color.Blue), 4)
                NOREC = modDraw.Rectangle(hdc.ToInt32, pi.Info(R).r.Left_Renamed, pi.Info(R).r.Top, pi.Info(R).r.Right_Renamed, pi.Info(R).r.Bottom)
                ResetPenDc(hdc)
            End If
        Next R

    End Sub
    ''' <summary>
    ''' Graphics version of RedrawSelected, called during paint: it draws a 4 px blue outline around
    ''' each selected entry, converting right and bottom into width and height for DrawRectangle.
    ''' </summary>
    Public Sub RedrawSelected2(ByVal g As Graphics)
        Dim pi As typFDPageInfo
        Dim R As Integer
        Dim NOBL As Integer
        Dim NOMD As Integer
        Dim bl As cModule
        Dim m As cModule
        Dim p As New Pen(Drawing.Color.Blue, 4)

        On Error Resume Next

        LogInfo.modvect = New Boolean(255) {}
        LogInfo.CurrentBlockID = 0
        LogInfo.CurrentProgID = mProg.nr
        pi.Initialize()
        Dim ok As Integer = modFDLib.FD_GetPageInfo(fDBuffer(0))

        modMain.ConvertBufferToStruct(pi, fDBuffer)
        ScaleXY(pi)

        For R = 0 To pi.NR - 1
            NOBL = pi.Info(R).BlockID
            NOMD = pi.Info(R).ModID
            LogInfo.CurrentBlockID = NOBL

            If NOBL = 0 And NOMD = 0 Then Exit Sub

            If NOMD > 0 Then
                LogInfo.modvect(NOMD) = True
            End If

            If bl Is Nothing Then
                bl = mProg.Blocks("b1" & NOBL)
                If bl Is Nothing Then Exit Sub
            End If
            m = Nothing
            If NOMD Then
                m = bl.Modules("ma" & NOMD)
            Else
                m = bl
            End If
            If m.Selected Then
                g.DrawRectangle(p, pi.Info(R).r.Left_Renamed, pi.Info(R).r.Top, pi.Info(R).r.Right_Renamed - pi.Info(R).r.Left_Renamed, pi.Info(R).r.Bottom - pi.Info(R).r.Top)
            End If
        Next R

        p.Dispose()
    End Sub
    ''' <summary>
    ''' Only queues a repaint; the drawing itself happens in pct_Paint through RedrawWindow2.
    ''' </summary>
    Private Sub RedrawWindow()
        pct.Invalidate()
    End Sub
    ''' <summary>
    ''' Converts every page-info rectangle from drawing to client coordinates, the inverse of GetXY.
    ''' Fit example: client width 500, DrawingSizeX 2000, Left 400 becomes 100. In scroll mode the
    ''' offsets are subtracted instead.
    ''' </summary>
    Private Sub ScaleXY(ByRef r As typFDPageInfo)
        Dim FACTORX As Single
        Dim FACTORY As Single
        Dim NOREC As Integer

        On Error Resume Next

        For NOREC = 0 To r.NR - 1
            If FitToPage = True Then
                FACTORX = (pct.ClientRectangle.Width / DrawingSizeX)
                FACTORY = (pct.ClientRectangle.Height / DrawingSizeY)
                r.Info(NOREC).r.Left_Renamed = r.Info(NOREC).r.Left_Renamed * FACTORX
                r.Info(NOREC).r.Right_Renamed = r.Info(NOREC).r.Right_Renamed * FACTORX
                r.Info(NOREC).r.Top = r.Info(NOREC).r.Top * FACTORY
                r.Info(NOREC).r.Bottom = r.Info(NOREC).r.Bottom * FACTORY
            Else
                r.Info(NOREC).r.Left_Renamed = r.Info(NOREC).r.Left_Renamed - OffsetX
                r.Info(NOREC).r.Right_Renamed = r.Info(NOREC).r.Right_Renamed - OffsetX
                r.Info(NOREC).r.Top = r.Info(NOREC).r.Top - OffsetY
                r.Info(NOREC).r.Bottom = r.Info(NOREC).r.Bottom - OffsetY
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same conversion for a single RECT. It also resets pct's font to 9 pt scaled by the vertical
    ''' factor (FACTORY 0.5 gives 4.5 pt), or to 9 pt in scroll mode, so later MeasureString calls
    ''' size the labels and editor to match the zoom.
    ''' </summary>
    Private Sub ScaleXY2(ByRef t As modDraw.RECT)
        Dim FACTORX As Single
        Dim FACTORY As Single
        On Error Resume Next

        If FitToPage Then
            FACTORX = (pct.ClientRectangle.Width / DrawingSizeX)
            FACTORY = (pct.ClientRectangle.Height / DrawingSizeY)
            t.Left_Renamed = t.Left_Renamed * FACTORX
            t.Right_Renamed = t.Right_Renamed * FACTORX
            t.Top = t.Top * FACTORY
            t.Bottom = t.Bottom * FACTORY
            pct.Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeSize(pct.Font, FACTORY * 9)

        Else
            pct.Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeSize(pct.Font, 9)
            t.Left_Renamed = t.Left_Renamed - OffsetX
            t.Right_Renamed = t.Right_Renamed - OffsetX
            t.Top = t.Top - OffsetY
            t.Bottom = t.Bottom - OffsetY
        End If

        Dim R As Integer
        Dim r2(100) As Integer
    End Sub
    ''' <summary>
    ''' Selects a block (lMID 0) or a module from code and repaints. Unlike a click it never toggles
    ''' and clears the old selection only when DeleteOld is set. Adding an item that is already
    ''' selected raises a duplicate-key error that On Error Resume Next skips, so the item appears
    ''' once in ColSelected.
    ''' </summary>
    Public Sub SelectModule(ByVal lBlID As Byte, ByRef lMID As Byte, ByVal DeleteOld As Boolean)
        Dim m As cModule

        On Error Resume Next

        If lMID = 0 Then
            If mProg.Blocks.Contains("b1" & lBlID) Then
                m = mProg.Blocks("b1" & lBlID)
            End If

            If m Is Nothing Then
                Exit Sub
            End If
        Else
            m = mProg.Blocks("b1" & lBlID).Modules("ma" & lMID)
        End If

        If m Is Nothing Then
            Exit Sub
        End If

        If ColSelected.Count > 0 Then
            If DeleteOld Then
                DeselectAll()
            End If
        End If
        m.Selected = True

        If Not m.IsBlock Then
            ColSelected.Add(m, "ma" & lMID)
        Else
            ColSelected.Add(m, "b1" & lBlID)
        End If

        pct.Refresh()
        RedrawWindow()
    End Sub
    ''' <summary>
    ''' Option Compare Text makes the match case-insensitive; "LINE" enters the
    ''' waiting-for-first-pin state, and any other string leaves LineMode unchanged.
    ''' </summary>
    Public Sub SetMode(ByVal str1 As String)
        On Error Resume Next

        Select Case UCase(str1)
            Case "NORMAL"
                LineMode = 0
            Case "LINE"
                LineMode = 1
            Case "TEXT"
                LineMode = 3
        End Select
    End Sub
    Public Sub Test()
        Dim s As String
    End Sub
    ''' <summary>
    ''' Text-mode click handling. Any open edit is committed before the new click is hit-tested, and
    ''' TextHandler3 then opens the editor on the new hit.
    ''' </summary>
    Private Sub TextHandler()
        Dim p As modDraw.POINTAPI ' get cursor pos
        Dim X As Single
        Dim Y As Single
        Dim l As Integer
        Dim wHandle As Integer
        Dim XL, YL As Integer
        Dim r As FDClickRet
        Dim blnIsClicked As Boolean
        Static LastpageNr As Integer

        On Error Resume Next

        ' On the first tick after a page change the editor is hidden and the tick ends; a click
        ' arriving in that tick is dropped, because tmr_Tick clears IsClicked afterwards.
        If LastpageNr <> scrPage.Value Then
            LastpageNr = scrPage.Value
            txtEdit.Visible = False
            Exit Sub
        End If
        blnIsClicked = IsClicked
        If blnIsClicked = False Then Exit Sub

        p.X = Control.MousePosition.X : p.Y = Control.MousePosition.Y
        wHandle = WindowFromCursor()

        If wHandle <> pct.Handle.ToInt32 Then
            If txtEdit.Visible Then
                txtEdit.Visible = False
            End If
            Exit Sub
        End If
        p.X = pct.PointToClient(Control.MousePosition).X : p.Y = pct.PointToClient(Control.MousePosition).Y
        X = p.X
        Y = p.Y
        Dim Xw As Integer
        Dim YW As Integer
        GetXY(X, Y, XL, YL)

        If txtEdit.Visible Then
            Dim LastText As String
            LastText = txtEdit.Text
            ' A commit only fires when the text differs from the Tag set on opening, ignoring
            ' case; ForceRedraw then paints immediately rather than waiting for the next paint.
            If UCase(LastText) <> UCase(txtEdit.Tag) Then
                RaiseEvent NewValueModule(LastMODINfo.BlockID, LastMODINfo.ModID, LastMODINfo.wtype, LastMODINfo.WireNr, LastText)
                ForceRedraw()

            End If
            txtEdit.Visible = False
        End If

        l = modFDLib.FD_Click(XL, YL, r)

        If l Then
            TextHandler3(r)
        Else
            txtEdit.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Opens txtEdit on the field under (X, Y), or on the spot remembered in OldXL/OldYL when
    ''' blnNew is False. It sizes and places the editor by wire type like TextHandler3, without
    ''' setting Tag or the selection.
    ''' </summary>
    Private Sub TextHandler2(ByVal X As Single, ByVal Y As Single, ByRef blnNew As Boolean)
        Dim XL, YL As Integer
        Dim l As Integer
        Dim r As FDClickRet
        Dim mNR As Integer
        Dim Wtype As Integer
        Dim wDType As Integer
        Dim md As cModule
        Dim blnIsClicked As Boolean
        Dim n As String

        On Error Resume Next

        blnIsClicked = IsClicked
        If blnNew Then
            GetXY(X, Y, XL, YL)
            OldXL = XL
            OldYL = YL
        Else
            XL = OldXL
            YL = OldYL
        End If

        l = modFDLib.FD_Click(XL, YL, r)

        ' BackRec keeps the unscaled rectangle, so the parameter text width can be added in
        ' drawing units before ScaleXY2 converts it.
        Dim BackRec As modDraw.RECT
        BackRec.Left_Renamed = r.r.Left_Renamed
        BackRec.Top = r.r.Top
        BackRec.Right_Renamed = r.r.Right_Renamed
        BackRec.Bottom = r.r.Bottom
        ScaleXY2(r.r)

        If l Then
            mNR = r.Mnemo
            Wtype = r.wtype
            wDType = r.DType
            LastWTYPE = Wtype
            LastDtype = wDType

            LastNr = r.loutid
            LastExpNr = r.lexpID

            If r.ModID <> 0 Then
                md = mProg.Blocks("b1" & r.BlockID).Modules("ma" & r.ModID)
            Else
                md = mProg.Blocks("b1" & r.BlockID)
            End If

            Select Case Wtype
                Case 1
                    n = md.GetModuleValue(r.wtype, r.DType, r.loutid, r.lexpID)
                    LastTextHeight = r.r.Bottom - r.r.Top
                    txtEdit.Height = pct.CreateGraphics.MeasureString("W", pct.Font).Height
                    txtEdit.Width = pct.CreateGraphics.MeasureString("HHHHHHHH", pct.Font).Width
                    txtEdit.Text = n
                    txtEdit.Left = r.r.Right_Renamed - txtEdit.Width
                    txtEdit.Top = r.r.Top
                    txtEdit.BackColor = Color.White
                    txtEdit.ForeColor = Color.Black
                    txtEdit.Visible = True
                    txtEdit.Focus()
                Case 2
                    n = md.GetModuleValue(r.wtype, r.DType, r.loutid, r.lexpID)
                    LastTextHeight = r.r.Bottom - r.r.Top
                    txtEdit.Height = pct.CreateGraphics.MeasureString("W", pct.Font).Height
                    txtEdit.Width = pct.CreateGraphics.MeasureString("HHHHHHHHHHHHHHHHHHHHHHHHHHHH", pct.Font).Width
                    txtEdit.Text = n
                    txtEdit.Left = BackRec.Left_Renamed
                    txtEdit.Top = r.r.Top
                    txtEdit.BackColor = Color.White
                    txtEdit.ForeColor = Color.Black
                    txtEdit.Visible = True
                Case 3
                    n = md.GetModuleValue(r.wtype, r.DType, r.WireNr, r.lexpID)
                    ' The value editor starts after the parameter name: with Left 100 and
                    ' ParTextWidth 40, the unscaled left is 140 before scaling.
                    BackRec.Left_Renamed = BackRec.Left_Renamed + r.ParTextWidth
                    ScaleXY2(BackRec)
                    txtEdit.Height = pct.CreateGraphics.MeasureString("W", pct.Font).Height
                    txtEdit.Width = pct.CreateGraphics.MeasureString("HHHHHHHH", pct.Font).Width
                    txtEdit.Text = n
                    txtEdit.Left = BackRec.Left_Renamed
                    txtEdit.Top = r.r.Top
                    txtEdit.BackColor = Color.White
                    txtEdit.ForeColor = Color.Black
                    txtEdit.Visible = True
                Case Else
                    txtEdit.Visible = False
            End Select
        Else
            txtEdit.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Places txtEdit over the field described by r, choosing width, alignment and initial
    ''' selection by wire type. Called for a fresh click, after scrolling, and for Enter navigation.
    ''' </summary>
    Private Sub TextHandler3(ByRef r As FDClickRet)
        Dim mNR As Integer
        Dim Wtype As Integer
        Dim md As cModule
        Dim wDType As Integer
        Dim n As String

        On Error Resume Next

        Dim BackRec As modDraw.RECT
        BackRec.Left_Renamed = r.r.Left_Renamed
        BackRec.Top = r.r.Top
        BackRec.Right_Renamed = r.r.Right_Renamed
        BackRec.Bottom = r.r.Bottom

        ' Copied before ScaleXY2 changes r.r, so LastMODINfo keeps drawing coordinates that
        ' FD_GetInfo and later clicks can reuse.
        LastMODINfo = r
        ScaleXY2(r.r)
        mNR = r.Mnemo
        Wtype = r.wtype
        wDType = r.DType
        LastWTYPE = Wtype
        LastDtype = wDType

        LastNr = r.loutid
        LastExpNr = r.lexpID

        If r.ModID <> 0 Then
            md = mProg.Blocks("b1" & r.BlockID).Modules("ma" & r.ModID)
        Else
            If r.BlockID <> 0 Then
                md = mProg.Blocks("b1" & r.BlockID)
            End If
        End If

        ' While locked, only wire types 2 and 6 open; everything else hides the editor.
        If Locked Then
            If Wtype = 2 Or Wtype = 6 Then
                'ok
            Else
                txtEdit.Visible = False
                Exit Sub
            End If

        End If
        Select Case Wtype
            Case 6
                txtEdit.Visible = False
                Dim p As cPage = GetCurrentPage(cu)
                RaiseEvent FunctionTextClick(p)

            ' Type 1 field: an editor eight "H" wide whose right edge lines up with the field's
            ' right edge.
            Case 1
                n = md.GetModuleValue(r.wtype, r.DType, r.loutid, r.lexpID)
                LastTextHeight = r.r.Bottom - r.r.Top
                txtEdit.Height = pct.CreateGraphics.MeasureString("W", pct.Font).Height
                txtEdit.Width = pct.CreateGraphics.MeasureString("HHHHHHHH", pct.Font).Width
                txtEdit.Text = n
                txtEdit.Tag = n
                txtEdit.Left = r.r.Right_Renamed - txtEdit.Width

                txtEdit.Top = r.r.Top

                txtEdit.BackColor = Color.White
                txtEdit.ForeColor = Color.Black

                txtEdit.Visible = True

                ' With Option Compare Text the test matches a leading "v" or "V". Then the first
                ' two characters stay unselected: "V1234" selects "234". Any other text of two or
                ' more characters is selected whole, and a one-character text gets no selection
                ' set.
                If Len(txtEdit.Text) > 1 Then
                    If UCase(Mid(txtEdit.Text, 1, 1) = "V") Then
                        If Len(txtEdit.Text) >= 3 Then
                            txtEdit.SelectionStart = 2
                            txtEdit.SelectionLength = Len(txtEdit.Text) - 2
                        End If
                    Else
                        txtEdit.SelectionStart = 0
                        txtEdit.SelectionLength = Len(txtEdit.Text)
                    End If
                End If
                txtEdit.Focus()

            ' Type 2 field: skipped for modules of ModType 72 or 53; otherwise a wide editor
            ' left-aligned with the field. For "V1234" the selection starts at index 2 with length
            ' 2, covering "23".
            Case 2
                If md Is Nothing = False Then
                    If md.ModType = 72 Or md.ModType = 53 Then
                        txtEdit.Visible = False
                        Exit Select
                    End If
                End If

                n = md.GetModuleValue(r.wtype, r.DType, r.loutid, r.lexpID)
                LastTextHeight = r.r.Bottom - r.r.Top
                txtEdit.Height = pct.CreateGraphics.MeasureString("W", pct.Font).Height
                txtEdit.Width = pct.CreateGraphics.MeasureString("HHHHHHHHHHHHHHHHHHHHHHHHHHHH", pct.Font).Width
                txtEdit.Text = n
                txtEdit.Left = r.r.Left_Renamed
                txtEdit.Top = r.r.Top
                txtEdit.BackColor = Color.White
                txtEdit.ForeColor = Color.Black

                txtEdit.Tag = n
                If Len(txtEdit.Text) > 1 Then
                    If UCase(Mid(txtEdit.Text, 1, 1) = "V") Then
                        If Len(txtEdit.Text) >= 3 Then
                            txtEdit.SelectionStart = 2
                            txtEdit.SelectionLength = Len(txtEdit.Text) - 3
                        End If
                    Else
                        txtEdit.SelectionStart = 0
                        txtEdit.SelectionLength = Len(txtEdit.Text)
                    End If
                End If

                txtEdit.Visible = True
                txtEdit.Focus()
            ' Type 3 field: the editor starts after the parameter name (ParTextWidth) and is eight
            ' "H" wide. Texts of one character or less are selected whole.
            Case 3
                n = md.GetModuleValue(r.wtype, r.DType, r.loutid, r.lexpID)
                LastTextHeight = r.r.Bottom - r.r.Top
                BackRec.Left_Renamed = BackRec.Left_Renamed + r.ParTextWidth
                ScaleXY2(BackRec)
                txtEdit.Height = pct.CreateGraphics.MeasureString("W", pct.Font).Height
                txtEdit.Width = pct.CreateGraphics.MeasureString("HHHHHHHH", pct.Font).Width
                txtEdit.Text = n
                txtEdit.Left = BackRec.Left_Renamed
                txtEdit.Top = r.r.Top
                txtEdit.BackColor = Color.White
                txtEdit.ForeColor = Color.Black

                txtEdit.Visible = True
                txtEdit.Tag = n

                If Len(txtEdit.Text) > 1 Then
                    If UCase(Mid(txtEdit.Text, 1, 1) = "V") Then
                        If Len(txtEdit.Text) >= 3 Then
                            txtEdit.SelectionStart = 2
                            txtEdit.SelectionLength = Len(txtEdit.Text) - 2
                        End If
                    Else
                        txtEdit.SelectionStart = 0
                        txtEdit.SelectionLength = Len(txtEdit.Text)
                    End If
                Else
                    txtEdit.SelectionStart = 0
                    txtEdit.SelectionLength = Len(txtEdit.Text)
                End If

                txtEdit.Focus()
            Case Else
                txtEdit.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Polled by tmrLog. The static holds the last LogVersion seen by this instance, so
    ''' UpdateLogLabels runs once per change: after LogVersion goes from 4 to 5 the next tick
    ''' updates and later ticks skip.
    ''' </summary>
    Public Sub UpdateLogs(ByVal lRefresh As Boolean, ByVal lg As System.Drawing.Graphics)
        On Error Resume Next

        Static oldlogversion As Integer

        If Not modLog.LogCollection.Count > 0 Then Exit Sub

        If oldlogversion <> LogVersion Then
            oldlogversion = LogVersion
            UpdateLogLabels(lRefresh, lg)
        End If
    End Sub
    ''' <summary>
    ''' Asks every log entry to update its label, passing the flag and Graphics through; paint
    ''' passes True with its Graphics, while the timer path passes False and Nothing.
    ''' </summary>
    Public Sub UpdateLogLabels(ByVal lRefresh As Boolean, ByVal lg As System.Drawing.Graphics)
        Dim loc As cLogValue
        On Error Resume Next

        If Not modLog.LogCollection.Count > 0 Then Exit Sub

        For Each loc In modLog.LogCollection
            loc.UpdateLabel(lRefresh, lg)

        Next
    End Sub
    ''' <summary>
    ''' Writes txtEdit's text into the wire named by LastMODINfo, preferring the module and falling
    ''' back to the block when ModID is 0.
    ''' </summary>
    Private Sub UpdateWire()
        On Error Resume Next
        Dim n As String
        Dim b As cModule
        n = txtEdit.Text

        If LastMODINfo.BlockID Then
            b = mProg.Blocks("b1" & LastMODINfo.BlockID)
        End If
        Dim m As cModule
        If LastMODINfo.ModID Then
            m = b.Modules("ma" & LastMODINfo.ModID)
        End If

        If m Is Nothing = False Then
            m.SetValueWire(LastMODINfo.wtype, LastMODINfo.WireNr, n)
        ElseIf (b Is Nothing = False) Then
            b.SetValueWire(LastMODINfo.wtype, LastMODINfo.WireNr, n)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Defaults for a new view: normal mode, an empty selection and Locked on, so editing stays off
    ''' until the host clears Locked.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        On Error Resume Next

        IsDisposed = False
        LineMode = 0
        ColSelected = New Collection
        Locked = True

        ScaleFactor = 120

    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Puts scrPage across the top and pct below it. In fit mode pct fills the rest and the
    ''' scrollbars are hidden; in scroll mode a scrollbar is shown only when the drawing is larger
    ''' than the client area in that direction, and pct shrinks to make room.
    ''' </summary>
    Private Sub container_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Container.Resize

        Dim PXOK, PYSOK As Boolean

        On Error Resume Next
        scrPage.Width = Container.ClientRectangle.Width
        scrPage.Left = 0
        scrPage.Top = 0

        If (FitToPage) Then

            If scrH.Visible Then scrH.Visible = False
            If scrv.Visible Then scrv.Visible = False
            pct.Top = scrPage.Top + scrPage.Height
            pct.Width = Container.ClientRectangle.Width
            pct.Left = 0
            pct.Height = Container.ClientRectangle.Height - pct.Top

        Else

            pct.Top = scrPage.Top + scrPage.Height
            pct.Left = 0
            pct.Width = Container.ClientRectangle.Width - scrv.Width

            Dim tcw As Integer = pct.ClientRectangle.Width
            pct.Height = Container.ClientRectangle.Height - pct.Top - scrH.Height

            Dim tch As Integer = pct.ClientRectangle.Height


            ' The other scrollbar's thickness is counted in, since showing one bar takes room from
            ' the other direction.
            If tcw < DrawingSizeX + scrv.Width Then PXOK = True
            If tch < DrawingSizeY + scrH.Height Then PYSOK = True

            Dim pagemax As Integer
            Dim ChangeVal As Short

            If PXOK Then


                scrH.Minimum = 0
                ' Windows Forms scrollbars reach at most Maximum - LargeChange + 1, so this sets
                ' the largest reachable value to the hidden width. Example: DrawingSizeX 2000,
                ' scrv.Width 17, tcw 800 gives a reachable maximum of 1217.
                scrH.Maximum = DrawingSizeX + scrv.Width - tcw + scrH.LargeChange - 1
                scrH.Top = Container.ClientRectangle.Height - scrH.Height
                scrH.Left = 0
                scrH.Width = Container.ClientRectangle.Width - scrv.Width

                ' SmallChange becomes a twentieth of the scroll range (at least 1) and LargeChange
                ' a quarter (at least 2). Maximum is shifted by the LargeChange difference so the
                ' reachable maximum is kept: for a range of 1217, LargeChange 304 and Maximum 1520
                ' still reach 1217.
                pagemax = Fix((scrH.Maximum - scrH.LargeChange + 1) / 20)
                If pagemax = 0 Then pagemax = 1
                scrH.SmallChange = pagemax

                pagemax = Fix((scrH.Maximum - scrH.LargeChange + 1) / 4)
                If pagemax < 2 Then pagemax = 2

                ChangeVal = pagemax
                scrH.Maximum = scrH.Maximum + ChangeVal - scrH.LargeChange
                scrH.LargeChange = ChangeVal


                If scrH.Visible = False Then scrH.Visible = True
                pct.Height = scrH.Top - pct.Top

            Else
                pct.Height = Container.ClientRectangle.Height - pct.Top
            End If

            If PYSOK Then

                scrv.Minimum = 0
                ' Same scheme for the vertical bar, using a nineteenth of the range for
                ' SmallChange and a third for LargeChange.
                scrv.Maximum = DrawingSizeY + scrH.Height - tch + scrv.LargeChange - 1


                scrv.Top = pct.Top
                scrv.Height = Container.ClientRectangle.Height - pct.Top - scrH.Height
                scrv.Left = Container.ClientRectangle.Width - scrv.Width
                If scrv.Visible = False Then scrv.Visible = True
                pct.Width = scrv.Left


                pagemax = Fix((scrv.Maximum - scrv.LargeChange + 1) / 19)
                If pagemax = 0 Then pagemax = 1
                scrv.SmallChange = pagemax

                pagemax = Fix((scrv.Maximum - scrv.LargeChange + 1) / 3)
                If pagemax < 2 Then pagemax = 2

                ChangeVal = pagemax
                scrv.Maximum = scrv.Maximum + ChangeVal - scrv.LargeChange
                scrv.LargeChange = ChangeVal

            Else
                pct.Width = Container.ClientRectangle.Width
            End If

        End If
        RedrawWindow()
    End Sub
    ''' <summary>
    ''' A click on a hovered pin lands on lbl, which covers it, not on pct; this marks the click and
    ''' runs the tick at once so line mode still sees it.
    ''' </summary>
    Private Sub lbl_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lbl.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y

        On Error Resume Next

        IsClicked = True
        tmr_Tick(tmr, New System.EventArgs())
    End Sub
    ''' <summary>
    ''' Same for lbl2, which can sit under the cursor while a line is being drawn.
    ''' </summary>
    Private Sub lbl2_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lbl2.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y

        On Error Resume Next

        IsClicked = True
        tmr_Tick(tmr, New System.EventArgs())

    End Sub
    ''' <summary>
    ''' Only flags the double click; the next tick passes it to NormalHandler and raises
    ''' PageDblClick.
    ''' </summary>
    Private Sub pct_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pct.DoubleClick

        IsDblClicked = True
        Debug.Print("Double clicked")
    End Sub


    Private Sub pct_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles pct.HandleCreated
    End Sub

    ''' <summary>
    ''' Records Shift and the button, then runs the tick at once. A right click without Shift on
    ''' empty area, or on a wire of type 1 or 2, toggles between fit and scroll view and stops
    ''' there; switching to scroll view centres on the click. Otherwise the host gets
    ''' ModClicked_Right and the click goes on like a left click.
    ''' </summary>
    Private Sub pct_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles pct.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        If Started = 0 Then Exit Sub

        ' An exact comparison, so Shift combined with Ctrl or Alt does not count as ShiftDown.
        If System.Windows.Forms.Control.ModifierKeys = System.Windows.Forms.Keys.Shift Then
            ShiftDown = True
        Else
            ShiftDown = False
        End If
        If eventArgs.Button = Windows.Forms.MouseButtons.Right Then
            RightMouseButton = True
        Else
            RightMouseButton = False
        End If

        Dim blID As Integer
        Dim modid As Integer

        If RightMouseButton And Not ShiftDown Then
            Dim n As Long = GetModuleClicked(blID, modid)

            If n = 0 Then
                If FitToPage = False Then
                    FitToPage = True
                    container_Resize(Container, New System.EventArgs())
                    RedrawWindow()

                Else
                    FitToPage = False
                    container_Resize(Container, New System.EventArgs())
                    RedrawFromFit(X, Y)
                    RedrawWindow()
                End If
                blnRedrawtxtEdit = True
                Exit Sub
            End If

            RaiseEvent ModClicked_Right(blID, modid, eventArgs)
        End If
        IsClicked = True
        If RightMouseButton Then
            mMouseButton = 1
        Else
            mMouseButton = 0
        End If
        ' Runs the tick directly instead of waiting up to 10 ms for the timer.
        tmr_Tick(tmr, New System.EventArgs())

    End Sub
    Private Sub pct_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles pct.Paint
        RedrawWindow2(eventArgs.Graphics)
    End Sub
    ''' <summary>
    ''' Paints immediately through a Graphics made for pct, outside the normal paint cycle, and
    ''' disposes it afterwards.
    ''' </summary>
    Public Sub ForceRedraw()

        Dim g As System.Drawing.Graphics

        g = pct.CreateGraphics()

        RedrawWindow2(g)
        g.Dispose()
    End Sub
    ''' <summary>
    ''' Same offset update as scrH_ValueChanged, but taking the new value as an argument.
    ''' </summary>
    Private Sub scrH_Change(ByVal newScrollValue As Integer)
        On Error Resume Next

        If InR = True Then Exit Sub

        OffsetX = newScrollValue
        OffsetY = scrv.Value
        RedrawWindow()
        blnRedrawtxtEdit = True
    End Sub
    Private Sub scrPage_Change(ByVal newScrollValue As Integer)
        On Error Resume Next

        RedrawWindow()
    End Sub

    Private Sub scrv_Change(ByVal newScrollValue As Integer)
        On Error Resume Next

        If InR = True Then Exit Sub

        OffsetX = scrH.Value
        OffsetY = newScrollValue
        RedrawWindow()
        blnRedrawtxtEdit = True
    End Sub
    ''' <summary>
    ''' Loads a document into the drawing library and resets the view to fit mode on page 2. An
    ''' empty array gives SZ 0 and returns at once; the library itself is initialised only once,
    ''' guarded by the shared FD_DLL_INITATED flag, and windows from an earlier load are closed
    ''' first.
    ''' </summary>
    Public Sub UpdateFDBytes(ByRef FDBytes() As Byte, ByVal OldPage As Boolean)
        Dim dx As Integer
        Dim dy As Integer
        Dim flag As Integer

        On Error Resume Next

        Dim OLD As Integer
        Dim NF As Integer
        Dim SZ As Integer
        Dim NewSize As Integer
        Dim BytesO As Integer
        Dim OldSize As Integer

        SZ = UBound(FDBytes) + 1
        If SZ < 1 Then
            Exit Sub
        End If

        If IsInitated = True Then
            modFDLib.Close_Windows()
        End If
        IsInitated = True

        If FD_DLL_INITATED = False Then
            FD_DLL_INITATED = True
            modFDLib.InitFD(pct.Handle.ToInt32)
        End If

        Dim TT As Integer

        TT = modFDLib.SetScale(FD_ScaleFactor)
        Dim G As System.Drawing.Graphics
        G = pct.CreateGraphics()
        ' The library draws during the load through this device context, which is released as soon
        ' as SetFirstDocFileBytes returns.
        Dim hdc As Integer = G.GetHdc().ToInt32
        modFDLib.Init_Windows(hdc, pct.Handle.ToInt32)

        modFDLib.SetFirstDocFileBytes(FDBytes, SZ, hdc, OldSize, NewSize)
        G.ReleaseHdc()
        ' The page scrollbar runs from 2 to the NewSize reported by the load, and LargeChange 1
        ' lets every value up to Maximum be reached.
        scrPage.Minimum = 2
        scrPage.LargeChange = 1
        scrPage.SmallChange = 1
        scrPage.Maximum = NewSize
        FitToPage = True
        scrPage.Value = 2

        Started = 1

        ' The drawing size is read only after the load, and the layout is redone so the scrollbar
        ' ranges match it.
        flag = modFDLib.GetDrawingSize(dx, dy)


        DrawingSizeX = dx
        DrawingSizeY = dy

        container_Resize(Container, New System.EventArgs())

    End Sub
    ''' <summary>
    ''' Builds the view inside lpct once; later calls return as soon as Container is set. Both
    ''' timers start here, which is harmless before a load because the handlers check Started.
    ''' </summary>
    Public Sub Init(ByRef lFrm As Form, ByRef lpct As PictureBox, ByVal Name As String)
        On Error Resume Next

        Mode = 1
        If Container Is Nothing = False Then
            Exit Sub
        End If

        frm = lFrm

        Container = lpct
        pct = New PictureBox
        lpct.Controls.Add(pct)

        lpct.Name = Name

        pct.BackColor = Color.White
        pct.ForeColor = Color.Black

        ' Starts as 8 pt Arial; ScaleXY2 later changes only the size.
        pct.Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeSize(pct.Font, 8)
        pct.Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeName(pct.Font, "Arial")

        scrH = New HScrollBar
        scrH.Name = "hscr" & Name

        lpct.Controls.Add(scrH)

        scrH.Visible = False

        scrv = New VScrollBar
        scrv.Name = "vscr" & Name

        scrv.Visible = False
        lpct.Controls.Add(scrv)


        scrPage = New HScrollBar
        scrPage.Name = "scrPage" & Name

        lpct.Controls.Add(scrPage)

        tmr = New Timer
        tmrLog = New Timer

        lbl = New Label
        lbl.Name = "slabel1" & Name
        pct.Controls.Add(lbl)

        LogLabels(1) = New Label
        LogLabels(1).Name = "Loglabel1" & Name
        pct.Controls.Add(LogLabels(1))

        lbl2 = New Label
        lbl2.Name = "flabel1" & Name
        pct.Controls.Add(lbl2)

        txtEdit = New TextBox
        txtEdit.Name = "elabel1" & Name
        pct.Controls.Add(txtEdit)


        lbl.BackColor = Color.Blue
        lbl.Text = ""
        lbl.Visible = False
        lbl2.Visible = False
        ' Click processing every 10 ms, log label polling every 50 ms.
        tmr.Interval = 10
        tmr.Enabled = True

        tmrLog.Interval = 50
        tmrLog.Enabled = True
        pct.Visible = True
        scrPage.Visible = True
        container_Resize(Container, New System.EventArgs())

    End Sub
    Private Sub Class_Terminate_Renamed()
        On Error Resume Next


    End Sub
    ''' <summary>
    ''' Central dispatcher by LineMode. Normal mode hides the line and text widgets and handles
    ''' clicks. Line modes call LineHandler every tick for hover tracking unless Locked. Text mode
    ''' either repositions the open editor after scrolling or zooming, or handles a click through
    ''' TextHandler. The click flags are cleared at the end.
    ''' </summary>
    Private Sub tmr_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmr.Tick
        Dim l As Integer
        If IsDisposed Then Exit Sub
        Dim p As cPage
        On Error Resume Next

        Select Case LineMode
            Case MODE_NORMAL
                If lbl.Visible Then lbl.Visible = False
                If lbl2.Visible Then lbl2.Visible() = False
                If txtEdit.Visible Then txtEdit.Visible = False

                If IsClicked Or IsDblClicked Then
                    NormalHandler()
                End If
                ' Raised after NormalHandler has processed the same double click, with the page
                ' currently shown.
                If IsDblClicked Then
                    p = GetCurrentPage(cu)
                    RaiseEvent PageDblClick(p)
                    p = Nothing
                End If

            Case MODE_LINE_START, MODE_LINE_DRAWING
                If txtEdit.Visible Then txtEdit.Visible = False
                If Not Locked Then LineHandler()
            Case MODE_TEXT
                If lbl.Visible Then lbl.Visible = False
                If lbl2.Visible Then lbl2.Visible = False


                If blnRedrawtxtEdit Then
                    If txtEdit.Visible Then
                        ' LastMODINfo still holds drawing coordinates, so FD_GetInfo can refresh
                        ' its rectangle and TextHandler3 can map it through the new offsets or
                        ' zoom.
                        l = modFDLib.FD_GetInfo(LastMODINfo)
                        If l Then
                            TextHandler3(LastMODINfo)
                        Else
                            txtEdit.Visible = False
                        End If
                    End If
                Else
                    TextHandler()
                End If

        End Select

        IsDblClicked = False
        IsClicked = False
        blnRedrawtxtEdit = False
        ShiftDown = False
    End Sub

    ''' <summary>
    ''' Polls for log changes; UpdateLogs skips the work when LogVersion is unchanged.
    ''' </summary>
    Private Sub tmrLog_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrLog.Tick
        If IsDisposed Then Exit Sub
        UpdateLogs(False, Nothing)


    End Sub
    ''' <summary>
    ''' Enter commits a changed value, then moves the editor to the next field of the same item:
    ''' inputs 1..InNr (type 1), then parameters 1..ParNr (type 3), then outputs 1..OutNr (type 2),
    ''' hiding it after the last. Example: InNr 2, ParNr 0, OutNr 1, editing input 2 moves to output
    ''' 1.
    ''' </summary>
    Private Sub txtEdit_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtEdit.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next

        If KeyAscii = 13 Then
            HasEdit = True

            Dim lastText As String
            lastText = txtEdit.Text

            If UCase(lastText) <> UCase(txtEdit.Tag) Then
                RaiseEvent NewValueModule(LastMODINfo.BlockID, LastMODINfo.ModID, LastMODINfo.wtype, LastMODINfo.WireNr, lastText)
                HasEdit = True
                ForceRedraw()

            End If
            Dim Y As Single

            Y = txtEdit.Top + LastTextHeight / 2
            Y = Y + LastTextHeight
            Dim X As Single
            X = txtEdit.Left


            Dim blnNext As Boolean
            Dim r As FDClickRet = LastMODINfo

            Select Case r.wtype
                Case 1
                    r.WireNr = r.WireNr + 1
                    If r.WireNr <= r.InNr Then
                        blnNext = True
                    Else
                        r.WireNr = 1
                        If r.WireNr <= r.ParNr Then
                            blnNext = True
                            r.wtype = 3
                        Else
                            r.WireNr = 1
                            If r.WireNr <= r.OutNr Then
                                r.wtype = 2
                                blnNext = True
                            End If
                        End If
                    End If


                Case 3
                    r.WireNr = r.WireNr + 1
                    If r.WireNr <= r.ParNr Then
                        blnNext = True
                    Else
                        r.WireNr = 1
                        If r.WireNr <= r.OutNr Then
                            blnNext = True
                            r.wtype = 2
                        End If
                    End If

                Case 2
                    blnNext = False
                    r.WireNr = r.WireNr + 1
                    If r.WireNr <= r.OutNr Then
                        blnNext = True
                        r.wtype = 2
                    End If
                Case Else

            End Select
            If blnNext Then
                Dim l As Integer
                ' FD_GetInfo fills in the rectangle of the newly chosen field before TextHandler3
                ' places the editor there.
                l = modFDLib.FD_GetInfo(r)
                TextHandler3(r)
            Else
                txtEdit.Visible = False

            End If

        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Paint pipeline. DrawWindow renders the current page into the device context, which is
    ''' released before g draws again. RedrawSelected2 then outlines the selection and rebuilds
    ''' LogInfo, and CheckLogLabels uses that LogInfo, so this order must hold. Finally the log
    ''' labels are drawn.
    ''' </summary>
    Private Sub RedrawWindow2(ByVal g As Graphics)

        On Error Resume Next
        Dim pptct As PictureBox

        If Started = 0 Then Exit Sub
        If FitToPage Then
            Dim hdc As IntPtr
            Dim ResOK As Integer

            hdc = g.GetHdc
            ' Fit mode: flag 1 with the whole client size, so the library scales the page to fit.
            ResOK = modFDLib.DrawWindow(scrPage.Value, hdc, 1, 0, 0, pct.ClientRectangle.Width, pct.ClientRectangle.Height)
            g.ReleaseHdc()
            RedrawSelected2(g)
            pptct = pct
            CheckLogLabels(pptct)
            pct = pptct
            UpdateLogLabels(True, g)
        Else
            Dim hdc As IntPtr
            Dim ResOK As Integer

            hdc = g.GetHdc
            ' Scroll mode: flag 0 and the negated offsets, which shift the drawing's origin left
            ' and up by the scroll position.
            ResOK = modFDLib.DrawWindow(scrPage.Value, hdc, 0, 0 - CInt(OffsetX), 0 - CInt(OffsetY), pct.ClientRectangle.Width, pct.ClientRectangle.Height)
            g.ReleaseHdc()
            RedrawSelected2(g)
            pptct = pct
            CheckLogLabels(pptct)
            pct = pptct
            UpdateLogLabels(True, g)

        End If



    End Sub
    ''' <summary>
    ''' A page change only needs a repaint; in text mode the next tick's TextHandler also hides the
    ''' editor.
    ''' </summary>
    Private Sub scrPage_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles scrPage.ValueChanged
        RedrawWindow()
    End Sub

    ''' <summary>
    ''' Both offsets are re-read from the bars, and the open editor is repositioned on the next
    ''' text-mode tick.
    ''' </summary>
    Private Sub scrH_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles scrH.ValueChanged
        On Error Resume Next

        If InR = True Then Exit Sub

        OffsetX = scrH.Value
        OffsetY = scrv.Value
        RedrawWindow()
        blnRedrawtxtEdit = True
    End Sub

    Private Sub scrv_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles scrv.ValueChanged
        On Error Resume Next

        If InR = True Then Exit Sub


        OffsetX = scrH.Value
        OffsetY = scrv.Value
        RedrawWindow()
        blnRedrawtxtEdit = True
    End Sub
    ''' <summary>
    ''' IsDisposed is set first so any tick still pending exits at once. The library windows are
    ''' closed whenever a load happened; if Init never ran, it returns right after that.
    ''' </summary>
    Public Sub Dispose()
        IsDisposed = True
        If IsInitated Then
            modFDLib.Close_Windows()
        End If

        If Container Is Nothing Then Exit Sub


        Container.Controls.Remove(scrPage)
        scrPage = Nothing

        tmr.Enabled = False
        tmrLog.Enabled = False

        tmr.Dispose()
        tmrLog.Dispose()
        tmr = Nothing

        tmr = Nothing
        tmrLog = Nothing
        tmrLog = Nothing

        lbl.Dispose()
        frm.Controls.Remove(lbl)
        lbl = Nothing

        lbl2.Dispose()
        frm.Controls.Remove(lbl2)
        lbl2 = Nothing

        txtEdit.Dispose()
        frm.Controls.Remove(txtEdit)

        txtEdit = Nothing


        scrv.Dispose()
        frm.Controls.Remove(scrv)
        scrv = Nothing

        scrH.Dispose()
        frm.Controls.Remove(scrH)
        scrH = Nothing

        Container.Controls.Remove(pct)

        Container.Image = Nothing
        frm = Nothing

        mProg = Nothing

        ColSelected = Nothing
        oLabel = Nothing
    End Sub

    ''' <summary>
    ''' Returns 1 and fills the IDs only when the cursor is over bare pct and the hit is not a wire
    ''' of type 1 or 2. Otherwise it returns 0, which pct_MouseDown treats as a right click on empty
    ''' area.
    ''' </summary>
    Private Function GetModuleClicked(ByRef blId As Object, ByRef modid As Object) As Long
        Dim p As modDraw.POINTAPI ' get cursor pos
        Dim X As Single
        Dim Y As Single

        Dim l As Integer
        Dim XL, YL As Integer
        Dim wHandle As Integer
        Dim r As FDClickRet

        p.X = Control.MousePosition.X : p.Y = Control.MousePosition.Y
        wHandle = WindowFromCursor()

        If wHandle <> pct.Handle.ToInt32 Then Exit Function
        p.X = pct.PointToClient(Control.MousePosition).X : p.Y = pct.PointToClient(Control.MousePosition).Y
        X = p.X
        Y = p.Y
        GetXY(X, Y, XL, YL)
        r.wtype = 0

        l = modFDLib.FD_Click(XL, YL, r)

        If l = 0 Then
            Exit Function
        End If

        If r.wtype = 1 Or r.wtype = 2 Then

            Exit Function
        End If

        blId = r.BlockID
        modid = r.ModID
        GetModuleClicked = 1

    End Function
End Class
