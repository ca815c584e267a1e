''' <summary>
''' Shows a text such as the unit's Python error log.
''' </summary>
Friend Class fMessages

    Public Sub ShowWindow(ByVal Messages As String, ByVal Title As String, ByRef owner As Form)
        Me.Text = Title
        ' The unit's logs end lines with LF only; the text box needs CR LF.
        txtMessages.Text = Replace(Replace(Messages, vbCrLf, vbLf), vbLf, vbCrLf)
        Me.ShowDialog(owner)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub fMessages_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtConvert.UpdateTexts(Me)
    End Sub
End Class
