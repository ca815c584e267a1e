''' <summary>
''' One row of the connection list of frmConns. ModID 0 is a block.
''' </summary>
Friend Class cWireData
    Public blID As Integer
    Public ModID As Integer
    Public NameText As String
End Class
