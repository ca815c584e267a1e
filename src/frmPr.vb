' Shows a modal wait dialog with a message while a telnet connection is in use. Init stores the
' connection and blocks until the dialog goes away. Abort disconnects it, and setting DoClose to
' True closes the dialog on the next timer tick.
Option Strict Off
Option Explicit On
Friend Class frmPr
    Inherits System.Windows.Forms.Form

    Private mt As TelnetConnection
    Public DoClose As Boolean

    Public Sub Init(ByRef owner_Renamed As Form, ByVal HeadText As String, ByVal Text_Renamed As String, ByRef t As TelnetConnection)
        On Error Resume Next
        mt = Nothing
        mt = t
        Me.Text = HeadText
        lbl.Text = Text_Renamed
        lbl.Refresh()
        DoClose = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' The modal show blocks until the form is hidden or closed, so the connection is released
        ' and the cursor reset only after that.
        Compatibility.VB6.ShowForm(Me, Compatibility.VB6.FormShowConstants.Modal, owner_Renamed)
        mt = Nothing
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Public Sub SetText(ByVal Text_Renamed As String)
        On Error Resume Next
        lbl.Text = Text_Renamed
        lbl.Refresh()
    End Sub

    Private Sub cmdAbort_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAbort.Click
        On Error Resume Next
        ' If mt is Nothing, On Error Resume Next skips the failure and the form still hides.
        mt.Disconnect()

        Me.Hide()
    End Sub

    Public ReadOnly Property IsVisible() As Boolean
        Get
            IsVisible = Me.Visible
        End Get
    End Property

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The flag is cleared before closing, so each request closes the form once.
        If DoClose Then
            DoClose = False
            Me.Close()
        End If
    End Sub

    Private Sub frmPr_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtConvert.UpdateTexts(Me)
    End Sub
End Class
