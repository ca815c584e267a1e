' Shows a modal settings dialog that loads the old-mode flag, message-logging flag and reference
' type into its controls. On OK it writes them back, starts or stops message logging and saves,
' while Cancel only hides the form; ShowWindow then closes it.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class frmSettings
    Inherits System.Windows.Forms.Form

    Public Sub ShowWindow(ByRef owner_Renamed As System.Windows.Forms.Form)
        On Error Resume Next
        chkOld.CheckState = CType(IIf(FSettings.EnableOldMode = 1, 1, 0), System.Windows.Forms.CheckState)
        chkMessLog.CheckState = CType(IIf(LOGMESSON, 1, 0), System.Windows.Forms.CheckState)

        'Set the pacreference
        opt(PacReferenceType).Checked = True

        ' The modal call returns once either button hides the form.
        VB6.ShowForm(Me, VB6.FormShowConstants.Modal, owner_Renamed)
        Me.Close()
    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        If chkOld.CheckState = System.Windows.Forms.CheckState.Checked Then
            FSettings.EnableOldMode = 1
        Else
            FSettings.EnableOldMode = 0
        End If

        If chkMessLog.CheckState = System.Windows.Forms.CheckState.Checked Then
            ' Logging is started or stopped only when the flag actually changes, so pressing OK
            ' again does not restart it.
            If Not LOGMESSON Then
                LOGMESSON = True
                StartLogMess()
            End If
        Else
            If LOGMESSON Then
                StopLogMess()
                LOGMESSON = False
            End If
        End If

        SaveSettings()
        SaveLogMess()

        ' If no option is checked the value stays 0.
        PacReferenceType = 0
        If opt(0).Checked Then PacReferenceType = 0
        If opt(1).Checked Then PacReferenceType = 1
        If opt(2).Checked Then PacReferenceType = 2

        Me.Hide()
    End Sub
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Me.Hide()
    End Sub
    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TxtConvert.UpdateTexts(Me)
    End Sub
End Class
