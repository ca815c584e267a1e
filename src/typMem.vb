' Memory report from the space command: per-program source, code and data sizes in PCSize, indexed
' by program number, and used/total pairs for shared areas.
Partial Module module1
    Structure typMem
        Dim PCSize() As typPCSize
        Dim GlobalMem As typMemDef
        Dim LocalComm As typMemDef
        Dim Battery As typMemDef
        Dim PacDef As typMemDef
        Dim Local As typMemDef
        Dim FreeSource As typMemDef
        Dim FreeRWM As typMemDef
    End Structure

    Structure typMemDef
        Dim Used As Single
        Dim Tot As Single
    End Structure

    Structure typPCSize
        Dim Nr As Integer
        Dim Exists As Boolean
        Dim Source As typMemDef
        Dim code As typMemDef
        Dim Data As typMemDef
    End Structure
End Module
