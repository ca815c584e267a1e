' Runs a command-and-reply conversation with a controller over a text TCP client. Received text
' piles up in DataString until the awaited string appears and the trimmed tail ends in WSIGN;
' LastCommandRet is then raised with code 0. State gates what may happen: after a connect the
' class runs an init step that sends a carriage return and waits for ">", and new commands start
' only from the idle state. Each per-second tick from the client drives both the command timeout
' and an optional wait after a send. SendCommandSync hands the whole exchange to a frmQSync window
' and then maps error codes to text. Option Compare Text makes plain string comparisons here
' ignore case.
Option Compare Text
Friend Class TelnetConnection
    Dim f As frmQSync = Nothing
    Event Message(ByRef messstr As Object)
    Event LastCommandRet(ByVal CmdCode As Object, ByVal ErrCode As Short, ByRef DataString As String)
    Event BytesRecived(ByVal Bytes As Integer)
    Event ByteCounterSend(ByVal BytesSent As Integer, ByVal BytesReamin As Integer)
    Event SendComplete()
    Public WaitTime As Integer
    Public CheckForConnection As Boolean 'PAC Linux
    ''' <summary>
    ''' SendCommand goes ahead when State is idle or connecting, while SendCommandSync goes ahead
    ''' only when it is idle.
    ''' </summary>
    Const STATE_IDLE As Short = 0
    Const STATE_CONNECTING As Short = 1
    Const STATE_WAITINGFORCOMMAND As Short = 2
    Const STATE_INIT As Short = 3
    Const STATE_WAITINGINIT As Short = 4
    ''' <summary>
    ''' Holds every chunk received for the current reply. It is cleared when the reply completes,
    ''' times out, is aborted, or matches an error.
    ''' </summary>
    Dim DataString As New System.Text.StringBuilder
    Dim State As Integer
    Dim ownerform As Form
    Dim WithEvents tm As New Timer
    Dim WithEvents tcp As ssrvTCPClientText2
    Public WithEvents udpmc As cMcCheck
    Dim mCommandTimeOut As Integer
    Dim mInitTimeOut As Integer
    ''' <summary>
    ''' Passed back in every LastCommandRet so listeners can tell which command the result belongs
    ''' to.
    ''' </summary>
    Dim LastCommand As Integer
    Dim LastCommandString As String
    ''' <summary>
    ''' Set by SendCommandSync for each call, and to "&gt;" during init.
    ''' </summary>
    Dim WaitForString As String
    Dim Bytes As Integer
    Public Unit As Integer
    Public prog As Integer
    Public bl As Integer
    Public IsPac As Boolean
    Public IsPar As Boolean
    Dim lHostName As String
    Dim lPortNr As Integer
    Public Level As Integer
    Public UpdateUnit As Boolean
    Public IsTerminal As Boolean 'Pacsystem direct Send
    Public TerminalBuffer As String 'Pacsystem direct Send
    Dim mf As Form
    Dim mShowSend As Boolean
    Public WaitErrTables As Integer
    ''' <summary>
    ''' WaitEnabled starts the tmr2 countdown after a send in ShowSend mode. Reset_Renamed asks tmr2
    ''' to drop that wait on its next run.
    ''' </summary>
    Dim WaitEnabled As Boolean
    Dim Reset_Renamed As Boolean
    Public Controller_type As Integer
    Public PassWordSet As Boolean
    Event Controller_WD() 'PAC System
    Public Property HostName() As String
        Get
            HostName = lHostName
        End Get
        Set(ByVal Value As String)
            ' udpmc is created in the constructor, so this setter must run only after
            ' construction.
            udpmc.HostName = Value
            lHostName = Value
        End Set
    End Property
    Public Property PortNr() As Integer
        Get
            PortNr = lPortNr
        End Get
        Set(ByVal Value As Integer)
            lPortNr = Value
        End Set
    End Property

    ''' <summary>
    ''' Reports the same code 10001 that a timeout uses, which SendCommandSync turns into "Command
    ''' aborted."
    ''' </summary>
    Public Sub AbortCommand()
        On Error Resume Next
        RaiseEvent LastCommandRet(LastCommand, 10001, "")
        State = STATE_IDLE
        DataString.Clear()
        If frmpr2.Visible Then frmpr2.Close()
    End Sub
    ''' <summary>
    ''' With an empty host this returns after setting ownerform and UpdateUnit, without connecting.
    ''' The result arrives later through tcp_Connected or tcp_ConnectFailed.
    ''' </summary>
    Public Sub Connect(ByRef lownerform As Object)
        On Error Resume Next
        UpdateUnit = True
        ownerform = Nothing
        ownerform = lownerform
        If lHostName = "" Then
            Exit Sub
        End If
        ' These are the same client settings as in Class_Initialize_Renamed, set again before each
        ' connect.
        tcp.TIME_RECONNECT = 0
        tcp.TIMEOUT_CONNECT = 30
        tcp.TIMEOUT_ALIVE = 0
        tcp.Host = lHostName
        tcp.PortNr = lPortNr
        tcp.ConnectClient(1)
        frmpr2.Init(ownerform, "Connecting", "Connecting to: " & HostName, Me)
    End Sub
    Public ReadOnly Property Connected() As Boolean
        Get
            On Error Resume Next
            Connected = tcp.IsConnected
        End Get
    End Property
    Dim mInitated As Boolean
    ''' <summary>
    ''' Reads False whenever the socket is down, whatever the stored flag says.
    ''' </summary>
    Public Property Initated() As Boolean
        Get
            On Error Resume Next
            If tcp.IsConnected = False Then
                Initated = False
                Exit Property
            End If
            Initated = mInitated
        End Get
        Set(ByVal Value As Boolean)
            On Error Resume Next
            mInitated = Value
        End Set
    End Property
    Public Sub Disconnect()
        On Error Resume Next
        mInitated = False
        tcp.DissConnectClient()
    End Sub
    ''' <summary>
    ''' Sends without waiting. The outcome comes later as LastCommandRet, either from tcp_NewData or
    ''' from the timeout in tmr. Bytes restarts at 0 so BytesRecived counts this command only.
    ''' </summary>
    Public Sub SendCommand(ByVal CommandNr As Integer, ByVal str1 As String, ByVal CommandTimeOut As Integer)
        On Error Resume Next
        Bytes = 0
        If tcp.IsConnected = False Then
            MsgBox("Controller not connected.")
            Exit Sub
        End If
        ' The empty Case bodies leave the Select and carry on to the send.
        Select Case State
            Case STATE_IDLE
            Case STATE_CONNECTING
            Case STATE_WAITINGFORCOMMAND
                Exit Sub
            Case STATE_INIT, STATE_WAITINGINIT
                Exit Sub
        End Select
        ' tmr lowers this by one each tick, and a value of -1 turns the timeout off.
        mCommandTimeOut = CommandTimeOut
        State = STATE_WAITINGFORCOMMAND
        LastCommand = CommandNr
        LastCommandString = str1
        LogMessLog(str1)
        tcp.SendData(LastCommandString)
    End Sub
    ''' <summary>
    ''' Blocks inside frmQSync.ShowWindow, which fills ErrID and DataString through its ByRef
    ''' arguments. Code 10000 means the socket is down, and codes 2, 3 and 4 mean the current State
    ''' refused the call.
    ''' </summary>
    Public Sub SendCommandSync(ByVal CommandNr As Integer, ByVal str1 As String, ByVal CommandTimeOut As Integer, ByRef ErrID As Integer, ByRef ErrText As String, ByRef DataString As String, ByRef owner As Form, ByRef WaitString As String, Optional ByRef ShowSend As Boolean = False, Optional ByRef WaitErrTable As Object = Nothing, Optional ByRef WaitStart As Object = Nothing, Optional ByRef LookForPassword As Object = Nothing)
        On Error Resume Next
        ' A timed wait that the last reply ended is cancelled now, not on the next tick, so it
        ' cannot end this command early.
        If Reset_Renamed Then tmr2()
        mShowSend = ShowSend
        If tcp.IsConnected = False Then
            ErrID = 10000
            ErrText = "Controller not connected."
            Exit Sub
        End If
        Select Case State
            Case STATE_IDLE
            Case STATE_CONNECTING
                ErrID = 2
                ErrText = "Error. Controller not connected"
                Exit Sub
            Case STATE_WAITINGFORCOMMAND
                ErrID = 3
                ErrText = "Error. Waiting for response from controller"
                Exit Sub
            Case STATE_INIT, STATE_WAITINGINIT
                ErrID = 4
                ErrText = "Error. Controller initating."
                Exit Sub
        End Select
        WaitForString = WaitString
        ' When no table is passed, only the local parameter is set to 0, so WaitErrTables keeps
        ' the value from the previous call.
        If Not IsNothing(WaitErrTable) Then
            WaitErrTables = WaitErrTable
        Else
            WaitErrTable = 0
        End If
        If IsNothing(f) Then
            f = New frmQSync()
        End If
        If IsNothing(WaitStart) Then
            f.ShowWindow(Me, CommandNr, str1, CommandTimeOut, owner, ErrID, DataString, ShowSend)
        Else
            f.ShowWindow(Me, CommandNr, str1, CommandTimeOut, owner, ErrID, DataString, ShowSend, , WaitStart)
        End If
        ' The window is thrown away after each call, so tmr2 and tcp_SendComplete update progress
        ' only while a call is open.
        f.Dispose()
        f = Nothing
        ' The table text is used only when ErrID is within bounds. For example, ErrID 5 against a
        ' table whose upper bound is 3 leaves ErrText as it is.
        If WaitErrTables <> 0 And ErrID <> 0 Then
            If ErrID <= UBound(ErrTables.Errs(WaitErrTables).ErrTexts) Then
                ErrText = ErrTables.Errs(WaitErrTables).ErrTexts(ErrID)
            End If
        End If
        ' Code 10001 replaces any text from the table.
        If ErrID = 10001 Then ErrText = "Command aborted."
    End Sub
    Public Sub TerminalSend(ByVal str1 As String)
        On Error Resume Next
        If tcp.IsConnected Then tcp.SendData(str1)
    End Sub
    ''' <summary>
    ''' Runs once for each TickSec. For commands 1 and 2 the progress window shows how many
    ''' characters have arrived so far.
    ''' </summary>
    Private Sub tmr()
        On Error Resume Next
        Select Case State
            Case STATE_WAITINGFORCOMMAND
                If LastCommand = 1 Then frmpr2.SetText(CStr(DataString.Length))
                If LastCommand = 2 Then frmpr2.SetText(CStr(DataString.Length))
                If mCommandTimeOut = -1 Then Exit Sub
                ' With CommandTimeOut 3, three ticks take it to 2, 1 and then 0, and the third
                ' tick ends the command with code 10001.
                mCommandTimeOut = mCommandTimeOut - 1
                If mCommandTimeOut < 1 Then
                    RaiseEvent LastCommandRet(LastCommand, 10001, "")
                    DataString.Clear()
                    If WaitEnabled = True Then Reset_Renamed = True
                    State = STATE_IDLE
                    If frmpr2.Visible Then frmpr2.Close()
                End If
            ' tcp_Connected sets STATE_INIT. The first tick after that sends a carriage return and
            ' allows five ticks for ">" to come back.
            Case STATE_INIT
                mInitTimeOut = 5
                State = STATE_WAITINGINIT
                WaitForString = ">"
                tcp.SendData(vbCr)
            Case STATE_WAITINGINIT
                mInitTimeOut = mInitTimeOut - 1
                ' When init runs out of time, the state returns to idle without any event being
                ' raised.
                If mInitTimeOut < 1 Then
                    DataString.Clear()
                    If frmpr2.Visible Then frmpr2.Close()
                    State = STATE_IDLE
                End If
        End Select
    End Sub
    ''' <summary>
    ''' The Static values keep their state between calls. The first tick of a wait copies WaitTime
    ''' in, and later ticks count it down. With WaitTime 2, the third tick completes the command
    ''' with code 0 and whatever text has arrived.
    ''' </summary>
    Private Sub tmr2()
        Static IsAlive2 As Boolean
        Static WaitTime2 As Integer
        ' A reset clears the wait and returns without counting down.
        If Reset_Renamed Then
            WaitEnabled = False
            IsAlive2 = False
            mShowSend = False
            Reset_Renamed = False
            Exit Sub
        End If
        If WaitEnabled = True Then
            If Not IsNothing(f) Then
                f.UpdateProg(2)
            End If
            If IsAlive2 = False Then
                WaitTime2 = WaitTime
                IsAlive2 = True
            Else
                WaitTime2 = WaitTime2 - 1
            End If
            ' A set IsAlive flag ends the wait on this tick.
            If modMain.IsAlive = True Then
                WaitTime2 = 0
            End If
            If WaitTime2 <= 0 Then
                IsAlive2 = False
                RaiseEvent LastCommandRet(LastCommand, 0, DataString.ToString)
                DataString.Clear()
                State = STATE_IDLE
                If frmpr2.Visible Then frmpr2.Close()
                WaitEnabled = False
                mShowSend = False
                If Not IsNothing(f) Then
                    f.UpdateProg(1)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' udpmc is built from mf, which New assigns before calling this.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        On Error Resume Next
        udpmc = New cMcCheck(mf)
        tcp = New ssrvTCPClientText2
        tcp.TIME_RECONNECT = 0
        tcp.TIMEOUT_CONNECT = 30
        tcp.TIMEOUT_ALIVE = 0
    End Sub
    Public Sub New(ByVal lf As Form)
        MyBase.New()
        mf = Nothing
        mf = lf
        Class_Initialize_Renamed()
    End Sub
    Private Sub Class_Terminate_Renamed()
        On Error Resume Next
        tcp.DissConnectClient()
        tcp = Nothing
    End Sub
    Private Sub tcp_ByteCounterSend(ByVal ByteSend As Integer, ByVal ByteRemain As Integer) Handles tcp.ByteCounterSend
        On Error Resume Next
        RaiseEvent ByteCounterSend(ByteSend, ByteRemain)
    End Sub
    Private Sub tcp_Connected() Handles tcp.Connected_renamed
        On Error Resume Next
        LogMessLog("TCPIP: Connected")
        ' The next tick begins init. Turning udpmc off and on again restarts its checking.
        State = STATE_INIT
        udpmc.Enabled = False
        udpmc.Enabled = True
    End Sub
    Private Sub tcp_ConnectFailed(ByVal Mess As String) Handles tcp.ConnectFailed
        On Error Resume Next
        LogMessLog("TCPIP: ConnectFailed (" & Mess & ")")
        If frmpr2.Visible Then frmpr2.Close()
        MsgBox("Connection Failed !", MsgBoxStyle.Exclamation)
        State = STATE_IDLE
    End Sub
    Private Sub tcp_DissConnected() Handles tcp.DissConnected_renamed
        On Error Resume Next
        ' State is not reset here. Only the Initated flag and the progress window are dealt with.
        IsClosed = True
        mInitated = False
        LogMessLog("TCPIP: DissConnected")
        If frmpr2.Visible Then frmpr2.Close()
    End Sub
    Private Sub tcp_Message(ByRef messstr As String) Handles tcp.Message
        On Error Resume Next
        LogMessLog("TCPIP: Message (" & messstr & ")")
        RaiseEvent Message(messstr)
    End Sub
    ''' <summary>
    ''' Terminal mode skips the state machine and only buffers raw text. Otherwise text is examined
    ''' only while a command or init is waiting for its reply.
    ''' </summary>
    Private Sub tcp_NewData(ByRef str1 As String) Handles tcp.NewData
        On Error Resume Next
        LogMessLog(str1)
        If tcp.IsConnected = False Then Exit Sub
        If IsTerminal = True Then
            TerminalBuffer = TerminalBuffer & str1
            Exit Sub
        End If
        Dim i, j As Integer
        Dim tmpstr, mystring As String
        Bytes = Bytes + Len(str1)
        RaiseEvent BytesRecived(Bytes)
        DataString.Append(str1)
        mystring = DataString.ToString
        If State = STATE_WAITINGFORCOMMAND Or State = STATE_WAITINGINIT Then
            ' Only this working copy has the banner removed, so the ">" in the banner cannot
            ' complete init.
            If State = STATE_WAITINGINIT Then mystring = Replace(mystring, "connected>", "", , , CompareMethod.Text)
            'Next line is controller specific.
            If WaitErrTables <> 0 Then
                ' A nonzero result from CheckErrs ends the command with that code and the raw
                ' text.
                j = CheckErrs(1, mystring)
                If j <> 0 Then
                    RaiseEvent LastCommandRet(LastCommand, j, mystring)
                    DataString.Clear()
                    mystring = ""
                    State = STATE_IDLE
                    If frmpr2.Visible Then frmpr2.Close()
                    If WaitEnabled = True Then Reset_Renamed = True
                    Exit Sub
                End If
            End If
            If InStr(1, mystring, "Bad size", CompareMethod.Text) <> 0 Then MsgBox("Bad size, memory will be formatted and repaired.", MsgBoxStyle.Exclamation)
            ' i is the 1-based position of the first match, or 0 if there is none.
            i = InStr(1, mystring, WaitForString, CompareMethod.Text)
            If i = 0 Then
                ' While waiting for "Password:", the text ">>" counts as a match and sets WSIGN to
                ' ">".
                If WaitForString = "Password:" Then
                    i = InStr(1, mystring, ">>", CompareMethod.Text)
                    If i <> 0 Then WSIGN = ">"
                End If
            End If
            ' The pager prompt is taken out of the stored text and a space is sent to fetch the
            ' next page, so the reply builds up without prompts.
            If InStr(1, mystring, "Press <space> for more", CompareMethod.Text) <> 0 Then
                mystring = Replace(mystring, "Press <space> for more", "", , , CompareMethod.Text)
                DataString.Clear()
                DataString.Append(mystring)
                tcp.SendData(" ")
            End If
            If i <> 0 Then
                ' CR, LF and spaces are stripped from the text after the match. For example,
                ' "OK\r\n> " waited on with "OK" becomes "OK>", and its last character is then
                ' compared with WSIGN.
                If i < Len(mystring) Then
                    tmpstr = Mid(mystring, i)
                    tmpstr = Replace(tmpstr, vbCr, "", , , CompareMethod.Text)
                    tmpstr = Replace(tmpstr, vbLf, "", , , CompareMethod.Text)
                    tmpstr = Replace(tmpstr, " ", "", , , CompareMethod.Text)
                Else
                    ' When the match sits at the last character, the whole untrimmed text is
                    ' checked.
                    tmpstr = mystring
                End If
                If Len(tmpstr) > 0 Then
                    If Mid(tmpstr, Len(tmpstr), 1) = WSIGN Then
                        If WaitEnabled = True Then Reset_Renamed = True
                        ' UpdateUnit is True only for the first reply after Connect, and is
                        ' cleared straight afterwards.
                        DecodeGetLevel(mystring, Me, UpdateUnit)
                        UpdateUnit = False
                        RaiseEvent LastCommandRet(LastCommand, 0, mystring)
                        DataString.Clear()
                        mystring = ""
                        State = STATE_IDLE
                        ' Here the window is told to close through DoClose rather than by calling
                        ' Close.
                        If frmpr2.IsVisible Then frmpr2.DoClose = True
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub tcp_SendComplete() Handles tcp.SendComplete
        On Error Resume Next
        ' In ShowSend mode a finished send starts the tmr2 wait and clears IsAlive, so the wait
        ' then ends either by countdown or when IsAlive is set again.
        If mShowSend Then
            IsAlive = False
            WaitEnabled = True
            If Not IsNothing(f) Then
                f.UpdateProg(0, 1, WaitTime)
            End If
        End If
        RaiseEvent SendComplete()
    End Sub
    Private Sub tcp_TickSec() Handles tcp.TickSec
        On Error Resume Next
        tmr()
        tmr2()
    End Sub
    Private Sub udpmc_ControllerRestart() Handles udpmc.ControllerRestart
        ' Setting IsAlive here lets tmr2 end a pending wait early.
        IsAlive = True
    End Sub
    Private Sub udpmc_ControllerStateChanged(ByVal NewState As Integer) Handles udpmc.ControllerStateChanged
        ' Only state 2 raises Controller_WD, and other values are ignored.
        If NewState = 2 Then RaiseEvent Controller_WD()
    End Sub
End Class
