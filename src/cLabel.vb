Option Strict Off
Option Explicit On

''' <summary>
''' The value of a logged output, written on the function diagram beside the output's rectangle
''' (cLogValue.oLabel). cFDDraw makes a new one on every paint, so it is no control: it keeps its
''' place and last text and draws them on pct.
''' </summary>
Friend Class cLabel
    Public pct As PictureBox
    Private r As Rectangle
    Private LastValue As String

    ''' <summary>
    ''' Places the label Offset pixels right of the rectangle Left..Right, Top..Bottom (client
    ''' units of pct), as high as the rectangle.
    ''' </summary>
    Public Sub SetNewPos(ByVal Left As Integer, ByVal Top As Integer, ByVal Right As Integer, ByVal Bottom As Integer, ByVal Offset As Integer, ByVal pct As PictureBox)
        Me.pct = pct
        r = New Rectangle(Right + Offset, Top, 0, Bottom - Top)
    End Sub

    ''' <summary>
    ''' Writes s on g, or on pct when g is Nothing. Without lRefresh an unchanged value is not
    ''' written again.
    ''' </summary>
    Public Sub SetValue(ByVal s As String, ByVal lRefresh As Boolean, ByVal g As Graphics)
        On Error Resume Next
        If Not lRefresh And s = LastValue Then Exit Sub
        LastValue = s
        Dim own As Boolean = g Is Nothing
        If own Then g = pct.CreateGraphics()
        Dim sz As SizeF = g.MeasureString(s, pct.Font)
        g.FillRectangle(Brushes.White, r.Left, r.Top, Math.Max(r.Width, sz.Width), Math.Max(r.Height, sz.Height))
        r.Width = sz.Width
        g.DrawString(s, pct.Font, Brushes.Blue, r.Left, r.Top)
        If own Then g.Dispose()
    End Sub
End Class
