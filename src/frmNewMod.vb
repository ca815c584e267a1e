' A modal dialog asks for the number of a new module or block, checks it against the passed
' collection, and returns the result through ByRef arguments. ShowWindow fills the controls and
' shows the form modally. The OK or Cancel handler then sets the saved flag and hides the form,
' and ShowWindow reads the flag and copies the values out.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility



Friend Class frmNewMod
	Inherits System.Windows.Forms.Form
  ''' <summary>
  ''' Holds existing items keyed "b1" or "ma" followed by the number.
  ''' </summary>
  Private mb As Collection
  Private mblnSaved As Boolean
  Private mIsBlock As Boolean
	
	Public Function ShowWindow(ByRef bl As Collection, ByRef ID As Byte, ByVal ModID As Byte, ByRef Insert As Boolean, ByRef owner_Renamed As System.Windows.Forms.Form, ByRef IsBlock As Boolean) As Boolean

		On Error Resume Next
		
		mblnSaved = False
		
		txtNumber.Text = CStr(ID)
		mb = Nothing
    mb = bl

    mIsBlock = IsBlock

    If IsBlock = True Then
      lblModName.Text = UCase(GetModName(ModID, True))
      chkInsert.Visible = False
      Me.Text = "New block"
    Else
      lblModName.Text = UCase(GetModName(ModID, True))
      chkInsert.Visible = True
      Me.Text = "New module"
    End If

    chkInsert.CheckState = 1

    ' Blocks until a button handler hides the form.
    VB6.ShowForm(Me, 1, owner_Renamed)
		
    If mblnSaved = True Then
      ID = CByte(txtNumber.Text)
      ' For blocks the checkbox is hidden but still checked, so Insert comes back True.
      Insert = CBool(IIf(chkInsert.CheckState, True, False))
    End If
    ShowWindow = mblnSaved
    Me.Close()

  End Function

  Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
    On Error Resume Next

    Dim i As Integer
    Dim m As cModule
    Dim typ As String
    If mIsBlock = True Then
      typ = "Block"
    Else
      typ = "Module"
    End If
		
		i = CInt(txtNumber.Text)
		' Text that isn't a number makes CInt fail. The error is skipped, so i stays 0 and is
		' rejected.
		If i < 1 Or i > 255 Then
      MsgBox("Invalid " & typ & " number. Should be (1..255).", MsgBoxStyle.Exclamation)
			
		Else
      If mIsBlock = True Then
        ' For example, block 7 is looked up as key "b17".
        If mb.Contains("b1" & CStr(i)) = True Then
          m = mb("b1" & i)
        End If
      Else
        If mb.Contains("ma" & CStr(i)) = True Then
          m = mb("ma" & i)
        End If
      End If
      If Not m Is Nothing Then
        MsgBox(typ & " number already exist.", MsgBoxStyle.Exclamation)
      Else
        mblnSaved = True
        Me.Hide()
      End If
		End If
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
    mblnSaved = False
    Me.Hide()
  End Sub

  Private Sub frmNewMod_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    TxtConvert.UpdateTexts(Me)
  End Sub
End Class
