' Holds one page's number, description, IDs and a Collection of the objects placed on it, such as
' the cModFD items that cProgram.InsertModule adds under keys "ma" plus a module ID.
Option Strict Off
Option Explicit On
Friend Class cPage
    Public PageNr As Integer 'page nr
    Public Objs As Collection 'Objects on this page
    Public Description As String ' description
    Public ProgID As Integer
    Public BlockID As Integer
    Public PageType As Integer
    Public Index As Integer
    Private Sub Class_Initialize_Renamed()
        ' Created in the constructor so Objs.Add works on a new page without a Nothing check.
        Objs = New Collection
    End Sub
    Public Sub New()
        Call Class_Initialize_Renamed()
    End Sub
End Class
