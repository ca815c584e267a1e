' Holds one decoded CPU report: priority and task entries indexed 0 to 255, plus optional
' free-capacity and system-load values.
Partial Module module1
    Structure typCpuLoad

        Dim Exists As Boolean
        <VBFixedArray(255)> Dim Pri() As typCPU
        <VBFixedArray(255)> Dim Task() As typCPU

        Dim FreeCapacityExist As Boolean
        Dim FreeCapLoad As Single
        Dim Idle As Single

        Dim SystemExists As Boolean
        Dim SystemLoad As Single

        Sub Initialize()
            ReDim Pri(255)
            ReDim Task(255)
        End Sub
    End Structure
End Module
