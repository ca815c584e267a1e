''' <summary>
''' Shows a modal window that polls CAN statistics for one host on a timer. It adds a line per CAN
''' channel whenever CanStat(0) changes. ShowWindow must store the host before the dialog opens, and
''' the timer runs only while the dialog is shown.
''' </summary>
Public Class frmCanCpm
    Dim lHost As String
    Dim lLastVersion As UInt32
    Public Sub ShowWindow(ByVal sHost As String, ByVal owner As Form)
        ' Zero makes the first tick log, unless CanStat(0) is also zero.
        lLastVersion = 0
        lHost = sHost
        'load form showing canstat
        Timer1.Enabled = True
        Me.ShowDialog(owner)
        Timer1.Enabled = False
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim s As String

        frmUDP2.GetCanStat(lHost)
        If CanStat(0) <> lLastVersion Then
            lLastVersion = CanStat(0)
            'new canstat
            s = Now
            s = s & "   " & "CAN1:  Nr. of can errors: " & CanStat(1)
            s = s & "    Nr. of can reinit: " & CanStat(2)
            s = s & "    Nr. of can reinit port: " & CanStat(3)
            s = s & "    Max: " & CanStat_d(0) & " Mv: " & CanStat_d(1) & " Min: " & CanStat_d(2)
            ' Inserting at index 0 keeps the newest lines on top, so the CAN0 line, inserted
            ' second, appears above CAN1.
            ListBox1.Items.Insert(0, s)
            s = Now
            s = s & "   " & "CAN0:  Nr. of can errors: " & CanStat(8)
            s = s & "    Nr. of can reinit: " & CanStat(9)
            s = s & "    Nr. of can reinit port: " & CanStat(10)
            s = s & "    Max: " & CanStat_d(5) & " Mv: " & CanStat_d(6) & " Min: " & CanStat_d(7)
            ListBox1.Items.Insert(0, s)
        End If

    End Sub

    Private Sub ResetCANCountersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetCANCountersToolStripMenuItem.Click
        frmUDP2.ResetCANCounters(lHost)

    End Sub
End Class
