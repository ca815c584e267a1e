Partial Module module1
    ''' <summary>
    ''' A value type, so assignment copies all six fields instead of sharing them.
    ''' </summary>
    Structure typLevelInfo
        Dim Level As Integer
        Dim Unit As Integer
        Dim Program_Renamed As Integer
        Dim Block As Integer
        Dim Module_Renamed As Integer
        Dim EditMode As Boolean
    End Structure
End Module
