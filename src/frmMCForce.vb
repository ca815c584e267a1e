#Region "Comments"
' User controllable force restart/clear  and restart form
#End Region

''' <summary>
''' Sends a restart or clear-and-restart request through the telnet connection's udpmc object and
''' waits modally for the controller's answer. ShowWindow stores the choice and attaches the event
''' source, then opens the form. Load sends the command. The CommandResponse event only records the
''' reply and starts the timer. The tick reports the result and hides the form, which returns
''' control to ShowWindow.
''' </summary>
Friend Class frmMCForce
    Inherits Form

    Private WithEvents oMCUDP As cMcCheck
    ''' <summary>
    ''' Read in Load, where 0 sends a restart, 1 sends a restart with clear, and any other value
    ''' sends nothing.
    ''' </summary>
    Dim cmd As Integer 'what to do:  force, clear and restart
    Private WithEvents tmr As Timer
    Dim lCommandID As Integer
    Dim lRespCode As Integer
    Dim lTimeOut As Boolean
    ''' <summary>
    ''' Stays 0 unless the reply carries command ID 1 or 2 with response code 1.
    ''' </summary>
    Dim RetStatus As Integer

    Private Sub oMCUDP_ControllerStateChanged(ByVal NewState As Integer) Handles oMCUDP.ControllerStateChanged
    End Sub
    Public Function ShowWindow(ByVal htext As String, ByVal dtext As String, ByRef t As TelnetConnection, ByVal owner As Form, ByVal s As Integer) As Integer

        RetStatus = 0
        tmr = New Timer
        ' A 1 ms interval makes the tick fire almost as soon as CommandResponse enables the timer.
        tmr.Interval = 1
        tmr.Enabled = False
        cmd = s
        Me.Text = htext
        Label1.Text = dtext
        oMCUDP = Nothing
        oMCUDP = t.udpmc
        ' This call blocks until tmr_Tick hides the form, so the cleanup below runs only after a
        ' reply or a timeout.
        Compatibility.VB6.ShowForm(Me, Compatibility.VB6.FormShowConstants.Modal, owner)

        tmr = Nothing
        oMCUDP = Nothing
        Me.Dispose()
        Return RetStatus
    End Function


    Private Sub frmMCForce_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.UseWaitCursor = True
        Select Case cmd
            Case 0
                oMCUDP.SendRestart()
            Case 1
                oMCUDP.SendRestartClear()
        End Select
        'wait for a response or timeout
    End Sub

    Private Sub oMCUDP_CommandResponse(ByVal CommandID As Byte, ByVal RespCode As Byte, ByVal TimeOut As Boolean) Handles oMCUDP.CommandResponse
        'got a response
        lCommandID = CommandID
        lRespCode = RespCode
        lTimeOut = TimeOut
        ' The reply is handled in the timer tick rather than in this event handler.
        tmr.Enabled = True
    End Sub

    Private Sub oMCUDP_ControllerRestart() Handles oMCUDP.ControllerRestart
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
        ' The timer is disabled first so that each reply is reported only once.
        tmr.Enabled = False
        If lTimeOut = True Then
            MessageBox.Show(Me, "Timeout from MicroController", "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Else
            Select Case lCommandID
                Case 2 'clear and restart
                    If lRespCode = 1 Then
                        RetStatus = 1
                    Else
                        MessageBox.Show(Me, "Clear  and restart  of MicroController failed", "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    End If
                Case 1
                    If lRespCode = 1 Then
                        RetStatus = 1
                    Else
                        MessageBox.Show(Me, "Restart of MicroController failed", "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    End If
            End Select
        End If
        ' Hiding the form ends the modal show, so ShowWindow can dispose the form and return
        ' RetStatus.
        Me.Hide()
    End Sub
End Class
