''' <summary>
''' Tag of a Modbus TCP list row: sType 0 general settings (frmMTCPG), 1 query table (frmMTCPQ).
''' The values themselves are in modSetup.mtcp_set.
''' </summary>
Friend Class cMTCP
    Public sType As Integer
End Class
