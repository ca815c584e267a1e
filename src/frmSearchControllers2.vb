''' <summary>
''' Searches the LAN for controllers: sends the alive datagram (type 3) to SearchAddress on UDP port
''' 37125 and lists every unit that answers, as cXCNode decodes the answer.
''' </summary>
Friend Class frmSearchControllers2

    ' Where the search datagram goes: the LAN broadcast, or the address in the setting
    ' FIRSTGRAPH_SEARCH_ADDRESS (environment), e.g. 127.0.0.1 for the unit stand-in.
    Public SearchAddress As String = IIf(Environ("FIRSTGRAPH_SEARCH_ADDRESS") = "", "255.255.255.255", Environ("FIRSTGRAPH_SEARCH_ADDRESS"))

    Private WithEvents sck As cudpClient
    Private mt As TelnetConnection
    Private mUnit As cUnit
    Private mblnConnect As Boolean

    ''' <summary>
    ''' Returns True when the user chose Connect: gUpdateIp has then pointed c and t at the chosen
    ''' unit, and c.Controller_type is the unit's type.
    ''' </summary>
    Public Function ShowWindow(ByRef t As TelnetConnection, ByRef c As cUnit, ByRef owner As Form) As Boolean
        mt = t
        mUnit = c
        mblnConnect = False
        ListView1.Items.Clear()
        Compatibility.VB6.ShowForm(Me, Compatibility.VB6.FormShowConstants.Modal, owner)
        mt = Nothing
        mUnit = Nothing
        Return mblnConnect
    End Function

    Private Sub Send(ByVal b() As Byte)
        If sck Is Nothing Then
            sck = New cudpClient(Me)
            sck.Bind()
        End If
        sck.RemoteHost = SearchAddress
        sck.RemotePort = 37125
        sck.SendData(b)
    End Sub

    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        ListView1.Items.Clear()
        Send(New Byte() {3})
    End Sub

    ''' <summary>
    ''' One row per answering unit, keyed by its MAC address; a second answer updates the row.
    ''' </summary>
    Private Sub sck_RawDatagram(ByVal sender As cudpClient, ByVal datagram() As Byte, ByRef handled As Boolean) Handles sck.RawDatagram
        Dim o As New cXCNode
        Dim it As ListViewItem

        If Not o.Decode(datagram) Then Exit Sub
        ' For units of type 3 cXCNode.IpAddress gives RemoteHostIP (127.0.0.1 while it is unset).
        o.RemoteHostIP = o.IpAddressRef()

        If ListView1.Items.ContainsKey(o.MacAddress()) Then ListView1.Items.RemoveByKey(o.MacAddress())
        it = ListView1.Items.Add(o.MacAddress(), CStr(o.unitnr), "")
        it.Tag = o
        it.SubItems.Add(o.CType_Renamed())
        it.SubItems.Add(o.IpAddress())
        it.SubItems.Add(o.MacAddress())
        it.SubItems.Add(o.version())
        it.SubItems.Add(o.InterfaceName)
        handled = True
    End Sub

    Private Function SelectedNode() As cXCNode
        If ListView1.SelectedItems.Count = 0 Then
            MsgBox("No controller selected.", MsgBoxStyle.Exclamation)
            Return Nothing
        End If
        Return ListView1.SelectedItems(0).Tag
    End Function

    ''' <summary>
    ''' Sends the new address to the unit (by its MAC address, to SearchAddress); the unit answers
    ''' the next search with it.
    ''' </summary>
    Private Sub mnuChangeIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeIP.Click
        Dim o As cXCNode = SelectedNode()
        Dim b() As Byte = Nothing
        Dim n As Integer
        If o Is Nothing Then Exit Sub
        If frmChangeIP.ShowWindow(Me, o) Then
            o.GetSendIP(b, n)
            Send(b)
        End If
    End Sub

    Private Sub mnuConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConnect.Click
        Dim o As cXCNode = SelectedNode()
        If o Is Nothing Then Exit Sub
        gUpdateIp(o.IpAddress(), o.PortNr, mt, mUnit)
        If mUnit IsNot Nothing Then mUnit.Controller_type = o.contr_type
        mblnConnect = True
        Me.Hide()
    End Sub

    Private Sub frmSearchControllers2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If sck IsNot Nothing Then sck.Dispose()
        sck = Nothing
    End Sub

    Private Sub frmSearchControllers2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtConvert.UpdateTexts(Me)
    End Sub
End Class
