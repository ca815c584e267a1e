''' <summary>
''' Properties of a new program: number, clock type, priority, description and protection.
''' </summary>
Friend Class frmProgProps

    Private mblnSaved As Boolean
    ' Protection code whose text (SRECMODDEF.GetProgramProtected) is "protected"; 0 is "unprotected".
    Private Const PTYPE_PROTECTED As Byte = 9

    ''' <summary>
    ''' Shows o's values; only after OK passed the checks does o get nr, cltype (index of the clock
    ''' list, text in cltype_text), prior, Description and ptype (0 unprotected, 9 protected), and
    ''' True is returned.
    ''' </summary>
    Public Function ShowWindow(ByRef o As cProgram, ByRef owner As Form) As Boolean
        mblnSaved = False
        Dim i As Integer
        cmbClock.Items.Clear()
        ' The list index is the clock type.
        Do While SRECMODDEF.GetProgramClock(i) <> ""
            cmbClock.Items.Add(SRECMODDEF.GetProgramClock(i))
            i = i + 1
        Loop
        cmbClock.SelectedIndex = IIf(o.cltype < cmbClock.Items.Count, o.cltype, 0)
        txtNr.Text = IIf(o.nr = 0, "", CStr(o.nr))
        txtPriority.Text = IIf(o.prior = 0, "1", CStr(o.prior))
        txtDescription.Text = o.Description
        _Option1_1.Checked = o.ptype <> 0
        _Option1_0.Checked = o.ptype = 0

        Compatibility.VB6.ShowForm(Me, Compatibility.VB6.FormShowConstants.Modal, owner)
        If mblnSaved Then
            o.nr = CInt(txtNr.Text)
            o.cltype = cmbClock.SelectedIndex
            o.cltype_text = cmbClock.Text
            o.prior = CByte(txtPriority.Text)
            o.Description = txtDescription.Text
            o.ptype = IIf(_Option1_1.Checked, PTYPE_PROTECTED, 0)
            o.Ptype_text = SRECMODDEF.GetProgramProtected(o.ptype)
        End If
        Return mblnSaved
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim n As Integer

        On Error Resume Next
        ' A failed conversion leaves the preset 0, which the range check refuses.
        n = 0
        n = CInt(txtNr.Text)
        If n < 1 Or n > 255 Then
            MsgBox("Invalid programnumber.", MsgBoxStyle.Exclamation)
            txtNr.Focus()
            Exit Sub
        End If
        n = 0
        n = CInt(txtPriority.Text)
        If n < 1 Or n > 9 Then
            MsgBox("Invalid priority.", MsgBoxStyle.Exclamation)
            txtPriority.Focus()
            Exit Sub
        End If

        mblnSaved = True
        Me.Hide()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        mblnSaved = False
        Me.Hide()
    End Sub

    Private Sub frmProgProps_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtConvert.UpdateTexts(Me)
    End Sub
End Class
