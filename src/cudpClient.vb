Imports System.Net
Imports System.Net.Sockets
''' <summary>
''' UDP endpoint of frmUDP2: Bind opens a local port (any free one) and starts receiving; SendData
''' sends to RemoteHost:RemotePort. Every datagram received is raised as RawDatagram on the thread
''' of SyncForm.
''' </summary>
Friend Class cudpClient
    Public Event RawDatagram(ByVal sender As cudpClient, ByVal datagram() As Byte, ByRef handled As Boolean)

    Public RemoteHost As String
    Public RemotePort As Integer
    Private mSync As Form
    Private udp As UdpClient

    Public Sub New(ByVal SyncForm As Form)
        mSync = SyncForm
    End Sub

    Public Sub Bind()
        udp = New UdpClient(New IPEndPoint(IPAddress.Any, 0))
        udp.EnableBroadcast = True
        udp.BeginReceive(AddressOf ReceiveDone, udp)
    End Sub

    Public Sub SendData(ByVal b() As Byte)
        udp.Send(b, b.Length, RemoteHost, RemotePort)
    End Sub

    Public Sub Dispose()
        If udp IsNot Nothing Then udp.Close()
        udp = Nothing
    End Sub

    Private Sub ReceiveDone(ByVal ar As IAsyncResult)
        Dim u As UdpClient = ar.AsyncState
        Dim from As IPEndPoint = Nothing
        Dim b() As Byte = Nothing
        Try
            b = u.EndReceive(ar, from)
        Catch ex As ObjectDisposedException
            Exit Sub
        Catch ex As SocketException
        End Try
        If b IsNot Nothing AndAlso b.Length > 0 Then
            Try
                mSync.BeginInvoke(New MethodInvoker(Sub() RaiseEvent RawDatagram(Me, b, False)))
            Catch
            End Try
        End If
        Try
            u.BeginReceive(AddressOf ReceiveDone, u)
        Catch
        End Try
    End Sub
End Class
