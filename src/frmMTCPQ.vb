Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmMTCPQ
	Inherits System.Windows.Forms.Form
	' Modbus TCP query form
	
	Private mt As TelnetConnection 'local module-level variable for telnet connection
	
	Private mblnSaved As Boolean
	Private mNr As Integer
	
	'UPGRADE_NOTE: cancelEntry was upgraded to cancelEntry_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
	Public Function ShowWindow(ByRef lSetup As cMTCP, ByRef owner_Renamed As System.Windows.Forms.Form, ByRef lt As TelnetConnection, ByVal Nr As Integer) As Boolean
        Dim cancelEntry_Renamed As Boolean
		'UPGRADE_WARNING: On Error Resume Next has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="1EED00FC-E4AB-4FC8-A9BC-64B10DDCDFE2"'
        On Error Resume Next
		
		mt = Nothing
		
		mt = lt
		
		mblnSaved = False
		
		mNr = Nr
        Me.Text = "Modbus TCP Query " & Nr
		
		UpdateValues()
		
		Compatibility.VB6.ShowForm(Me, 1)
		
		mt = Nothing
		
		' Only a save whose device command returned 0 sets mblnSaved, so ShowWindow returns True
		' only then; Cancel or closing the window returns False.
		cancelEntry_Renamed = mblnSaved
		Close()
		ShowWindow = cancelEntry_Renamed
	End Function
	
	
	Private Sub UpdateValues()
		'UPGRADE_WARNING: On Error Resume Next has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="1EED00FC-E4AB-4FC8-A9BC-64B10DDCDFE2"'
        On Error Resume Next
		
		FillComboV(cmbFunc, 5, 1)
        ' mNr is 1-based, so query 1 is Entry(0).
        cmbFunc.Text = GetTabText(5, 1, mtcp_set.Entry(mNr - 1).func) 'UPGRADE_WARNING: Couldn't resolve default property of object GetTabText(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		
		txt(0).Text = mtcp_set.Entry(mNr - 1).Host
		txt(1).Text = mtcp_set.Entry(mNr - 1).Address
		txt(2).Text = CStr(mtcp_set.Entry(mNr - 1).Nr)
		txt(3).Text = mtcp_set.Entry(mNr - 1).PacNr
		txt(4).Text = mtcp_set.Entry(mNr - 1).SigNr
		
		If GetModBusVersion() > 0 Then
			cmbProt.Visible = True
			lbl(4).Visible = True
            cmbProt.Items.Clear()
			cmbProt.Items.Add(New VB6.ListBoxItem("TCP", 0))
			cmbProt.Items.Add(New VB6.ListBoxItem("UDP", 1))
			' ID 1 shows UDP; any other value shows TCP.
			If mtcp_set.Entry(mNr - 1).ID = 1 Then
				cmbProt.Text = "UDP"
			Else
				cmbProt.Text = "TCP"
			End If
		Else
			cmbProt.Visible = False
			lbl(4).Visible = False
		End If
		
	End Sub
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		'UPGRADE_WARNING: On Error Resume Next has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="1EED00FC-E4AB-4FC8-A9BC-64B10DDCDFE2"'
        On Error Resume Next
		' Hide rather than Close, so ShowDialog returns and ShowWindow does the closing itself.
		Me.Hide()
	End Sub
	
	Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
		Dim ok As Boolean
		Dim eStr As String
		Dim rc As Integer
		Dim i As Integer
		Dim cmd As String
		
		
		'UPGRADE_WARNING: On Error Resume Next has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="1EED00FC-E4AB-4FC8-A9BC-64B10DDCDFE2"'
        On Error Resume Next
		
		' All five boxes are checked before anything is written, so one bad value leaves the entry
		' untouched. The Tag picks the check rule; boxes 3 and 4 share rule "3".
		For i = 0 To 4
			ok = CheckValueSetup(5, txt(i).Tag, 0, txt(i).Text, eStr) 'UPGRADE_WARNING: Couldn't resolve default property of object CheckValueSetup(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			If Not ok Then
				'UPGRADE_WARNING: MsgBox has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="73B8F450-F3C7-476E-9A6A-0F1E68005F41"'
                MsgBox(eStr, MsgBoxStyle.Exclamation)
				Exit Sub
			End If
		Next i
		
		
		mtcp_set.Entry(mNr - 1).Host = CByte(txt(0).Text)
		mtcp_set.Entry(mNr - 1).Address = CInt(txt(1).Text)
		mtcp_set.Entry(mNr - 1).Nr = CInt(txt(2).Text)
        mtcp_set.Entry(mNr - 1).PacNr = CInt(txt(3).Text)
        mtcp_set.Entry(mNr - 1).SigNr = CInt(txt(4).Text)
		
		mtcp_set.Entry(mNr - 1).func = VB6.GetItemData(cmbFunc, cmbFunc.SelectedIndex)
		' When the protocol box is hidden, the stored ID is left as it was.
		If GetModBusVersion() > 0 Then
			If VB6.GetItemData(cmbProt, cmbProt.SelectedIndex) = 1 Then
				mtcp_set.Entry(mNr - 1).ID = 1 'Internet UDP protocol
			Else
				mtcp_set.Entry(mNr - 1).ID = 0
			End If
		End If
		
		cmd = CreateEditStringMTCP()
		
		' The entry fields are already written at this point; a nonzero rc keeps the dialog open
		' with those values still in the setup.
		rc = ExecuteCommand(28, mt, Me, 0, cmd, Nothing, Nothing, Nothing, Nothing)
		
		If rc = 0 Then
			mblnSaved = True
			Me.Hide()
		End If
		
	End Sub
	
	Private Sub frmMTCPQ_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UpdateTexts(Me)
	End Sub
End Class
