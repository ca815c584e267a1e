''' <summary>
''' Editor of a Python script of the unit, on TextBoxCodeEditor (Python keywords coloured, light
''' or dark theme).
''' </summary>
Friend Class pEditor

    Private mOriginal As String
    Private mblnSaved As Boolean

    ''' <summary>
    ''' Shows Script until the editor is closed. When the text was changed, closing asks whether to
    ''' save; True is returned (and Script holds the new text, lines ending with LF) only on Yes.
    ''' </summary>
    Public Function ShowWindow(ByRef Script As String, ByVal Title As String, ByRef owner As Form) As Boolean
        mblnSaved = False
        Me.Text = Title
        Editor.Text = Script
        Editor.UpdateAll()
        Editor.Select(0, 0)
        mOriginal = Editor.Text
        LightToolStripMenuItem.Checked = Editor.Theme = EditorModes.Light
        DarkToolStripMenuItem.Checked = Editor.Theme = EditorModes.Dark

        Me.ShowDialog(owner)
        If mblnSaved Then Script = Editor.Text
        Return mblnSaved
    End Function

    Private Sub pEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        mblnSaved = False
        If Editor.Text = mOriginal Then Exit Sub
        Select Case MsgBox("Save changes to " & Me.Text & " ?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)
            Case MsgBoxResult.Yes
                mblnSaved = True
            Case MsgBoxResult.Cancel
                e.Cancel = True
        End Select
    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub UndoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoToolStripMenuItem.Click
        Editor.Undo()
    End Sub

    Private Sub RedoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedoToolStripMenuItem.Click
        Editor.Redo()
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        Editor.Cut()
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Editor.Copy()
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        ' The editor recolours the pasted lines only when told before the text changes.
        Editor.SetPasteDone()
        Editor.Paste()
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        Editor.SelectedText = ""
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        Editor.SelectAll()
    End Sub

    Private Sub Theme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LightToolStripMenuItem.Click, DarkToolStripMenuItem.Click
        Editor.Theme = IIf(sender Is DarkToolStripMenuItem, EditorModes.Dark, EditorModes.Light)
        LightToolStripMenuItem.Checked = Editor.Theme = EditorModes.Light
        DarkToolStripMenuItem.Checked = Editor.Theme = EditorModes.Dark
    End Sub

    Private Sub pEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtConvert.UpdateTexts(Me)
    End Sub
End Class
