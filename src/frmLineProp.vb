' Modal dialog that toggles the loop and invert flags of a cWire. ShowWindow loads the two check
' boxes from the wire and shows the form, and after OK copies the boxes back. It returns True only
' when OK was pressed and at least one flag actually changed, so callers can tell whether the wire
' was modified.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class frmLineProp
	Inherits System.Windows.Forms.Form
	Private mblnSaved As Boolean
	Public Function ShowWindow(ByRef f As cWire, ByRef owner_Renamed As Form) As Boolean
		On Error Resume Next
		
		ShowWindow = False
		mblnSaved = False
		chkLoop.CheckState = IIf(f.mLoop, 1, 0)
		chkInv.CheckState = IIf(f.mInv, 1, 0)
		VB6.ShowForm(Me, VB6.FormShowConstants.Modal, owner_Renamed)
		If mblnSaved Then
			Dim blnLoop As Boolean
			Dim blnInv As Boolean
			blnLoop = IIf(chkLoop.CheckState = System.Windows.Forms.CheckState.Checked, True, False)
			blnInv = IIf(chkInv.CheckState = System.Windows.Forms.CheckState.Checked, True, False)
			If blnLoop <> f.mLoop Or blnInv <> f.mInv Then
				f.mLoop = blnLoop
				f.mInv = blnInv
				ShowWindow = True
			End If
		End If
		Me.Close()
	End Function
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		On Error Resume Next
		
		mblnSaved = True
		Me.Hide()
	End Sub
	
	''' <summary>
	''' Acts as the cancel button: it leaves mblnSaved False, so ShowWindow discards the check box
	''' states.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		On Error Resume Next
		
		mblnSaved = False
		Me.Hide()
	End Sub
	
    Private Sub frmLineProp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Convert all text on the form.
        TxtConvert.UpdateTexts(Me)

    End Sub
End Class
