''' <summary>
''' Text editor of a Modelica model file (.mo).
''' </summary>
Friend Class frmModelicaEdit

    Private mblnSaved As Boolean

    ''' <summary>
    ''' Returns True when "Save and recompile" was chosen; only then is ModelText replaced by the
    ''' edited text.
    ''' </summary>
    Public Function ShowWindow(ByRef ModelText As String, ByVal Title As String, ByRef owner As Form) As Boolean
        mblnSaved = False
        Me.Text = Title
        txtModel.Text = Replace(Replace(ModelText, vbCrLf, vbLf), vbLf, vbCrLf)
        txtModel.SelectionStart = 0
        Me.ShowDialog(owner)
        If mblnSaved Then ModelText = Replace(txtModel.Text, vbCrLf, vbLf)
        Return mblnSaved
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        mblnSaved = True
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        mblnSaved = False
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmModelicaEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtConvert.UpdateTexts(Me)
    End Sub
End Class
