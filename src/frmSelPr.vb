' Asks for an old and a new program number in two text boxes and returns both as bytes. ShowWindow
' clears the boxes and shows the form modally. The OK button hides the form only after both values
' pass the range check. ShowWindow then converts both values into the ByRef arguments and closes
' the form.
Option Strict Off
Option Explicit On
Friend Class frmSelPr
	Inherits System.Windows.Forms.Form
	
	
	Private mblnsaved As Boolean
	
	Public Function ShowWindow(ByRef OldPnr As Byte, ByRef NewPnr As Byte, ByRef owner_Renamed As Form) As Boolean
		
		On Error Resume Next
		
		mblnsaved = False
		
		txtOld.Item(0).Text = ""
		txtOld.Item(1).Text = ""
		Call Compatibility.VB6.ShowForm(Me, 1, owner_Renamed)
		ShowWindow = mblnsaved
		If mblnsaved Then
			OldPnr = CByte(txtOld.Item(0).Text)
			NewPnr = CByte(txtOld.Item(1).Text)
		End If
		Me.Close()
		
	End Function
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		
		On Error Resume Next
		
		Dim pNr As Integer
		
		' Under On Error Resume Next, text that cannot be converted leaves pNr at its earlier
		' value. Because pNr starts at 0 and is reset to 0 before the second box is read, such
		' text falls below 1 and is reported as invalid.
		pNr = CInt(txtOld.Item(0).Text)
		If pNr < 1 Or pNr > 255 Then
			MsgBox("Invalid programnumber.", MsgBoxStyle.Exclamation)
			txtOld.Item(0).Focus()
			Exit Sub
		End If
		pNr = 0
		pNr = CInt(txtOld.Item(1).Text)
		If pNr < 1 Or pNr > 255 Then
			MsgBox("Invalid programnumber.", MsgBoxStyle.Exclamation)
			txtOld.Item(1).Focus()
			Exit Sub
		End If
		
		mblnsaved = True
		Me.Hide()
		
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		
		On Error Resume Next
		
		mblnsaved = False
		Me.Hide()
		
	End Sub
	
	Private Sub txtOld_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOld.Enter
		Dim Index As Short = txtOld.GetIndex(eventSender)
		
		On Error Resume Next
		
		' Entering a box selects all of its text, so typing replaces the old number.
		txtOld.Item(Index).SelectionStart = 0
		txtOld.Item(Index).SelectionLength = Len(txtOld.Item(Index).Text)
	End Sub
	
	Private Sub txtOld_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOld.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim Index As Short = txtOld.GetIndex(eventSender)
		
		On Error Resume Next
		
		' Enter is turned into a Tab that moves focus to the next control, and the Enter key
		' itself is swallowed.
		If KeyAscii = 13 Then
			SendKeys.Send(vbTab)
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	
	Private Sub frmSelPr_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Call TxtConvert.UpdateTexts(Me)
	End Sub
End Class
