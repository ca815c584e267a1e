''' <summary>
''' PAC I/O module parameters filled by modPACS.GetPacInfo.
''' </summary>
Friend Class cPacInfo
    Public Media As String
    Public PacName As String
    Public NR As Integer
    Public NI As Integer
    Public NL As Integer
    Public PNT As Integer
    Public EXP_R As Integer
    Public EXP_I As Integer
    Public EXP_L As Integer
End Class
