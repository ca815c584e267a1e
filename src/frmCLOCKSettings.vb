' A modal dialog that shows one text box per setup value from a cSetup object, validates the
' user's edits, writes them back and sends them as one edit command over a telnet connection.
' ShowWindow keeps the setup and connection in fields while the dialog is open, fills the boxes
' and blocks until the dialog is hidden. Save validates every box before writing any of them. Only
' a zero return from ExecuteCommand sets the saved flag that ShowWindow returns.
Option Compare Text
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class frmCLOCKSettings
	Inherits System.Windows.Forms.Form
	
	Private mSetup As cSetup
	Private mt As TelnetConnection
	Private mblnSaved As Boolean
	
	Public Function ShowWindow(ByRef lSetup As cSetup, ByRef owner_Renamed As System.Windows.Forms.Form, ByRef lt As TelnetConnection) As Boolean
        On Error Resume Next

        mSetup = Nothing
        mSetup = lSetup
        mt = Nothing
        mt = lt

        mblnSaved = False

        Call UpdateTexts()

        Compatibility.VB6.ShowForm(Me, Compatibility.VB6.FormShowConstants.Modal)

        ' Runs after the modal show ends, whether by Save or Cancel, so the references are held
        ' only while the dialog is visible.
        mSetup = Nothing
        mt = Nothing
        ShowWindow = mblnSaved

        Me.Close()
	End Function
	
    Private Sub UpdateCombos()

    End Sub
	
	Private Sub UpdateTexts()
        On Error Resume Next

        Dim cmb As System.Windows.Forms.TextBox

        Dim lstr As String
        Dim lVal As Single

        For Each cmb In txt
            cmb.Text = ""
            If cmb.Tag = "1" Then
                lstr = mSetup.GetValueText(cmb.Tag)
                lVal = Val(lstr)
                ' For tag "1", a value below 1 is negated and divided by 1000 for display: for
                ' example, -2500 becomes 2500, then 2.5, shown as "2.5". Values of 1 or more are
                ' shown unchanged.
                If lVal < 1 Then
                    lVal = lVal * -1
                    lVal = lVal / 1000

                    cmb.Text = VB6.Format(lVal, "0.0")
                Else
                    cmb.Text = lstr
                End If
            Else
                cmb.Text = mSetup.GetValueText(cmb.Tag)
            End If
        Next
	End Sub
	
	
	Private Sub Combo1_Change()
	End Sub
	
	Private Sub cmb_Change(ByRef Index As Short)
	End Sub
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        On Error Resume Next

        ' Hiding ends the modal show with mblnSaved still False.
        Me.Hide()
	End Sub
	
    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
        On Error Resume Next

        Dim cmb As System.Windows.Forms.TextBox

        Dim lstr As String
        Dim lCommand As String
        Dim lRet As Integer

        Dim ltitle As String
        Dim lTabNr As Integer
        Dim lSetupID As Integer
        Dim lLType As Integer

        Dim lVal As Single
        Dim lstrVal As String

        ' The first pass validates all boxes and exits on the first failure, so the setup is left
        ' unchanged.
        For Each cmb In txt
            lstr = cmb.Text

            Call mSetup.GetSetupDef(cmb.Tag, lTabNr, lSetupID, lLType)

            If cmb.Tag = "1" Then
                lstrVal = cmb.Text
                ' Val reads only a period as the decimal separator, so "2,5" becomes "2.5" before
                ' parsing.
                lstrVal = Replace(lstrVal, ",", ".")
                lVal = Val(lstrVal)

                ' The accepted range is above 0.1 and up to 10000 inclusive, so 0.1 itself is
                ' rejected.
                If Not (lVal > 0.1 And lVal <= 10000) Then
                    ltitle = mSetup.GetText(cmb.Tag) + vbNewLine + ltitle
                    MsgBox(ltitle, MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                cmb.Text = Str(lVal)
            Else
                If CheckValueSetup(mSetup.SetupTab, lTabNr, lLType, lstr, ltitle) = False Then
                    ltitle = mSetup.GetText(cmb.Tag) + vbNewLine + ltitle
                    MsgBox(ltitle, MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            End If
        Next


        For Each cmb In txt
            lstr = cmb.Text

            Call mSetup.SetValueText(cmb.Tag, lstr)
        Next

        lCommand = mSetup.CreateEditString

        lRet = ExecuteCommand(28, mt, Me, 0, lCommand, Nothing, Nothing, Nothing, Nothing)

        ' On a nonzero result the dialog stays open and the saved flag stays False.
        If lRet = 0 Then
            mblnSaved = True
            Me.Hide()
        End If
    End Sub
	
    Private Sub _txt_4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _txt_4.TextChanged

    End Sub

    Private Sub frmCLOCKSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call TxtConvert.UpdateTexts(Me)
    End Sub
End Class
