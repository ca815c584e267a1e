''' <summary>
''' Carries a number, a name and two collections. The constructor creates Modules empty but leaves
''' DrawPages as Nothing.
''' </summary>
Friend Class cBlock
    Public nr As Integer
    Public Name As String

    Public Modules As Collection
    Public DrawPages As Collection

    Private Sub Class_Initialize_Renamed()
        Modules = New Collection
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        Modules = Nothing
        DrawPages = Nothing
    End Sub

End Class
