''' <summary>
''' Defines two distinct integer state codes: idle is 1, connect is 2.
''' </summary>
Module modConst

    Public Const STATE_IDLE As Integer = 1
    Public Const STATE_CONNECT As Integer = 2

End Module
