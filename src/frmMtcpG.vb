''' <summary>
''' Lets the user edit the shared mtcp_set settings and send them through a telnet connection.
''' ShowWindow keeps the connection in mt, loads the controls from mtcp_set through UpdateValues and
''' shows the form. The Save handler validates the text boxes, writes the values back into mtcp_set,
''' builds an edit string and runs command 28. ShowWindow returns mblnSaved, which only a zero
''' command result sets, so Cancel yields False. The UDP fields take part only when GetModBusVersion
''' returns above zero.
''' </summary>
Friend Class frmMTCPG
	Inherits System.Windows.Forms.Form
	
	Dim mt As TelnetConnection
	Dim mblnSaved As Boolean
	
	Public Function ShowWindow(ByRef lSetup As cMTCP, ByRef owner_Renamed As Form, ByRef lt As TelnetConnection) As Boolean
        On Error Resume Next

        mt = Nothing
		mt = lt
		
		' Reset on every call so that a cancelled or failed save returns False.
		mblnSaved = False
		UpdateValues()
		Compatibility.VB6.ShowForm(Me, 1)
		
		mt = Nothing
        ShowWindow = mblnSaved
        Me.Close()
	End Function

    Private Sub UpdateValues()
        On Error Resume Next

        FillCombo(cmbMaster, 1, 1)
        FillCombo(cmbSlave, 1, 1)
        cmbMaster.Text = GetTabText(1, 1, mtcp_set.enable_master)
        cmbSlave.Text = GetTabText(1, 1, mtcp_set.enable_slave)
        txt.Item(0).Text = mtcp_set.time
        ' The two UDP boxes and their labels appear only when the ModBus version is above zero,
        ' matching the check in cmdSave_Click.
        If GetModBusVersion() > 0 Then
            txt.Item(1).Visible = True
            lbl.Item(1).Visible = True
            txt.Item(2).Visible = True
            lbl.Item(2).Visible = True
            txt.Item(1).Text = mtcp_set.queryTimeUDP
            txt.Item(2).Text = mtcp_set.TimeOutTimeUDP
        Else
            txt.Item(1).Visible = False
            lbl.Item(1).Visible = False
            txt.Item(2).Visible = False
            lbl.Item(2).Visible = False
        End If
    End Sub

	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        On Error Resume Next

        Me.Hide()
	End Sub
	
    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
        On Error Resume Next

        Dim st As Integer = -1
        Dim stUDP As Integer = -1
        Dim stUDPTimeout As Integer = -1

        ' Under On Error Resume Next, a non-numeric entry such as abc fails to convert, so st
        ' keeps -1 and the below-50 check rejects it. The UDP values are handled the same way.
        st = txt.Item(0).Text
        If st < 50 Then
            MsgBox("Invalid query time.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If GetModBusVersion() > 0 Then
            ' Above version 1, a UDP query time of 0 is accepted. Version 1 needs a value from 1
            ' to 32000.
            If GetModBusVersion() > 1 Then
                stUDP = txt.Item(1).Text
                If stUDP < 0 Or stUDP > 32000 Then
                    MsgBox("Invalid UDP query time.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            Else
                stUDP = txt.Item(1).Text
                If stUDP < 1 Or stUDP > 32000 Then
                    MsgBox("Invalid UDP query time.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            End If
            stUDPTimeout = txt.Item(2).Text
            If stUDPTimeout < 1 Or stUDPTimeout > 32000 Then
                MsgBox("Invalid UDP timeout time.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If

        ' mtcp_set changes here, before command 28 runs, so it stays changed even if the command
        ' returns nonzero.
        mtcp_set.enable_master = cmbMaster.SelectedIndex
        mtcp_set.enable_slave = cmbSlave.SelectedIndex
        mtcp_set.time = st
        If GetModBusVersion() > 0 Then
            mtcp_set.queryTimeUDP = stUDP
            mtcp_set.TimeOutTimeUDP = stUDPTimeout
        End If
        Dim s As String
        s = CreateEditStringMTCP()

        st = ExecuteCommand(28, mt, Me, 0, s, Nothing, Nothing, Nothing, Nothing)
        If st = 0 Then
            mblnSaved = True
            Me.Hide()
        End If
    End Sub
	
	Private Sub frmMTCPG_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		TxtConvert.UpdateTexts(Me)
	End Sub
End Class
