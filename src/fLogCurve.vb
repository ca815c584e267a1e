Option Strict Off
Option Explicit On

''' <summary>
''' The trend curve of one logged value (Shift-click on an output in the function diagram). Its
''' Name is "fLogCurve" and its Tag the log's RefName, so modLog.CheckLog closes it when the log is
''' removed. The curve is drawn from the value's ring buffer and follows new values at the log's
''' update time.
''' </summary>
Friend Class fLogCurve
    Inherits System.Windows.Forms.Form

    Private l As cLogValue
    Private WithEvents pct As PictureBox
    Private WithEvents tmr As Timer
    Private TimeValues As New List(Of Double)
    Private Values As New List(Of Double)
    Private LastPtr As Integer = -1

    Public Sub ShowWindow(ByVal l As cLogValue, ByVal owner As Form)
        Me.l = l
        Name = "fLogCurve"
        Tag = l.RefName
        Text = l.Text
        ClientSize = New System.Drawing.Size(600, 300)
        pct = New PictureBox
        pct.Dock = DockStyle.Fill
        pct.BackColor = Color.White
        Controls.Add(pct)
        ReadValues()
        tmr = New Timer
        tmr.Interval = If(LogSet.UpdateTime > 0, LogSet.UpdateTime, LabelUpdateTimeGlobal)
        tmr.Enabled = True
        Show(owner)
    End Sub

    ''' <summary>
    ''' Appends the values logged since the last call, keeping the newest MAXSIZEBUFFER.
    ''' </summary>
    Private Sub ReadValues()
        Dim t() As Double = Nothing
        Dim v() As Double = Nothing
        Dim n As Integer = l.GetBuffers(t, v, LastPtr)
        If n < 1 Then Exit Sub
        TimeValues.AddRange(t)
        Values.AddRange(v)
        If Values.Count > MAXSIZEBUFFER Then
            TimeValues.RemoveRange(0, TimeValues.Count - MAXSIZEBUFFER)
            Values.RemoveRange(0, Values.Count - MAXSIZEBUFFER)
        End If
        pct.Invalidate()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
        ReadValues()
    End Sub

    ''' <summary>
    ''' Time runs left to right over the values kept, the value bottom to top between their minimum
    ''' and maximum, which are written at the left edge.
    ''' </summary>
    Private Sub pct_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles pct.Paint
        If Values.Count < 1 Then Exit Sub
        Dim vMin As Double = Values.Min, vMax As Double = Values.Max
        Dim tMin As Double = TimeValues.Min, tMax As Double = TimeValues.Max
        If vMax = vMin Then vMax = vMin + 1
        If tMax = tMin Then tMax = tMin + 1
        Dim h As Integer = pct.ClientSize.Height - 20, w As Integer = pct.ClientSize.Width - 1
        Dim pts(Values.Count - 1) As PointF
        For i As Integer = 0 To Values.Count - 1
            pts(i) = New PointF(CSng((TimeValues(i) - tMin) / (tMax - tMin) * w), CSng(10 + h - (Values(i) - vMin) / (vMax - vMin) * h))
        Next
        If pts.Length > 1 Then e.Graphics.DrawLines(Pens.Blue, pts)
        e.Graphics.DrawString(Format(vMax, l.sFormat), Font, Brushes.Black, 0, 0)
        e.Graphics.DrawString(Format(vMin, l.sFormat), Font, Brushes.Black, 0, h)
    End Sub

    Private Sub fLogCurve_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        tmr.Enabled = False
    End Sub
End Class
