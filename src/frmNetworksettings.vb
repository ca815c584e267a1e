' Lets the user view and edit network settings held in a cSetup object, then sends them to the
' unit over a TelnetConnection. ShowWindow stores the setup and connection in fields, fills each
' combo and text box from the setup value named by the control's Tag, and shows the form as a
' dialog. cmdSave_Click checks the text entries, writes them back, and sends the edit string.
' ShowWindow then clears both fields and returns mblnSaved.
Option Strict Off
Option Explicit On

Friend Class frmNetworksettings
	Inherits System.Windows.Forms.Form
	Private mSetup As cSetup
	Private mt As TelnetConnection
	Dim mblnSaved As Boolean
	
	Public Function ShowWindow(ByRef lSetup As cSetup, ByRef owner_Renamed As System.Windows.Forms.Form, ByRef lt As TelnetConnection) As Boolean
		
		On Error Resume Next
		
		mSetup = Nothing
		mSetup = lSetup
		mt = Nothing
		mt = lt
		' Reset on each call so an earlier save does not carry over; only cmdSave_Click sets it to
		' True.
		mblnSaved = False
		
		If GetNetVersion > 0 Then
			lblUnitNumber.Visible = True
			txtUnitNumber.Visible = True
		Else
			lblUnitNumber.Visible = False
			txtUnitNumber.Visible = True
		End If
		
		'Update the combos
		UpdateCombos()
		'Update all text boxes
		UpdateTexts()
		
		'Show the dialogue
		Compatibility.VB6.ShowForm(Me, 1)
		
		' Runs once ShowForm returns, after Cancel or Save has hidden the form.
		mSetup = Nothing
		mt = Nothing
		
		ShowWindow = mblnSaved
		Me.Close()
		
	End Function
	
	
	Private Sub UpdateCombos()
		
		Dim cmb As System.Windows.Forms.ComboBox
		
		On Error Resume Next
		
		For	Each cmb In Me.cmb
			Dim tTabNr, iSetupID, lLType As Integer
			cmb.Items.Clear()
			' GetSetupDef looks up the table number from the Tag; the combo's list is filled from
			' that table before the current value is shown.
			mSetup.GetSetupDef(cmb.Tag, tTabNr, iSetupID, lLType)
			FillCombo(cmb, 3, tTabNr)
			cmb.Text = mSetup.GetValueText(cmb.Tag)
		Next cmb
		
	End Sub
	
	
	Private Sub UpdateTexts()
		
		Dim txt2 As System.Windows.Forms.TextBox
		
		On Error Resume Next
		
		For	Each txt2 In Me.txt
			' Cleared first so that, under Resume Next, a failed lookup leaves the box empty
			' rather than showing an old value.
			txt2.Text = ""
			txt2.Text = mSetup.GetValueText(txt2.Tag)
		Next txt2
		
		txtUnitNumber.Text = mSetup.GetValueText(txtUnitNumber.Tag)
	End Sub


    Private Sub Combo1_Change()

    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Hide()
    End Sub

    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click


        Dim cmb As System.Windows.Forms.ComboBox
        Dim txt2 As System.Windows.Forms.TextBox
        Dim lErr As Integer

        On Error Resume Next

        Dim xVal As String
        Dim lName As String
        Dim tTabNr, iSetupID, lLType As Integer

        'Check values
        For Each txt2 In Me.txt

            ' Every text box and the unit number are checked before anything is written, so a
            ' rejected entry leaves mSetup unchanged. CheckValueSetup returns the reason in lName.
            ' Combo values are not checked.
            xVal = txt2.Text
            Call mSetup.GetSetupDef((txt2.Tag), tTabNr, iSetupID, lLType)

            If Not CheckValueSetup(mSetup.SetupTab, tTabNr, lLType, xVal, lName) Then
                lName = mSetup.GetText(txt2.Tag) & vbNewLine & lName
                MsgBox(lName, MsgBoxStyle.Exclamation)
                Exit Sub
            End If

        Next txt2

        mSetup.GetSetupDef(txtUnitNumber.Tag, tTabNr, iSetupID, lLType)
        If Not CheckValueSetup(mSetup.SetupTab, tTabNr, lLType, txtUnitNumber.Text, lName) Then
            lName = mSetup.GetText(txtUnitNumber.Tag) & vbNewLine & lName
            MsgBox(lName, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        'Move values from controls to the setup-object
        For Each cmb In Me.cmb
            xVal = cmb.Text
            Call mSetup.SetValueText(cmb.Tag, xVal)
        Next cmb

        For Each txt2 In Me.txt
            xVal = txt2.Text
            Call mSetup.SetValueText(txt2.Tag, xVal)
        Next txt2

        xVal = txtUnitNumber.Text
        Call mSetup.SetValueText(txtUnitNumber.Tag, xVal)

        'Save settings in unit
        Dim mstrCommand As String
        mstrCommand = mSetup.CreateEditString
        mt.UpdateUnit = True
        lErr = ExecuteCommand(60, mt, Me, 0, mstrCommand, Nothing, Nothing, Nothing, Nothing)
        ' Result 10001 drops the connection and closes the dialog unsaved; any other nonzero
        ' result keeps the dialog open.
        If lErr = 0 Then
            mblnSaved = True
            Me.Hide()
        ElseIf lErr = 10001 Then
            mt.Disconnect()
            mblnSaved = False
            Me.Hide()
        End If

    End Sub

    Private Sub frmNetworksettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtConvert.UpdateTexts(Me)
    End Sub
End Class
