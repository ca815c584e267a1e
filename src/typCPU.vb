' One CPU load entry, for a priority level or a task, with its label texts.
Partial Module module1
    Structure typCPU
        Dim Nr As Integer
        Dim Exists As Boolean
        Dim Load As Single
        Dim Description As String
        Dim TaskID As String

    End Structure
End Module
