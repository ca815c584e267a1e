''' <summary>
''' The splitter between frmMain's tree (left) and list (right): Resize lays both out between a
''' top and a bottom line, and dragging the gap between them with the mouse moves the border.
''' </summary>
Friend Class cSplitterH
    Private WithEvents frm As Form
    Private LeftCtl As Control
    Private RightCtl As Control
    Private Dragging As Boolean
    Private Const GAP As Integer = 5
    Private Const MINWIDTH As Integer = 30

    Public Sub New(ByVal f As Form, ByVal lLeft As Control, ByVal lRight As Control)
        frm = f
        LeftCtl = lLeft
        RightCtl = lRight
    End Sub

    ''' <summary>
    ''' The tree keeps its width; the list takes the rest of the form's width after the gap.
    ''' </summary>
    Public Sub Resize(ByVal Top As Integer, ByVal Bottom As Integer)
        LeftCtl.SetBounds(LeftCtl.Left, Top, LeftCtl.Width, Bottom - Top)
        RightCtl.SetBounds(LeftCtl.Right + GAP, Top, frm.ClientSize.Width - LeftCtl.Right - GAP, Bottom - Top)
    End Sub

    Private Function InGap(ByVal X As Integer, ByVal Y As Integer) As Boolean
        Return X >= LeftCtl.Right And X < RightCtl.Left And Y >= LeftCtl.Top And Y < LeftCtl.Bottom
    End Function

    Private Sub frm_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles frm.MouseDown
        Dragging = InGap(e.X, e.Y)
    End Sub

    Private Sub frm_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles frm.MouseMove
        If Dragging Then
            ' The tree and the list keep at least MINWIDTH pixels each.
            LeftCtl.Width = Math.Max(MINWIDTH, Math.Min(e.X, frm.ClientSize.Width - GAP - MINWIDTH) - LeftCtl.Left)
            Resize(LeftCtl.Top, LeftCtl.Bottom)
        End If
        frm.Cursor = If(Dragging Or InGap(e.X, e.Y), Cursors.VSplit, Cursors.Default)
    End Sub

    Private Sub frm_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles frm.MouseUp
        Dragging = False
    End Sub
End Class
