Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Friend Class frmChangeIP
	Inherits System.Windows.Forms.Form
	
	Private mblnSaved As Boolean
	Private mo As cXCNode
	
	
	''' <summary>
	''' Returns True only if Command1 accepted both values; any Hide ends the modal show and resumes
	''' at the return.
	''' </summary>
	Public Function ShowWindow(ByRef owner_Renamed As System.Windows.Forms.Form, ByRef o As cXCNode) As Boolean
		mo = Nothing
		mo = o
		mblnSaved = False
		
		lbl(0).Text = o.CType_Renamed()
		lbl(1).Text = o.MacAddress()
		lbl(2).Text = o.IpAddress()
		txt(0).Text = o.IpAddress()
		txt(1).Text = "255.255.255.0"
		
		VB6.ShowForm(Me, VB6.FormShowConstants.Modal, owner_Renamed)
		
		ShowWindow = mblnSaved
		
		mo = Nothing
	End Function
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		
		' The mask is tried only after the IP is accepted, so a bad IP shows only the IP message.
		If mo.SetNewIP(txt(0).Text) = False Then
			
			MsgBox("Invalid new IP-address.", MsgBoxStyle.Exclamation)
			
		Else
			
			If mo.SetNewNetMask(txt(1).Text) = False Then
				MsgBox("Invalid new net mask.", MsgBoxStyle.Exclamation)
			Else
				
				mblnSaved = True
				Me.Hide()
				
			End If
			
		End If
		
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		
		Me.Hide()
		
	End Sub
	
    Private Sub txt_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txt.Enter
        Dim Index As Short = txt.GetIndex(eventSender)
        On Error Resume Next
        ' Selecting all text on focus lets typing replace the old value.
        txt(Index).SelectionStart = 0
        txt(Index).SelectionLength = Len(txt(Index).Text)
    End Sub
	
    Private Sub txt_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txt.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = txt.GetIndex(eventSender)
        On Error Resume Next
        ' Enter (13) moves focus as Tab does; zeroing KeyAscii marks the key handled so the Enter
        ' character is not inserted.
        If KeyAscii = 13 Then
            SendKeys.Send(vbTab)
            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub frmChangeIP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtConvert.UpdateTexts(Me)
    End Sub
End Class
