' Runs text commands against a controller over a TcpClient while a modal dialog is shown, with
' background workers doing the blocking network work. Connect fills an ArgumentTypeConnect and
' starts BackgroundWorker2, whose DoWork_1 handler opens the socket. SendCommandSync fills an
' ArgumentType and starts BackgroundWorker1, which sends the text and reads replies until
' DecodeData sees the awaited prompt. In both cases the caller blocks in ShowDialog, the
' RunWorkerCompleted handler closes the form, and the results are read back from the same argument
' object the worker filled in. Option Compare Text makes the string comparisons here
' case-insensitive.
Option Compare Text

Imports System.Threading
Imports System.Net.Sockets
Imports System.Text
Imports System.IO

Public Class TClient
    ''' <summary>
    ''' Carries a send request into BackgroundWorker1 and its outcome back out: the worker writes
    ''' ErrID, ErrText and DataString, and SendCommandSync reads them after the dialog closes.
    ''' </summary>
    Public Class ArgumentType
        Public Client As TcpClient
        Public Sendstring As String = ""
        Public CommandTimeOut As Integer = 5000
        Public ErrID As Integer = 0
        Public ErrText As String = ""
        Public DataString As String = ""
        Public WaitString As String = ""
        Public ShowSend As Boolean
        Public WaitErrTable As Boolean
        Public WaitStart As Integer
        Public LookForPassword As Boolean
    End Class

    ''' <summary>
    ''' Carries connect parameters to BackgroundWorker2; ErrText stays empty on success and holds
    ''' the exception message on failure.
    ''' </summary>
    Public Class ArgumentTypeConnect
        Public Client As TcpClient
        Public Host As String = ""
        Public port As Integer = 23
        Public TimeOUt As Integer = 0
        Public ErrText As String = ""
    End Class

    Dim mclient As TcpClient = New TcpClient
    ''' <summary>
    ''' Gates DecodeData, which only inspects data while this is STATE_WAITINGFORCOMMAND or
    ''' STATE_WAITINGINIT; it is reset to 0 (STATE_IDLE) once the prompt is found.
    ''' </summary>
    Dim state As Integer
    Const STATE_IDLE As Short = 0
    Const STATE_CONNECTING As Short = 1
    Const STATE_WAITINGFORCOMMAND As Short = 2
    Const STATE_INIT As Short = 3
    Const STATE_WAITINGINIT As Short = 4
    Public WaitErrTables As Integer

    ''' <summary>
    ''' Final character that marks a complete reply; DecodeData compares it with the last non-blank
    ''' character from the awaited string onward.
    ''' </summary>
    Dim WSIGN As String = ">"
    Public prog As Integer
    Public bl As Integer
    Public IsPac As Boolean
    Public IsPar As Boolean
    Public Level As Integer
    Public UpdateUnit As Boolean
    Public Unit As Integer
    Public CheckForConnection As Boolean = False
    Dim Reset_Renamed As Boolean
    Public Controller_type As Integer

    Public PassWordSet As Boolean

    Private mInitated As Boolean
    Private mWaitTime As Integer

    '****************************************************************************
    Public ReadOnly Property Connected() As Boolean
        Get
        ' Reflects mclient, which only Connect replaces; SendCommandSync works on the client
        ' passed to it instead.
        Return mclient.Connected()
        End Get
    End Property
    Property WaitTime() As Integer
        Get
            Return mWaitTime
        End Get
        Set(ByVal value As Integer)
            mWaitTime = value
        End Set
    End Property


    '****************************************************************************
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork          'Sends Command and waits for answer

        Dim argument As ArgumentType = e.Argument

        Dim currentClient As TcpClient = argument.Client

        Dim sb As StringBuilder = New StringBuilder()

        Dim sret As String = ""
        Dim s As String = ""
        Dim cont As Boolean = True
        Dim bytes(1000) As Byte
        Dim recv As Integer = 0

        Try

            ' Buffer to store the response bytes.
            Dim nwStream As NetworkStream = currentClient.GetStream()
            Dim writer As New StreamWriter(nwStream)
            Dim readBuffer(1023) As Byte
            Dim numberOfBytesRead As Integer = 0
            ' Must be set before any call to DecodeData, because DecodeData ignores data in any
            ' other state.
            state = STATE_WAITINGFORCOMMAND
            ' A Read that gets nothing within CommandTimeOut milliseconds throws, which lands in
            ' the Catch with ErrID 10002.
            nwStream.WriteTimeout = argument.CommandTimeOut
            nwStream.ReadTimeout = argument.CommandTimeOut
            ' Incoming message may be larger than the buffer size.
            If argument.WaitStart <> 0 Then System.Threading.Thread.Sleep(argument.WaitStart)
            If nwStream.CanRead Then

                ' Bytes already waiting after the optional WaitStart pause are read and discarded,
                ' so old output is not taken as the reply to this command.
                If nwStream.DataAvailable Then
                    Do
                        numberOfBytesRead = nwStream.Read(readBuffer, 0, readBuffer.Length)
                    Loop While nwStream.DataAvailable
                End If

                writer.Write(argument.Sendstring)
                writer.Flush()

                ' Decoding waits while more bytes are immediately available, so DecodeData usually
                ' sees the reply at a pause in the stream; it returns False once the awaited
                ' prompt ends the buffer.
                Do While cont
                    numberOfBytesRead = nwStream.Read(readBuffer, 0, readBuffer.Length)
                    If numberOfBytesRead = 0 Then Throw New IOException("Connection closed by remote host.")
                    ' ASCII decoding turns any byte above 127 into '?'.
                    sb.Append(System.Text.Encoding.ASCII.GetString(readBuffer, 0, numberOfBytesRead))
                    If nwStream.DataAvailable Then

                        cont = True
                    Else

                        cont = DecodeData(currentClient, sb, argument.WaitString, False, s, recv)
                    End If
                Loop
            Else
                Debugger.Break()
            End If
            ' recv is only changed by DecodeData, which sets it to 0 on success, so a completed
            ' read reports ErrID 0.
            argument.ErrID = recv
            argument.DataString = s
        Catch ex As Exception
            ' Any exception, including a read timeout or the remote host closing the connection,
            ' is reported as 10002 with the exception message.
            argument.ErrID = 10002
            argument.ErrText = ex.Message
            argument.DataString = ""
        End Try
    End Sub

    Sub SendCommand(ByVal _client As TcpClient, ByVal Host As String, ByVal PortNr As String, ByVal Action As Integer, ByVal SendString As String, ByRef ReturnString As String, ByVal owner As Form)

        Dim Args As New ArgumentType
        BackgroundWorker1.RunWorkerAsync(Args)
        ShowDialog(owner)

    End Sub

    Private Sub BackgroundWorker2_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
    End Sub
    ''' <summary>
    ''' Returns True to keep reading, or False when the reply is complete. In that case it hands
    ''' back the whole buffer, not just the part from the prompt on, and sets ret to 0. Example:
    ''' datas "abc" &amp; vbCrLf &amp; "OK &gt;" with WaitForString "OK" gives pos 6. Stripping CR,
    ''' LF and spaces leaves str3 "OK&gt;", whose last character matches WSIGN, so the reply is
    ''' complete. If the awaited text is found but the tail ends otherwise, reading continues.
    ''' </summary>
    Private Function DecodeData(ByVal Client As TcpClient, ByVal Datastring As StringBuilder, ByVal WaitForString As String, ByVal WaitEnabled As Boolean, ByRef returnstring As String, ByRef ret As Integer) As Boolean
        ' Runtime errors here are skipped and execution goes on with the next statement, so they
        ' never reach the read loop as exceptions.
        On Error Resume Next
        Dim pos As Integer
        Dim str3 As String
        Dim datas As String = Datastring.ToString

        If state = STATE_WAITINGFORCOMMAND Or state = STATE_WAITINGINIT Then

            ' During initialisation this banner text is removed, so its ">" cannot end the reply
            ' early.
            If state = STATE_WAITINGINIT Then datas = Replace(datas, "connected>", "", , , vbTextCompare)

            If WaitErrTables Then
            End If
            pos = InStr(1, datas, WaitForString, vbTextCompare)
            If pos = 0 Then

                'Replace Password Phrase with >
                If WaitForString = "Password:" Then
                    ' When waiting for the password prompt, a ">>" in the buffer sets pos, and the
                    ' check below then treats it like a found prompt.
                    pos = InStr(1, datas, ">>", vbTextCompare)
                    If pos <> 0 Then WSIGN = ">"

                End If

            End If

            ' The pager prompt is cut from the buffer and a space is written back so the remote
            ' side sends the next page; the text collected so far is kept.
            If InStr(1, datas, "Press <space> for more", vbTextCompare) Then
                datas = Replace(datas, "Press <space> for more", "", , , vbTextCompare)
                Datastring.Clear()
                Datastring.Append(datas)
                Dim writer As New StreamWriter(Client.GetStream())
                writer.Write(" ")
                writer.Flush()


            End If

            If pos Then '  If we found the string we are waiting for
                ' When pos points at the last character, the whole buffer is checked instead of
                ' the tail.
                If pos < Len(datas) Then
                    str3 = Mid(datas, pos)
                    str3 = Replace(str3, vbCr, "", , , vbTextCompare)
                    str3 = Replace(str3, vbLf, "", , , vbTextCompare)
                    str3 = Replace(str3, " ", "", , , vbTextCompare)
                Else
                    str3 = datas

                End If

                If Len(str3) > 0 Then
                    ' Because of Option Compare Text these comparisons ignore case; a password
                    ' prompt may also end in ':'.
                    If Mid(str3, Len(str3), 1) = WSIGN Or (WaitForString = "Password:" And Mid(str3, Len(str3), 1) = ":") Then
                        If WaitEnabled Then Reset_Renamed = True
                        ret = 0
                        returnstring = datas
                        Datastring.Clear()

                        datas = ""
                        ' Back to STATE_IDLE, so further calls do nothing until the next send sets
                        ' the state again.
                        state = 0
                        Return False
                    End If
                End If
            End If

        End If
        Return True
    End Function

    ''' <summary>
    ''' Blocks the caller until BackgroundWorker1 finishes. On return ErrID is 0 on success, 10000
    ''' when the client is not connected, and 10002 when the worker hit an exception; DataString
    ''' holds the full reply buffer.
    ''' </summary>
    Sub SendCommandSync( _
    ByVal CommandNr As Integer, _
    ByVal Sendstring As String, _
    ByVal CommandTimeOut As Integer, _
    ByRef ErrID As Integer, _
    ByRef ErrText As String, _
    ByRef DataString As String, _
    ByRef owner As Form, _
      ByRef WaitString As String, _
      ByRef ShowSend As Boolean, _
      Optional ByRef WaitErrTable As Object = Nothing, _
      Optional ByRef WaitStart As Object = Nothing, _
      Optional ByRef LookForPassword As Object = Nothing, _
      Optional ByVal client As TcpClient = Nothing _
      )
        'Calls the async subroutine to send the command and waits for answer from the controller
        On Error Resume Next
        ' Omitted optional arguments are Nothing, which CBool and CInt turn into False and 0, so
        ' no start delay is used.
        Dim args As New ArgumentType With {.Client = client, _
        .CommandTimeOut = CommandTimeOut, _
        .ErrID = 0, _
        .ErrText = "", _
        .DataString = "", _
          .LookForPassword = CBool(LookForPassword), _
        .Sendstring = Sendstring, _
        .ShowSend = ShowSend, _
        .WaitErrTable = CBool(WaitErrTable), _
        .WaitStart = CInt(WaitStart), _
        .WaitString = WaitString}
        If Not client.Connected Then
            ErrID = 10000
            ErrText = "Controller not connected."
            Exit Sub
        End If
        ' WaitErrTables keeps the last value passed; when the argument is omitted, 0 is written
        ' back to the caller's ByRef variable and the field is left unchanged.
        If Not IsNothing(WaitErrTable) Then WaitErrTables = WaitErrTable Else WaitErrTable = 0
        BackgroundWorker1.RunWorkerAsync(args)
        ' The dialog stays modal until the worker's completed handler closes it, so the lines
        ' below read finished results.
        ShowDialog(owner)
        ErrID = args.ErrID
        ErrText = args.ErrText
        DataString = args.DataString
        ' A 10001 code gets a fixed message in place of the worker's text.
        If args.ErrID = 10001 Then
            ErrText = "Command aborted."
        End If


    End Sub

    ''' <summary>
    ''' Returns an empty string when already connected or when the connection succeeds. Otherwise it
    ''' returns the error message, which is also shown to the user in a message box.
    ''' </summary>
    Public Function Connect(ByVal client As TcpClient, _
                            ByVal host As String, _
                            ByVal portnr As String, _
                            ByVal timeout As Integer, _
                            ByVal owner As Form, _
                            Optional ByVal caption As String = "Excecuting XC05 command", _
                            Optional ByVal text As String = "Connecting" _
                            ) As String 'Connects to controller and shows progress bar  
        Dim args As New ArgumentTypeConnect

        'Connect synchron
        If client IsNot Nothing Then mclient = client
        ' A client that is already connected is kept as is, and no dialog is shown.
        If mclient.Connected Then Return ""
        args.Client = mclient
        args.Host = host
        ' The string port is converted to Integer here; a non-numeric value raises an exception in
        ' the caller.
        args.port = portnr
        args.TimeOUt = timeout
        Me.Text = caption
        Label1.Text = "Connecting to: " & host & " Port: " & portnr
        BackgroundWorker2.RunWorkerAsync(args)
        ShowDialog(owner)

        If args.ErrText <> "" Then MessageBox.Show(owner, args.ErrText, "Connection failed.", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Return args.ErrText

    End Function

    Private Sub BackgroundWorker2_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        ' Closing the form ends ShowDialog in Connect, which then reads args.
        Me.Close()
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' Closing the form ends ShowDialog in SendCommandSync, which then copies the results from
        ' args.
        Me.Close()
    End Sub
    Public Sub DecodeGetLevel(ByRef str1 As String, ByVal UpdateUnit As Boolean)
        On Error Resume Next

    End Sub

    Private Sub BackgroundWorker2_DoWork_1(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork

        'This subroutine is used to handle time-consuming open client
        'in a second thread.
        Dim argument As ArgumentTypeConnect = e.Argument
        Dim currentClient As TcpClient = argument.Client
        Dim s As String = ""
        Try
            'This code has to be done in a thread.
            If argument.TimeOUt > 0 Then
                ' With a positive timeout the connect is started asynchronously and waited on for
                ' at most TimeOUt milliseconds; on expiry the client is closed and the
                ' TimeoutException message becomes ErrText. A timeout of 0 or less uses a blocking
                ' Connect.
                Dim ar As IAsyncResult = currentClient.BeginConnect(argument.Host, argument.port, Nothing, Nothing)
                If Not ar.AsyncWaitHandle.WaitOne(argument.TimeOUt) Then
                    currentClient.Close()
                    Throw New TimeoutException("Connection timed out.")
                End If
                ' EndConnect rethrows any connect failure, such as a refused connection, into the
                ' Catch.
                currentClient.EndConnect(ar)
            Else
                currentClient.Connect(argument.Host, argument.port)
            End If
        Catch ex As Exception
            s = ex.Message
        End Try
        ' Set after the Try, so an empty string marks success.
        argument.ErrText = s
    End Sub

End Class
