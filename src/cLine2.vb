''' <summary>
''' The rubber-band line of a connection being drawn in the function diagram (cFDDraw.o): a
''' control whose bounds are the line's box, drawn from its top-left to its bottom-right corner.
''' </summary>
Friend Class cLine2
    Inherits System.Windows.Forms.Control

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        e.Graphics.DrawLine(Pens.Black, 0, 0, Width - 1, Height - 1)
        MyBase.OnPaint(e)
    End Sub
End Class
