' Sends small binary request packets over UDP to port 37125 and routes replies by their first
' byte. Do_Load must create and bind the client before any send, and closing the form disposes it.
' Most requests carry a type byte, a zero, a value written by GetIntBytes at offset 2 and two
' trailing bytes. The reply handler reacts to types 1, 3 and 5, which match the requests, and also
' to type 7.
Option Compare Text
Option Strict Off
Option Explicit On
Friend Class frmUDP2
	Inherits System.Windows.Forms.Form

	Public sHost As String
	Private lIP As String
	
	Public Sub GetPac(ByVal Media As Byte, ByVal PacName As String, ByVal PacNr As Byte, ByVal sHost As String)
		
		On Error Resume Next
		
		If sHost = "" Then Exit Sub
		
		Dim bBytes(100) As Byte
		
		Dim lTemp As Integer
		
		'Anzahl Bytes
		lTemp = 8
		bBytes(0) = 4
		bBytes(1) = 0
		
		Dim lLen As Integer
		Dim i As Integer
		Dim j As Integer
		
		' The 8 written here is a placeholder, overwritten later with the final index i once the
		' name has been added.
		Call GetIntBytes(bBytes, 2, lTemp)
		
		'Media 1= Flash; 0 = Ram
		i = 6
		bBytes(i) = Media
		
		'PacNr
		i = i + 1
		bBytes(i) = PacNr
		
		'Schleife:
		'Name aufzeichnen
		lLen = Len(PacName)
		' Name characters start at index 8 and are padded with zeros to eight bytes. "ABC" fills 8
		' to 10, zeros 11 to 15 and leaves i at 15. A longer name is not cut, so i ends past 15.
		For j = 1 To lLen
			i = i + 1
			bBytes(i) = Asc(Mid(PacName, j, 1))
		Next j
		
		'Rest auffüllen
		For j = lLen + 1 To 8
			i = i + 1
			bBytes(i) = 0
		Next j
		
		'Arraygrösse anpassen
		ReDim Preserve bBytes(i)
		
		'Gesendete Bytes eintragen
		Call GetIntBytes(bBytes, 2, i)
		
		sck.RemoteHost = sHost
		sck.RemotePort = 37125
		sck.SendData(bBytes)
		
	End Sub
	
	Public Sub SendData(ByRef b() As Byte, ByVal strIP As String)
        On Error Resume Next
		' Stores the target so that GetLog, which only sends when sHost is set, can run
		' afterwards.
		sHost = strIP
		
		sck.RemoteHost = strIP
		sck.RemotePort = 37125
		sck.SendData(b)
		
	End Sub
	
	Public Sub GetLog(ByVal lIP As String)
		
		Dim b(7) As Byte
		Dim l As Integer
		
		On Error Resume Next
		' Checks the public sHost field but sends to the lIP parameter, which hides the private
		' field of that name.
		If sHost = "" Then Exit Sub
		
		l = 8
		b(0) = 1
		b(1) = 0
		Call GetIntBytes(b, 2, l)
		
		b(6) = 0
		b(7) = 0
		
		sck.RemoteHost = lIP
		sck.RemotePort = 37125
		sck.SendData(b)
		
	End Sub
	
	Public Sub SendModelica(ByVal b() As Byte)
	End Sub

	
	Public Sub GetInfo(ByVal bIP As String)
		
		Dim b(0) As Byte
		
		' Stored before the empty check, so an empty address is still recorded.
		lIP = bIP
		
		On Error Resume Next
		If bIP = "" Then Exit Sub
		
		b(0) = 3
		
		sck.RemoteHost = bIP
		sck.RemotePort = 37125
		sck.SendData(b)
		
	End Sub
	
	Public Sub GetCanStat(ByVal lhost As String)
		
		Dim b(7) As Byte
		Dim l As Integer
		
		On Error Resume Next
		If lhost = "" Then Exit Sub
		
		l = 8
		b(0) = 5
		b(1) = 0
		Call GetIntBytes(b, 2, l)
		
		b(6) = 0
		b(7) = 0
		
		sck.RemoteHost = lhost
		sck.RemotePort = 37125
		sck.SendData(b)
		
	End Sub
	
	Public Sub ResetCANCounters(ByVal lhost As String)
		
		Dim b(7) As Byte
		Dim l As Integer
		
		On Error Resume Next
		If lhost = "" Then Exit Sub
		
		l = 8
		b(0) = 6
		b(1) = 0
		Call GetIntBytes(b, 2, l)
		
		b(6) = 0
		b(7) = 0
		
		sck.RemoteHost = lhost
		sck.RemotePort = 37125
		sck.SendData(b)
		
	End Sub
	
	Private Sub frmUDP2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		On Error Resume Next
		sck.Dispose()
		sck = Nothing
		
	End Sub
	
	' Starts the client
	Public Sub Do_Load()
        On Error Resume Next

        sck = New cudpClient(frmMain)
		sck.Bind()
	End Sub
	
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		
	End Sub
	
	Private WithEvents sck As cudpClient
	

	Private Sub sck_RawDatagram(ByVal sender As FirstGraph.cudpClient, ByVal datagram() As Byte, ByRef handled As Boolean) Handles sck.RawDatagram
		
		On Error Resume Next
		' Type 3 only sets IsAlive; the other types pass the whole datagram to their decoder.
		If datagram(0) = 1 Then
			DecodeLogAnswer(datagram)
		End If
		If datagram(0) = 3 Then
			IsAlive = True
		End If
		If datagram(0) = 5 Then
			DecodeCanStat(datagram)
		End If
		If datagram(0) = 7 Then
			Modelica.MODELICA_DecodeUDP(datagram)
		End If
		
	End Sub

	Public Sub DoDispose()
		
	End Sub
End Class
