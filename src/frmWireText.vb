' Prompts for a line of wire text in a modal dialog. ShowWindow fills the box with DefText and
' shows the form modally. Once cmdOK or Command1 sets mblnOK and hides the form, it returns the
' trimmed entry on OK, or DefText unchanged otherwise.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class frmWireText
	Inherits System.Windows.Forms.Form
	
	Private mblnOK As Boolean
	
	Public Function ShowWindow(ByVal DefText As String, ByRef owner_Renamed As System.Windows.Forms.Form) As String
		
		' Reset so that closing the window by any other means returns DefText.
		mblnOK = False
		
		txt.Text = DefText
		
		VB6.ShowForm(Me, VB6.FormShowConstants.Modal, owner_Renamed)
		If mblnOK Then
			ShowWindow = VB.Trim(txt.Text)
		Else
			ShowWindow = DefText
		End If
		
		Me.Close()
		
	End Function
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		mblnOK = True
		Me.Hide()
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		mblnOK = False
		Me.Hide()
	End Sub
	
	
	Private Sub txt_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txt.Enter
		' Selects the whole entry on focus so that typing replaces the default text.
		txt.SelectionStart = 0
		txt.SelectionLength = Len(txt.Text)
	End Sub
	
	Private Sub txt_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txt.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' Enter (13) acts as OK and hides the dialog; the key itself still passes through
		' unchanged.
		If KeyAscii = 13 Then
			cmdOK_Click(cmdOK, New System.EventArgs())
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub frmWireText_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		UpdateTexts(Me)
	End Sub
End Class
