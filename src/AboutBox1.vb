Partial Public Class AboutBox1

    ''' <summary>
    ''' InitializeComponent has to run before any code that touches the designer's controls.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
