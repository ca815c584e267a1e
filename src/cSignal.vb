''' <summary>
''' One signal row of a pac in the list (media, pac name, pac number, signal number), edited by
''' frmSetDesc. DataType: -1 none, 1 real, 2 integer, 3 logical, as in GetPacTagName.
''' </summary>
Friend Class cSignal
    Public Media As String
    Public PacName As String
    Public PacNr As Integer
    Public Nr As Integer
    Public DataType As Integer
End Class
