' A modal dialog edits a memory size that is stored in bytes but entered in kB. ShowWindow hands
' in the setup and connection, blocks until Save or Command1 hides the form, then drops both
' references and returns whether a save went through. Save checks the entry against 0.25–128,
' writes the bytes back, and sends the setup's edit string with command 43.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Friend Class frmDBMemSet
	Inherits System.Windows.Forms.Form
	Dim mSetup As cDatabaseMem
	Dim mt As TelnetConnection
	Dim mblnSaved As Boolean
	
	Public Function ShowWindow(ByRef lSetup As cDatabaseMem, ByRef owner_Renamed As System.Windows.Forms.Form, ByRef lt As TelnetConnection) As Boolean
		On Error Resume Next
		mSetup = Nothing
		mSetup = lSetup
		mt = Nothing
		mt = lt
		' Reset so the result of an earlier call cannot carry over into this one.
		mblnSaved = False
		UpdateTexts()
		Compatibility.VB6.ShowForm(Me, 1)
		mSetup = Nothing
		mt = Nothing
		ShowWindow = mblnSaved
		Me.Close()
	End Function
	
	Private Sub UpdateTexts()
		On Error Resume Next
		' Size is held in bytes and shown in kB, e.g. 131072 bytes shows as "128" and 256 bytes as "0.25".
		Text1.Text = CStr(mSetup.Size_Renamed / 1024#)
	End Sub
	
	Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
		On Error Resume Next
		Dim sLimits, sError As String
		Dim nLimitMin, nLimitMax As Single
		
		nLimitMin = 0.25
		nLimitMax = 128
		
		Dim iRespond As Integer
		Dim blnOK As Boolean
		blnOK = modMain.CheckLimitsS(Text1, nLimitMin, nLimitMax, sError)
		If Not (blnOK) Then
			MsgBox(sError, MsgBoxStyle.Exclamation)
		Else
			' set values into memory
			mSetup.Size_Renamed = CInt(CSng(Text1.Text) * 1024)
			sLimits = mSetup.CreateEditString
			
			' store value into database
			iRespond = module1.ExecuteCommand(43, mt, Me, 0, sLimits)
			
			' On a nonzero response the form stays open, so the user can retry or cancel.
			If iRespond = 0 Then
				mblnSaved = True
				Me.Hide()
			End If
		End If
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		On Error Resume Next
		' Cancel path: ShowWindow returns False.
		mblnSaved = False
		Me.Hide()
	End Sub
	
	Private Sub frmDBMemSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Call TxtConvert.UpdateTexts(Me)
	End Sub
End Class
