''' <summary>
''' Declares a record of two strings, an integer and two DateTime values, keeps two module-wide
''' instances of it, and fixes two Boolean constants at False.
''' </summary>
Module modLimitation
    Public Structure typLimitData
        Public cGUID As String
        Public Nds As Integer
        Public gGUID As String
        Public std As DateTime
        Public etd As DateTime
    End Structure

    Public gLimitData As typLimitData
    Public rLimitData As typLimitData

    Public Const CHID As Boolean = False
    Public Const lCREATELIMITATIONS As Boolean = False

End Module
