' Modal dialog that sends one command over a TelnetConnection and waits for the reply. ShowWindow
' stores the command arguments, arms tmrStart and blocks in a modal show. tmrStart then fires once
' and calls SendCommand. The LastCommandRet event, or an abort from the menu, enables tmrEnd,
' whose tick hides the form. ShowWindow then resumes, copies the error code and data string into
' its ByRef arguments, and closes the form.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class frmQSync
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the connection's events reach the handlers below; ShowWindow sets it
    ''' before the modal show and clears it afterwards.
    ''' </summary>
    Dim WithEvents mt As TelnetConnection
    Private mCommandNr As Integer
    Private mStr1 As String
    Private mTimeOut As Integer

    Private mblnOK As Boolean
    Private mErrID As Integer
    Private dString As String
    ''' <summary>
    ''' True shows the running total of bytes sent in Label1; false shows the count of bytes
    ''' received.
    ''' </summary>
    Public mShowSend As Boolean
    Public ByteCounter As Integer

    Public Sub ShowWindow(ByRef t As TelnetConnection, ByVal CommandNr As Integer, ByVal str1 As String, ByVal tm As Integer, ByRef owner_Renamed As System.Windows.Forms.Form, ByRef ErrID As Integer, ByRef DataString As String, ByRef ShowSend As Boolean, Optional ByRef WaitErrTable As Object = Nothing, Optional ByRef WaitStart As Object = Nothing)
        On Error Resume Next

        mblnOK = False
        mErrID = 0
        mShowSend = ShowSend
        ByteCounter = 0
        Me.pg.Visible = False
        Me.mt = Nothing
        Me.mt = t

        mCommandNr = CommandNr
        mStr1 = str1
        mTimeOut = tm
        Me.Label1.Text = ""


        ' With no WaitStart the command goes out about 1 ms after the dialog starts; otherwise the
        ' WaitStart value is used as milliseconds.
        If IsNothing(WaitStart) Then
            Me.tmrStart.Interval = 1

        Else
            Me.tmrStart.Interval = CInt(WaitStart)
        End If
        Me.tmrStart.Enabled = True
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Style 1 shows the form modally, so the lines after this run only once tmrEnd has hidden
        ' the form.
        VB6.ShowForm(Me, 1, owner_Renamed)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ErrID = Me.mErrID
        DataString = Me.dString
        Me.mt = Nothing

        Me.Close()
    End Sub

    Public Sub UpdateProg(ByVal sType As Short, Optional ByVal lMin As Integer = 0, Optional ByVal lMax As Integer = 0)
        On Error Resume Next
        ' Type 0 sets the range and resets Value to lMin, type 1 hides the bar, and type 2 steps
        ' by one but stops at Maximum. For example, with range 0 to 3, three steps give 3 and a
        ' fourth leaves it at 3.
        Select Case sType
            Case 0
                Me.pg.Minimum = lMin
                Me.pg.Maximum = lMax
                Me.pg.Value = lMin
                If Not Me.pg.Visible Then
                    Me.pg.Visible = True
                End If
            Case 1
                Me.pg.Visible = False
            Case 2
                If Me.pg.Value + 1 > Me.pg.Maximum Then

                Else
                    Me.pg.Value = Me.pg.Value + 1
                End If

        End Select

    End Sub

    Private Sub mnuAbort_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAbort.Click
        On Error Resume Next
        ' An abort empties the returned data, and mErrID keeps whatever value it already holds.
        Me.mt.AbortCommand()
        dString = ""
        Me.tmrEnd.Enabled = True
    End Sub

    Private Sub mt_ByteCounterSend(ByVal BytesSent As Integer, ByVal BytesReamin As Integer) Handles mt.ByteCounterSend
        On Error Resume Next
        If mShowSend Then
            ' Adds up across events and starts at 0 in each ShowWindow call.
            ByteCounter = ByteCounter + BytesSent
            Me.Label1.Text = "Bytes send: " & ByteCounter
            Me.Label1.Refresh()

        End If
    End Sub

    Private Sub mt_BytesRecived(ByVal Bytes As Integer) Handles mt.BytesRecived
        On Error Resume Next
        If Not mShowSend Then
            ' Shows the event's value directly, without adding it to a total.
            Me.Label1.Text = "Bytes recieved: " & Bytes
            Me.Label1.Refresh()
        End If
    End Sub

    Private Sub mt_LastCommandRet(ByVal CmdCode As Object, ByVal ErrCode As Short, ByRef DataString As String) Handles mt.LastCommandRet
        On Error Resume Next
        Me.mErrID = ErrCode
        Me.dString = DataString
        ' The form is hidden from tmrEnd's tick, not from inside this handler.
        Me.tmrEnd.Enabled = True
    End Sub

    Private Sub tmrEnd_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrEnd.Tick
        On Error Resume Next
        tmrEnd.Enabled = False
        Me.Hide()
    End Sub

    Private Sub tmrStart_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrStart.Tick
        On Error Resume Next
        mt.SendCommand(mCommandNr, mStr1, mTimeOut)
        ' Disabling the timer here makes it fire once, so the command is sent only once per
        ' ShowWindow call.
        Me.tmrStart.Enabled = False
    End Sub

    Private Sub frmQSync_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtConvert.UpdateTexts(Me)

    End Sub

End Class
