' Edits two connection flags and offers a delete choice in a modal dialog. ShowWindow seeds the
' checkboxes from its ByRef arguments and shows the form modally. A button handler then records
' the choice and hides the form, after which ShowWindow copies the result back into those
' arguments and returns whether a choice was made. The four private fields carry that result from
' the click handlers to ShowWindow.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class frmConnProps
	Inherits System.Windows.Forms.Form
	
	Private mBlnInv As Boolean
	Private mBlnLoop As Boolean
	
	Private mDelete As Boolean
	Private mblnSaved As Boolean
	
	
	Public Function ShowWindow(ByRef Invert As Boolean, ByRef lLoop As Boolean, ByRef lDelete As Boolean, ByRef owner_Renamed As System.Windows.Forms.Form) As Boolean 
		On Error GoTo err_Renamed
		
		' Reset so that closing the window without a button returns False and leaves the arguments
		' untouched.
		mblnSaved = False
		
		chkInv.CheckState = IIf(Invert, 1, 0)
		chkLoop.CheckState = IIf(lLoop, 1, 0)
		
		
		' Blocks until a handler hides the form; hiding rather than closing keeps the fields
		' readable here.
		VB6.ShowForm(Me, VB6.FormShowConstants.Modal, owner_Renamed)
		
		If mblnSaved Then
			Invert = mBlnInv
			lLoop = mBlnLoop
			lDelete = mDelete
		End If
		
		ShowWindow = mblnSaved
		Me.Close()
		
		Exit Function
err_Renamed: 
		ShowWindow = False
	End Function
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		On Error GoTo err_Renamed
		
		mBlnInv = IIf(chkInv.CheckState = System.Windows.Forms.CheckState.Checked, True, False)
		
		mBlnLoop = IIf(chkLoop.CheckState = System.Windows.Forms.CheckState.Checked, True, False)
		
		mDelete = False
		mblnSaved = True
		Me.Hide()
		
		Exit Sub
err_Renamed: 
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		On Error GoTo err_Renamed
		
		mDelete = True
		mblnSaved = True
		Me.Hide()
		
		Exit Sub
err_Renamed: 
	End Sub
End Class
