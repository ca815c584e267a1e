''' <summary>
''' Defines MAXSIOXADDR as the integer constant 60 for project-wide use.
''' </summary>
Module modSIOX

    Public Const MAXSIOXADDR As Integer = 60
End Module
