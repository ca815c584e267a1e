' Modal dialog that edits an IP address, port and controller type held by the caller's
' by-reference arguments. ShowWindow fills the fields and shows the form modally. The OK or Cancel
' handler then sets mblnSaved and hides the form, which lets ShowWindow resume. Only when
' mblnSaved is True are the edited values written back to the arguments.
Option Compare Text
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class frmIP
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Set to True only by the OK handler after both checks pass; ShowWindow reads it once the
	''' modal show returns.
	''' </summary>
	Private mblnSaved As Boolean
	Public Function ShowWindow(ByRef sIP As String, ByRef sPort As Integer, ByRef iController_type As Integer, ByRef owner_Renamed As Form) As Boolean
		On Error Resume Next
		Dim intIndex As Integer
		On Error Resume Next
		
		mblnSaved = False
		With cmbEnabled
			.Items.Clear()
			' Adds five controller types whose list positions 0 to 4 match their type codes, so
			' SelectedIndex later yields the code directly.
			For intIndex = 0 To 4
				.Items.Add(New VB6.ListBoxItem(GetControllertype(intIndex), intIndex))
			Next 
		End With
		txt(0).Text = sPort.ToString()
		txt(0).Text = sIP
		txt(1).Text = sPort
        ' An out-of-range type falls back to the last entry, index 4.
        If iController_type < 0 Or iController_type > 4 Then
            cmbEnabled.Text = VB6.GetItemString(cmbEnabled, 4)
        Else
            cmbEnabled.Text = VB6.GetItemString(cmbEnabled, iController_type)
        End If
		
		' Blocks until the OK or Cancel handler hides the form.
		VB6.ShowForm(Me, VB6.FormShowConstants.Modal, owner_Renamed)
		If mblnSaved Then
			sIP = txt(0).Text
			iController_type = cmbEnabled.SelectedIndex
            sPort = CLng(txt(1).Text)
		End If
		ShowWindow = mblnSaved
		Me.Close()
	End Function
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		On Error Resume Next
		
		mblnSaved = False
		Me.Hide()
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Dim strIP As String
        Dim adrField As Object
        Dim lngIPPart(3) As Short
		Dim intPart As Integer
		Dim intCount As Integer
		
		On Error Resume Next
		
		strIP = Trim(txt(0).Text)
		adrField = Split(txt(0).Text, ".")
		intCount = UBound(adrField) + 1
		If intCount <> 4 Then
			'format is wrong
			MsgBox("Invalid IP-Address.", MsgBoxStyle.Exclamation)
			Exit Sub
		End If
		
		lngIPPart(0) = -1
		lngIPPart(1) = -1
		lngIPPart(2) = -1
		lngIPPart(3) = -1
		For intPart = 0 To 3
			lngIPPart(intPart) = CByte(adrField(intPart))
			If lngIPPart(intPart) < 0 Or lngIPPart(intPart) > 255 Then
				MsgBox("Invalid IP-Address.", MsgBoxStyle.Exclamation)
				Exit Sub
			End If
		Next 
		
		strIP = Trim(CStr(lngIPPart(0)))
		For intPart = 1 To 3
			strIP = strIP & "." & Trim(CStr(lngIPPart(intPart)))
		Next 
		txt(0).Text = strIP
		
		intCount = - 1
        intCount = CInt(txt(1).Text)
		If intCount < 0 Or intCount > 65535 Then
			MsgBox("Invalid port number.", MsgBoxStyle.Exclamation)
			Exit Sub
		End If
		
		' Reached only when address and port both pass; after any failed check the form stays open
		' for correction.
		mblnSaved = True
		Me.Hide()
	End Sub
	
	
	Private Sub cmbEnabled_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEnabled.SelectedIndexChanged

	End Sub

    Private Sub frmIP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Convert all text on the form.
        TxtConvert.UpdateTexts(Me)

    End Sub
End Class
