''' <summary>
''' Wraps one Collection, colSignals, which the constructor creates empty.
''' </summary>
Friend Class cAI

    Public colSignals As Collection

    Private Sub Class_Initialize_Renamed()
        colSignals = New Collection
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

End Class
