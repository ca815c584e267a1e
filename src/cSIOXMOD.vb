''' <summary>
''' One SIOX module, address 1 to 60, filled from the SIOX setup vector by cSIOX.ValueVect.
''' </summary>
Friend Class cSIOXMOD
    Public Address As Integer
    Public ModType As Integer
    Public AIActive As Integer
    Public AOActive As Integer
    Public NrDigitalIn As Integer
End Class
