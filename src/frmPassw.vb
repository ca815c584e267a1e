' Lets the user change one of three stored credentials, chosen by the key R1, R2 or R3 given to
' ShowWindow. ShowWindow keeps the connection, the system data and the current password in fields,
' then shows only the boxes that apply. The OK handler checks the typed old password and rejects
' spaces. It then builds an edit string through the system data and sends it over the connection,
' setting the saved flag only when that command returns zero.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility.VB6

Friend Class frmPassw
	Inherits System.Windows.Forms.Form
	Private mKey As String
	Private mt As TelnetConnection
	Private mblnSaved As Boolean
	Private mOldPassword As String
	Private mSys As cSystemData

	Public Function ShowWindow(ByVal Key As String, ByRef owner_Renamed As System.Windows.Forms.Form, ByRef lt As TelnetConnection, ByRef u As cSystemData) As Boolean
		On Error Resume Next
		
		mt = Nothing
		mt = lt
		
		mSys = Nothing
		mSys = u
		mblnSaved = False
		
		mKey = Key
		
		txt(0).Text = ""
		txt(1).Text = ""
		txt(2).Text = ""
		
		Dim lngLen As Integer
		
		' R1 hides the user-name box because only a password applies, while R2 and R3 fill it with
		' the matching user name. Any other key leaves lngLen at 0.
		Select Case Key
			Case "R1"
				lbl(0).Visible = False
				txt(0).Visible = False
				
				lngLen = Len(u.Password)
				mOldPassword = u.Password
			Case "R2"
				lbl(0).Visible = True
				txt(0).Visible = True
				
				lngLen = Len(u.PWCon)
				txt(0).Text = u.UserCon
				mOldPassword = u.PWCon
			Case "R3"
				lbl(0).Visible = True
				txt(0).Visible = True
				
				lngLen = Len(u.PWSlip)
				txt(0).Text = u.UserSlip
				mOldPassword = u.PWSlip
		End Select
		
		' The old-password box appears only when a password is already stored. For example, an
		' empty PWCon under R2 hides it.
		If lngLen = 0 Then
			lbl(1).Visible = False
			txt(1).Visible = False
		Else
			lbl(1).Visible = True
			txt(1).Visible = True
		End If
		
		' mblnSaved is read after ShowForm returns, so the result is True only if the OK handler
		' ran to its end.
		ShowForm(Me, 1, owner_Renamed)
		mt = Nothing
		mSys = Nothing
		Me.Close()
		Return mblnSaved
	End Function
	
	Private Sub Label1_Click()
		
	End Sub
	
	Private Sub Label3_Click()
		
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		On Error Resume Next
		
		Dim lngF As Integer
		Dim strCurrent As String
		Dim strOld As String
		Dim strNEW As String
		
		strCurrent = Trim(txt(0).Text)
		strOld = Trim(txt(1).Text)
		strNEW = Trim(txt(2).Text)
		
		If Not mOldPassword = "" Then
			' Under Option Compare Text this comparison ignores case. It is skipped when no
			' password is stored, which matches the hidden box.
			If mOldPassword <> CStr(strOld) Then
				MsgBox("Incorrect old password.", MsgBoxStyle.Exclamation)
				Exit Sub
			End If
		End If
		
		If Not strNEW = "" Then
			If InStr(1, CStr(strNEW), " ") <> 0 Then
				MsgBox("Spaces not allowed in password.", MsgBoxStyle.Exclamation)
				Exit Sub
			End If
		End If
		
		If txt(0).Visible = True Then
			If InStr(1, CStr(strCurrent), " ") <> 0 Then
				MsgBox("Spaces not allowed in User name.", MsgBoxStyle.Exclamation)
				Exit Sub
			End If
		End If
		
		Select Case mKey
			Case "R1"
				Dim strEN As String
				strEN = mSys.CreateEditString(0, CStr(strNEW), "")
				lngF = ExecuteCommand(28, mt, Me, 0, strEN, Nothing, Nothing, Nothing, Nothing)
				' A nonzero result leaves the form open with mblnSaved still False.
				If lngF Then Exit Sub
			Case "R2"
				Dim strEN As String
				strEN = mSys.CreateEditString(1, CStr(strCurrent), CStr(strNEW))
				lngF = ExecuteCommand(28, mt, Me, 0, strEN, Nothing, Nothing, Nothing, Nothing)
				If lngF Then Exit Sub
			Case "R3"
				Dim strEN As String
				strEN = mSys.CreateEditString(3, CStr(strCurrent), CStr(strNEW))
				lngF = ExecuteCommand(28, mt, Me, 0, strEN, Nothing, Nothing, Nothing, Nothing)
				If lngF Then Exit Sub
		End Select
		
		mblnSaved = True
		Me.Hide()
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		
		Me.Hide()
		
	End Sub
	
	Private Sub frmPassw_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		TxtConvert.UpdateTexts(Me)
	End Sub
End Class
