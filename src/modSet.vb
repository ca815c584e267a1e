''' <summary>
''' Defines four setting codes numbered 1 to 4; setBAUDRATE repeats setBAUDRATE1's value 1.
''' </summary>
Module modSet

    Public Const setBAUDRATE1 As Integer = 1I
    Public Const setDataBits1 As Integer = 2I
    Public Const setStopBits1 As Integer = 3I
    Public Const setParity1 As Integer = 4I

    Public Const setBAUDRATE As Integer = 1I

End Module
