''' <summary>
''' TryCheck enumerates three byte-sized states, and iConnectProgramGRM declares an availability
''' test, Init and Destroy, two byte-buffer operations returning integers, and two definition dumps.
''' </summary>
Public Enum TryCheck As Byte
    MustTry = 0
    MustCheck = 1
    NoTry = 2
End Enum

Public Interface iConnectProgramGRM
    Function Available() As Boolean
    Function SortProgram(ByVal pb1 As Byte(), ByVal p2 As Integer, ByVal pb2 As Byte(), ByVal NrOfBytesP2 As Integer) As Integer
    Function CheckModule(ByVal pb1 As Byte(), ByVal p2 As Integer, ByVal pb2 As Byte(), ByVal NrOfBytesP2 As Integer) As Integer
    Function DumpDefinitions() As Integer
    Function DumpDefinitions2(ByVal b As Byte()) As Integer
    Sub Init()
    Sub Destroy()
End Interface
