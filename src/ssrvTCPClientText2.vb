' Wraps a cWinsock client socket in a small connection state machine that is advanced only by the
' Tick of a timer taken from an ssrvfTCPCLient form. Callers set Host, PortNr and the timeouts,
' then call ConnectClient; the actual Connect runs from tmr_Tick once the reconnect countdown
' reaches zero. Socket events move the state between Connecting, Connected and DissConnected and
' are re-raised as this class's own events, with incoming bytes decoded as ASCII and passed out
' through NewData. Each tick counts down the counter for the current state and ends by raising
' TickSec, so every timeout is measured in ticks.
Option Compare Text
Option Strict Off
Option Explicit On
Friend Class ssrvTCPClientText2
	Private ModName As String
	'---------------------------------------------
	Private Const messMODNAME As String = "ssrvTCPCLient"
	Private CURRENTPROC As String
	Private Const MESSTYPE_ALIVE As Byte = 0
	Private Const DEF_TIMEOUT_MSG As Integer = 120
	Private Const DEF_TIMEOUT_ALIVE As Integer = 40
	Private Const DEF_TIMEOUT_RECONNECT As Integer = 30
	Private Const DEF_TIMEOUT_CONNECT As Integer = 60
	Private Const DEF_TIME_ALIVESEND As Integer = 0
	Private mvarTIMEOUT_MSG As Integer
	Private mvarTIMEOUT_ALIVE As Integer
	Private mvarTIMEOUT_CONNECT As Integer
	Private mvarTIME_RECONNECT As Integer
	Private mvarPORTNR As Short
	Private mvarHOST As String
	Private mvarENABLED As Boolean
	Private mvarConnected As Boolean
	Public Event NewData(ByRef str1 As String)
	Public Event Message(ByRef messstr As String)
	Public Event DissConnected_renamed()
	Public Event Connecting_renamed()
	Public Event Connected_renamed()
	Public MessInfo As String
	Private frm As ssrvfTCPCLient
	Private WithEvents tmr As System.Windows.Forms.Timer
	Private LastUpdated As Date
	Private mState As enuStates
	''' <summary>
	''' Countdown copies of the timeout settings; tmr_Tick decrements them, while Connect and the
	''' matching property setters reload them.
	''' </summary>
	Private mvarTIMEOUT_MSGC As Integer
	Private mvarTIMEOUT_ALIVEC As Integer
	Private mvarTIMEOUT_CONNECTC As Integer
	Private mvarTIME_RECONNECTC As Integer
	Private mvarTIME_ALIVESENDC As Integer
	Private mvarTIME_ALIVESEND As Integer
	Public objProtoCol As ssrvProtoCol
	Private mCheckInterval As Integer

	''' <summary>
	''' Stored locally and also pushed to the current protocol object, so a change takes effect
	''' without reconnecting.
	''' </summary>
	Public Property CheckInterval() As Integer
		Get
			On Error Resume Next
			CheckInterval = mCheckInterval
		End Get
		Set(ByVal Value As Integer)
			On Error Resume Next
			mCheckInterval = Value

			If Not objProtoCol Is Nothing Then
				objProtoCol.CheckInterval = mCheckInterval
			End If
		End Set
	End Property
	Private mConnName As String

	Public Property ConnName() As String
		Get
			ConnName = mConnName
		End Get
		Set(ByVal Value As String)
			mConnName = Value
			' Keeps ModName in step with the connection name.
			ModName = "ssrvTcpClient:" & Value
		End Set
	End Property

	''' <summary>
	''' Returns an empty string when there is no socket.
	''' </summary>
	Public ReadOnly Property GetMyHostName() As Object
		Get
			On Error Resume Next
			If Not sck Is Nothing Then
				GetMyHostName = sck.LocalHostName
			Else
				GetMyHostName = ""
			End If
		End Get
	End Property

	Public ReadOnly Property GetMyHostIP() As Object
		Get
			On Error Resume Next
			If Not sck Is Nothing Then
				GetMyHostIP = sck.LocalIP
			Else
				GetMyHostIP = ""
			End If
		End Get
	End Property
	Private WithEvents sck As cWinsock
	Public ssrvObjID As Short
	Public BRec As Integer
	Public MaxMessSize As Integer

	Public Property Host() As String
		Get
			On Error Resume Next
			Host = mvarHOST
		End Get
		Set(ByVal Value As String)
			On Error Resume Next
			mvarHOST = Value
		End Set
	End Property

	Public Property PortNr() As Short
		Get
			On Error Resume Next
			PortNr = mvarPORTNR
		End Get
		Set(ByVal Value As Short)
			On Error Resume Next
			mvarPORTNR = Value
		End Set
	End Property

	''' <summary>
	''' Setting this, TIMEOUT_CONNECT or TIMEOUT_ALIVE also restarts the matching countdown, so a
	''' new value applies from the next tick.
	''' </summary>
	Public Property TIME_RECONNECT() As Integer
		Get
			On Error Resume Next
			TIME_RECONNECT = mvarTIME_RECONNECT
		End Get
		Set(ByVal Value As Integer)
			On Error Resume Next
			mvarTIME_RECONNECT = Value
			mvarTIME_RECONNECTC = Value
		End Set
	End Property

	Public Property TIMEOUT_CONNECT() As Integer
		Get
			On Error Resume Next
			TIMEOUT_CONNECT = mvarTIMEOUT_CONNECT
		End Get
		Set(ByVal Value As Integer)
			On Error Resume Next
			mvarTIMEOUT_CONNECT = Value
			mvarTIMEOUT_CONNECTC = Value
		End Set
	End Property

	Public Property TIMEOUT_ALIVE() As Integer
		Get
			On Error Resume Next
			TIMEOUT_ALIVE = mvarTIMEOUT_ALIVE
		End Get
		Set(ByVal Value As Integer)
			On Error Resume Next
			mvarTIMEOUT_ALIVE = Value
			mvarTIMEOUT_ALIVEC = Value
		End Set
	End Property
	Public Event TickSec()
	Public Event ConnectFailed(ByVal Mess As String)
	Public Event SendComplete()
	Public Event ByteCounterSend(ByVal ByteSend As Integer, ByVal ByteRemain As Integer)

	''' <summary>
	''' Maps the socket's CtlState code to text; codes not listed here, such as 2 or 3, leave the
	''' result unset.
	''' </summary>
	Public Function ConState() As String
		On Error Resume Next
		If sck Is Nothing Then
			ConState = "No socket"

			Exit Function
		End If
		Select Case sck.CtlState
			Case 0
				ConState = "Connection closed"

				Exit Function
			Case 1
				ConState = "Connection opening"

				Exit Function
			Case 4
				ConState = "Resolving host"

				Exit Function
			Case 5
				ConState = "Host resolved"

				Exit Function
			Case 6
				ConState = "Connecting"

				Exit Function
			Case 7
				ConState = "Connected"

				Exit Function
			Case 8
				ConState = "Closing"

				Exit Function
			Case 9
				ConState = "Error"

				Exit Function
		End Select
	End Function

	''' <summary>
	''' True only when CtlState is 7, the same code that SendData, NewData_Renamed and tmr_Tick
	''' treat as connected.
	''' </summary>
	Public Function IsConnected() As Boolean
		On Error Resume Next
		If sck Is Nothing Then
			IsConnected = False

			Exit Function
		End If
		Dim IntState As Short = sck.CtlState
		If IntState = 7 Then
			IsConnected = True
			Exit Function
		End If
		IsConnected = False
	End Function

	''' <summary>
	''' Does not connect directly: it sets state DissConnected and loads the reconnect countdown, so
	''' tmr_Tick calls Connect after that many ticks. For example, Seconds = 3 on a closed socket
	''' connects on the third tick. An open socket gets 5 instead, and the next tick closes it
	''' first, which forces a reconnect.
	''' </summary>
	Public Sub ConnectClient(ByVal Seconds As Integer)
		On Error Resume Next
		If sck.CtlState = 7 Then
			mvarTIME_RECONNECTC = 5
		Else
			mvarTIME_RECONNECTC = Seconds
		End If
		mState = enuStates.DissConnected
	End Sub

	Public Sub DissConnectClient()
		On Error Resume Next
		' DissConnect sets DissConnected, and this then overrides it with Disabled, so tmr_Tick
		' only keeps the socket closed and never reconnects.
		If mState <> enuStates.Disabled Then
			RaiseEvent Message(MessInfo & ":Disconnected by localhost")
			DissConnect()
			mState = enuStates.Disabled
		End If
	End Sub

	Public Sub DissConnect()
		On Error Resume Next
		If Not sck Is Nothing Then
			If sck.CtlState <> 0 Then
				sck.mClose()
			End If
		End If
		mvarConnected = False
		' DissConnected_renamed fires only when leaving Connected, so failed attempts or repeated
		' calls do not raise it.
		If mState = enuStates.Connected Then
			RaiseEvent DissConnected_renamed()
		End If
		mState = enuStates.DissConnected
		RaiseEvent Message(MessInfo & ":DissConnected from " & mvarHOST)

		' The protocol object is terminated and detached from this instance; a new one can only be
		' attached during sck_ConnectEvent.
		If objProtoCol Is Nothing = False Then
			objProtoCol.Terminate()
			objProtoCol.Parent = Nothing
		End If
		objProtoCol = Nothing
	End Sub

	Private Sub Connect()
		On Error Resume Next
		' With no port or host, the state stays unchanged; if it was DissConnected, the reconnect
		' countdown simply runs again.
		If mvarPORTNR < 1 Or mvarHOST = "" Then
			RaiseEvent Message(MessInfo & ":Error: Portnr or Host not Defined !")
			Exit Sub
		End If
		sck.RemotePort = mvarPORTNR
		sck.RemoteHost = mvarHOST

		' Reloads every countdown so each attempt gets the full connect, alive and reconnect
		' times.
		mvarTIMEOUT_CONNECTC = mvarTIMEOUT_CONNECT
		mvarTIMEOUT_ALIVEC = mvarTIMEOUT_ALIVE
		mvarTIME_RECONNECTC = mvarTIME_RECONNECT


		mState = enuStates.Connecting
		RaiseEvent Message(MessInfo & ":Connecting to " & mvarHOST)
		RaiseEvent Connecting_renamed()
		' Completion is reported asynchronously through sck_ConnectEvent or sck_ErrorEvent; until
		' then the Connecting branch of tmr_Tick enforces TIMEOUT_CONNECT.
		sck.mConnect()
	End Sub
	'------------------------------------------------------------------------

	Public Sub NewData_Renamed()
		'Raises the newdata event
		Dim str1 As String
		Dim BBB() As Byte
		ReDim BBB(100)
		Dim sBBB As Object

		On Error Resume Next
		If sck Is Nothing Then
			Exit Sub
		End If
		' Data is read only while connected; the received Object is decoded byte by byte as ASCII
		' before NewData is raised.
		If sck.CtlState = 7 Then
			sck.GetData(sBBB)
			If Not sBBB Is Nothing Then
				str1 = System.Text.Encoding.ASCII.GetString(sBBB)
			Else
				str1 = ""
			End If
			RaiseEvent NewData(str1)
		End If
	End Sub

	Public Sub Reconnect(ByVal Seconds As Integer)
		DissConnect()
	End Sub
	''' <summary>
	''' Sends only while connected; otherwise the text is dropped without notice.
	''' </summary>
	Public Sub SendData(ByRef str1 As String)
		On Error Resume Next
		If sck.CtlState = 7 Then
			sck.SendData(str1)
		End If

	End Sub
	Private Sub Class_Initialize_Renamed()
		On Error Resume Next
		ModName = "ssrvTcpClient"
		mvarTIMEOUT_MSG = DEF_TIMEOUT_MSG
		mvarTIMEOUT_ALIVE = DEF_TIMEOUT_ALIVE
		mvarTIME_RECONNECT = DEF_TIMEOUT_RECONNECT
		mvarTIMEOUT_CONNECT = DEF_TIMEOUT_CONNECT
		' The defaults are counted in timer ticks.
		mCheckInterval = 10
		mvarENABLED = True
		frm = Nothing
		frm = New ssrvfTCPCLient
		' The form counts its users; Class_Terminate_Renamed decrements the count and closes the
		' form when it falls below one.
		frm.NrOfUsers = frm.NrOfUsers + 1
		tmr = Nothing
		tmr = frm.tmr
		sck = Nothing
		sck = New cWinsock(My.Forms.frmMain)
	End Sub

	Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub

	Private Sub Class_Terminate_Renamed()
		On Error Resume Next
		DissConnect()
		tmr = Nothing
		frm.NrOfUsers = frm.NrOfUsers - 1
		If frm.NrOfUsers < 1 Then
			frm.Close()
		End If
		frm = Nothing
		sck.Dispose()
		sck = Nothing
	End Sub

	Public Sub sck_CloseEvent() Handles sck.CloseEvent
		On Error Resume Next
		RaiseEvent Message(MessInfo & ":" & mvarHOST & " is closing connection")
		DissConnect()
	End Sub

	Public Sub sck_ConnectEvent() Handles sck.ConnectEvent
		On Error Resume Next
		CURRENTPROC = "sck_Connect"

		' The protocol object is cleared before Connected_renamed is raised, so the wiring block
		' below runs only if a handler of that event assigns a new one.
		objProtoCol = Nothing
		If sck.RemotePort = sck.LocalPort And CStr(sck.RemoteHostIP) = "127.0.0.1" Then
			DissConnect()

			Exit Sub
		End If
		mState = enuStates.Connected
		RaiseEvent Connected_renamed()

		If Not objProtoCol Is Nothing Then
			objProtoCol.Parent = Me

			objProtoCol.tmrSlow = Nothing
			objProtoCol.tmrSlow = frm.tmrSlow
			objProtoCol.tmrFast = frm.tmrFast
			objProtoCol.CheckInterval = mCheckInterval
		End If
		RaiseEvent Message(MessInfo & ":Connected to " & mvarHOST)

		messGlobal.messOBJ.LogMess(2, messMODNAME, CURRENTPROC, sck.RemoteHost & ": Connected")


	End Sub


	Private Sub sck_DataArrival(ByVal bytestotal As Integer) Handles sck.DataArrival
		On Error Resume Next

		NewData_Renamed()

	End Sub

	Private Sub sck_SendComplete() Handles sck.SendComplete

		RaiseEvent SendComplete()

	End Sub

	Private Sub sck_SendProgress(ByVal bytessent As Integer, ByVal bytesremaining As Integer) Handles sck.SendProgress

		RaiseEvent ByteCounterSend(bytessent, bytesremaining)

	End Sub

	Private Sub tmr_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmr.Tick
		On Error Resume Next

		Select Case mState
			Case enuStates.Connected
				If sck.CtlState <> 7 Then
					RaiseEvent Message(MessInfo & ":Error: socket state ")
					DissConnect()

					Exit Sub
				End If
				' A TIMEOUT_ALIVE of 0 disables this check. Otherwise the connection is dropped
				' once the countdown, reloaded only by Connect and the setter, reaches zero; with
				' the default of 40, that happens on the 40th tick.
				If mvarTIMEOUT_ALIVE > 0 Then
					mvarTIMEOUT_ALIVEC = mvarTIMEOUT_ALIVEC - 1
					If mvarTIMEOUT_ALIVEC < 1 Then
						mvarTIMEOUT_ALIVEC = mvarTIMEOUT_ALIVE
						RaiseEvent Message(MessInfo & ":Error: Alive timeout ")
						DissConnect()
					End If
				End If

			Case enuStates.Connecting
				If mvarTIMEOUT_CONNECT > 0 Then
					mvarTIMEOUT_CONNECTC = mvarTIMEOUT_CONNECTC - 1
					' On expiry, callers are told through Message and ConnectFailed. DissConnect
					' then returns to DissConnected, so the reconnect countdown begins.
					If mvarTIMEOUT_CONNECTC < 1 Then

						RaiseEvent Message(MessInfo & ":Error: connect timeout")
						mvarTIMEOUT_CONNECTC = mvarTIMEOUT_CONNECT
						If mState = enuStates.Connecting Then
							RaiseEvent ConnectFailed("Timeout trying to connect.")
						End If
						DissConnect()
					End If
				End If
			Case enuStates.DissConnected
				' Any socket left open in this state, for example by ConnectClient on a live
				' connection, is closed before the next attempt.
				If sck.CtlState > 0 Then
					sck.mClose()
				End If
				' The countdown also runs when TIME_RECONNECT is 0 but the counter is still
				' positive, which gives the single attempt requested by ConnectClient. After that
				' attempt the counter reloads to 0, so no further reconnects happen.
				If mvarTIME_RECONNECT > 0 Or mvarTIME_RECONNECTC > 0 Then
					mvarTIME_RECONNECTC = mvarTIME_RECONNECTC - 1
					If mvarTIME_RECONNECTC < 1 Then
						mvarTIME_RECONNECTC = mvarTIME_RECONNECT
						Connect()
					End If
				End If
			' In Disabled, the only other state, the socket is just kept closed.
			Case Else
				If sck.CtlState <> 0 Then
					sck.mClose()
				End If

		End Select

		RaiseEvent TickSec()
	End Sub

	Private Sub sck_ErrorEvent(ByVal Number As Integer, ByVal Description As String, ByVal Scode As Long, ByVal Source As String, ByVal HelpFile As String, ByVal HelpContext As Long, ByVal CancelDisplay As Boolean) Handles sck.ErrorEvent
		On Error Resume Next
		CURRENTPROC = "sck_Error"


		messGlobal.messOBJ.LogMess(1, messMODNAME, CURRENTPROC, Description)
		RaiseEvent Message(MessInfo & ":Socket error: " & Description)

		' ConnectFailed is raised only for errors during a connect attempt. Every error ends in
		' DissConnect, which starts the reconnect countdown.
		If mState = enuStates.Connecting Then
			RaiseEvent ConnectFailed(Description)

		End If
		DissConnect()

	End Sub

	''' <summary>
	''' Disabled is the only state in which tmr_Tick never reconnects.
	''' </summary>
	Private Enum enuStates As Integer
		Disabled = 0
		DissConnected = 1
		Connecting = 2
		Connected = 3
	End Enum
End Class
