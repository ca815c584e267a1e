' Shows a modal dialog that collects a Modelica file path, a model name and an internal name, and
' returns them through ShowWIndow's ByRef arguments. ShowWIndow clears mblnSaved, shows the
' dialog, and copies the fields out only after Button2 has validated them and the user has
' confirmed. Button4 can fill the model name from frmModSelModel. Option Compare Text makes string
' comparisons case-insensitive.
Option Compare Text
Friend Class frmDownLoadModel
    Dim mFileName As String
    Dim mModelName As String
    Dim mTagName As String
    Dim mblnSaved As Boolean

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'get file name
        If Label2.Text = "" Then
            MsgBox("No model file selected.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            'abort close
            Exit Sub
        End If
        ' Each check here exits without setting DialogResult, so the dialog stays open for the
        ' user to correct the input.
        mFileName = Label2.Text

        Dim s As String
        Dim lRet As Integer
        'get model tag name
        s = Trim(txtModelName.Text)
        If s = "" Then
            MsgBox("Model name can't be empty.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            'abort close
            Exit Sub
        End If
        ' Trim has already removed outer spaces, so this rejects inner ones, as in "My Model".
        If InStr(s, " ", vbTextCompare) <> 0 Then
            MsgBox("No spaces allowed in model name.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            'abort close
            Exit Sub
        End If
        mModelName = s
        'get internal tag name
        s = Trim(txtTagName.Text)
        If s = "" Then
            MsgBox("Internal name can't be empty.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            'abort close
            Exit Sub
        End If
        If InStr(s, " ", vbTextCompare) <> 0 Then
            MsgBox("No spaces allowed in internal name.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            'abort close
            Exit Sub
        End If
        mTagName = s

        lRet = MsgBox("Download and compile model ?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question)
        ' On Cancel, neither mblnSaved nor DialogResult is set, so the dialog stays open with its
        ' entries kept.
        If lRet = MsgBoxResult.Ok Then
            mblnSaved = True
            ' Setting DialogResult ends ShowDialog, so ShowWIndow can then read the saved fields
            ' (under Mono a Hide would leave the other forms disabled).
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Public Function ShowWIndow(ByRef lFileName As String, ByRef lModelName As String, ByRef lTagName As String, ByVal f As Form) As Boolean
        ' Reset on each call, so a cancel after an earlier confirmed use of this instance returns
        ' False.
        mblnSaved = False
        Me.ShowDialog(f)
        If mblnSaved Then
            lFileName = mFileName
            lModelName = mModelName
            lTagName = mTagName
            ShowWIndow = True
        Else
            ShowWIndow = False
        End If
    End Function

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        'cancel
        mblnSaved = False
        ' Closes the dialog, so ShowWIndow returns False and leaves its ByRef arguments unchanged.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        OpenFileDialog1.DefaultExt = ".mo"
        OpenFileDialog1.ShowReadOnly = True
        OpenFileDialog1.Filter = "Modelica files (*.mo)|*.mo"
        ' Label2 changes only when a file is confirmed, so cancelling keeps the previous path.
        If OpenFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Label2.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Any runtime error jumps to L0, which ends the handler and leaves the model name
        ' unchanged.
        On Error GoTo L0
        If Label2.Text = "" Then
            MessageBox.Show(Me, "No file selected.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim ldlg As frmModSelModel
        Dim s As String
        ldlg = New frmModSelModel
        s = ldlg.ShowWindow(Label2.Text, Me)
        If s <> "" Then
            txtModelName.Text = s
        End If
        Exit Sub

L0:
    End Sub

    Private Sub frmDownLoadModel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtConvert.UpdateTexts(Me)
    End Sub
End Class
