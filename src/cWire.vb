''' <summary>
''' One wire end of a module: a constant (FixType 1, Value) or a connection to output Number
''' (expansion ExpNumber) of module ModuleID in block BlID (FixType 0). ModuleID 0 names the block.
''' </summary>
Friend Class cWire
    Public BlID As Byte
    Public ModuleID As Byte
    Public Number As Byte
    Public ExpNumber As Byte
    Public DataType As Short ' 1 real, 2 integer, 3 logical, 4 text
    Public mtype As Short ' 1 input, 2 output, 3 parameter
    Public FixType As Integer ' 0 connected, 1 constant
    Public mInv As Boolean
    Public mLoop As Boolean
    Public Text As String
    Public Value As Object ' Single, Short, Boolean or String by DataType
End Class
