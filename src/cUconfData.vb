''' <summary>
''' One record of the unit configuration file 1633 (cUConf.DecodeSetup), edited by frmUConf.
''' </summary>
Friend Class cUconfData
    Public Nr As Integer
    Public IPAddress As String
    Public PortNr As Integer
    Public Enabled As Boolean
End Class
