''' <summary>
''' Hosts the list view that modLog writes log entries into; loading hands lv to modLog.lvLog, and
''' closing clears that reference again.
''' </summary>
Friend Class frmLogTab

    ''' <summary>
    ''' Clearing happens on both closing and closed events.
    ''' </summary>
    Private Sub frmLogTab_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        modLog.lvLog = Nothing
    End Sub

    Private Sub frmLogTab_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        modLog.lvLog = Nothing
        modLog.lvLog = Me.lv
    End Sub

    Private Sub frmLogTab_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        modLog.lvLog = Nothing
    End Sub

    Public Sub ShowWindow(ByVal owner As Form)

        ' An already visible window is left as it is, keeping its current owner.
        If Me.Visible Then
            Exit Sub
        Else
            Me.Show(owner)
        End If

    End Sub


End Class
