' Lets the user pick one slot from a modal list. ShowWindow lists slots 0 to 254 that have a
' signature, are enabled in ShowModVect and have a name, shows the form modally, then returns
' mLId, which the double-click handler sets before hiding the form.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Friend Class frmChooseMod
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Chosen slot number, reset to 0 at the start of each ShowWindow call.
	''' </summary>
	Private mLId As Integer
	
	
	Private Sub ListView1_BeforeLabelEdit(ByRef Cancel As Short)
		
	End Sub
	
	Public Function ShowWindow(ByRef owner_Renamed As System.Windows.Forms.Form, ByVal ShowBlocks As Boolean, ByVal ShowModules As Boolean) As Integer
		
		On Error Resume Next
		
		mLId = 0
		lv.Items.Clear()
		Dim hdr As Boolean
        Dim nam As String
		Dim i As Integer
		For i = 0 To 254
			If SREC.SigStr(i) <> "0" And SREC.SigStr(i) <> "" And modMain.ShowModVect(i) Then
				nam = ""
				nam = SRECMODDEF.GetModName(i, hdr)
				If nam <> "" Then
					' hdr from GetModName chooses the icon and whether ShowBlocks or ShowModules
					' decides if the entry is listed.
					If hdr Then
						If ShowBlocks Then
							' The key is "R" plus the slot number, e.g. "R17".
							lv.Items.Add("R" & i, UCase(nam), "r3")
						End If
					Else
						If ShowModules Then
							lv.Items.Add("R" & i, UCase(nam), "r4")
						End If
					End If
				End If
			End If
		Next i
		
		
		' The call is modal and returns only once the form is hidden or closed.
		VB6.ShowForm(Me, 1, owner_Renamed)
		
		ShowWindow = mLId
    End Function

    Private Sub frmChooseMod_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

        On Error Resume Next

        lv.Left = 0
        lv.Width = Me.ClientRectangle.Width
        lv.Top = 0
        lv.Height = Me.ClientRectangle.Height

    End Sub

    Private Sub lv_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lv.DoubleClick

        On Error Resume Next

        Dim itmx As System.Windows.Forms.ListViewItem
        itmx = lv.FocusedItem
        If Not itmx Is Nothing Then
            ' Mid from position 2 drops the "R", so the key "R17" gives 17.
            mLId = CInt(Mid(itmx.Name, 2))
            Me.Hide()
        End If

    End Sub

    Private Sub lv_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lv.SelectedIndexChanged

    End Sub
End Class
