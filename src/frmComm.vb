' Modal dialog that edits a group of setup values, where each combo box and text box keeps its
' setup index in its Tag. ShowWindow stores the setup object and connection, fills the controls
' from the setup, shows the form modally, then drops both references and returns whether a save
' succeeded. Save checks the text values, writes every control's text back into the setup, builds
' an edit string from it and sends it through ExecuteCommand. mblnSaved becomes True only when
' that call returns zero.
Option Strict Off
Option Explicit On
Friend Class frmComm
	Inherits System.Windows.Forms.Form
	
	Private mSetup As cSetup
	Private mt As TelnetConnection 
	Private mblnSaved As Boolean
	
	''' <summary>
	''' The return value is read only after the modal show ends, so it reflects the last Save or
	''' Cancel.
	''' </summary>
	Public Function ShowWindow(ByRef lSetup As cSetup, ByRef owner_Renamed As System.Windows.Forms.Form, ByRef lt As TelnetConnection) As Boolean
		On Error Resume Next
		
		mSetup = Nothing
		mSetup = lSetup
		
		mt = Nothing
		mt = lt
		mblnSaved = False
		
        ' The same controller-type test decides whether cmdSave_Click checks and saves _txt_7 and
        ' _txt_8.
        If CurrentUnit.Controller_type = DriveTypes.DT_ServoCan Then
            GroupBox1.Visible = True
        Else
            GroupBox1.Visible = False
        End If
		
		UpdateCombos()
		UpdateTexts()
		' Blocks until Save or Cancel hides the form.
		Compatibility.VB6.ShowForm(Me, 1)
		
		mSetup = Nothing
		mt = Nothing
		ShowWindow = mblnSaved
        Close()

	End Function
	
	
	Private Sub UpdateCombos()
		' Fill the comboboxes with setup values
		
        Dim i As Integer
        Dim dummy1 As Integer
        Dim dummy2 As Integer
		
        For Each cb As System.Windows.Forms.ComboBox In cmb
			
            cb.Items.Clear()
            Dim index As Integer = cb.Tag
            ' Only the second output of GetSetupDef is used here, as the fill argument for
            ' FillCombo.
            mSetup.GetSetupDef(index, i, dummy1, dummy2)
			modSetup.FillCombo(cb, CLng(eComboFilltype.COMBO_FILL_VALUES), i)
			' The text is set after the list is refilled, so the current setup value is what
			' appears.
			cb.Text = mSetup.GetValueText(index)
			
		Next 
	End Sub
	
	Private Sub UpdateTexts()
		' Fill texts with setup values
		On Error Resume Next
        For Each t As System.Windows.Forms.TextBox In txt
            ' The box is cleared first so that, under On Error Resume Next, a failing GetValueText
            ' leaves it empty rather than showing an old value.
            t.Text = ""
            t.Text = mSetup.GetValueText(t.Tag)
        Next
		
        If CurrentUnit.Controller_type = DriveTypes.DT_ServoCan Then
            _txt_7.Text = mSetup.GetValueText(_txt_7.Tag)
            _txt_8.Text = mSetup.GetValueText(_txt_8.Tag)
        End If
	End Sub
	
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		On Error Resume Next
		
		mblnSaved = False
		Me.Hide()
	End Sub
	
    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
		On Error Resume Next
		
		Dim i As Integer
		Dim s, Msg As String
		
        '   Check input values
        Dim TabNr, dummy1, LType As Integer
        ' All checks finish before anything is written, so one bad entry ends the save with mSetup
        ' unchanged. Combo box values are not checked.
        For Each t As System.Windows.Forms.TextBox In txt
            s = t.Text
            mSetup.GetSetupDef(t.Tag, TabNr, dummy1, LType)
            If Not (CheckValueSetup(mSetup.SetupTab, TabNr, LType, s, Msg)) Then
                Msg = mSetup.GetText(t.Tag) & vbNewLine & Msg
                MsgBox(Msg, MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            
        Next
        
        If CurrentUnit.Controller_type = DriveTypes.DT_ServoCan Then
            s = _txt_7.Text
            mSetup.GetSetupDef(_txt_7.Tag, TabNr, dummy1, LType)
            If Not CheckValueSetup(mSetup.SetupTab, TabNr, LType, s, Msg) Then
                Msg = mSetup.GetText(_txt_7.Tag) & vbNewLine & Msg
                MsgBox(Msg, MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            s = _txt_8.Text
            mSetup.GetSetupDef(_txt_8.Tag, TabNr, dummy1, LType)
            If Not CheckValueSetup(mSetup.SetupTab, TabNr, LType, s, Msg) Then
                Msg = mSetup.GetText(_txt_8.Tag) & vbNewLine & Msg
                MsgBox(Msg, MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If

        '   Save values
        For Each cb As System.Windows.Forms.ComboBox In cmb
            s = cb.Text
            mSetup.SetValueText(cb.Tag, s)
        Next
        
        For Each t As System.Windows.Forms.TextBox In txt
            s = t.Text
            mSetup.SetValueText(t.Tag, s)
        Next
		
        If CurrentUnit.Controller_type = DriveTypes.DT_ServoCan Then
            s = _txt_7.Text
            mSetup.SetValueText(_txt_7.Tag, s)
            s = _txt_8.Text
            mSetup.SetValueText(_txt_8.Tag, s)
        End If
        '   Save to board
        Dim cmd As String
        ' Built after every SetValueText call, so the string carries the edited values.
        cmd = mSetup.CreateEditString

        i = ExecuteCommand(28, mt, Me, 0, cmd, Nothing, Nothing, Nothing, Nothing)
        ' On a nonzero result the form stays open and mblnSaved stays False, so the user can retry
        ' or cancel.
        If i = 0 Then
            mblnSaved = True
            Me.Hide()
        End If
		
    End Sub

    Private Sub frmComm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtConvert.UpdateTexts(Me)
    End Sub
End Class
