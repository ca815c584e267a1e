' Modal setup dialog that shows and edits the configuration values of one or more I/O columns of a
' cIO object. ShowWindow copies the column list and the object's ValueVect, and UpdateWindow fills
' the controls from the first listed column according to the I/O type before the form is shown
' modally. On save, cmdSave_Click range-checks the visible fields, UpdateVect writes the control
' values into a fresh copy of ValueVect for every listed column, and the edited vector is sent
' through ExecuteCommand over the telnet connection. The form hides itself to end the modal wait,
' and ShowWindow then returns whether the values were saved.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class frmAISetup
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Column numbers to edit, copied from the caller's array; only elements 1 to UBound are used,
	''' and element 1 is the column whose values the form displays.
	''' </summary>
	Private mCol() As Integer ' NEU = IMMER ZIELCOLLECTION
	''' <summary>
	''' Form's own copy of the object's ValueVect, read by UpdateWindow; saving works on a separate
	''' fresh copy, so a change UpdateWindow makes here is not what gets sent.
	''' </summary>
	Private mb() As Integer
	Private mIO As cIO
	
	''' <summary>
	''' Column shown in the form, taken from b(1).
	''' </summary>
	Private mSelNr As Integer
	Private mt As TelnetConnection
	''' <summary>
	''' Value returned by ShowWindow; Cancel sets it False and a successful save sets it True.
	''' </summary>
	Private mblnSaved As Boolean
	''' <summary>
	''' I/O type captured from the object; it selects which controls UpdateWindow and UpdateVect use
	''' and which slots they touch for each column.
	''' </summary>
	Private mIOType As Integer
	
	''' <summary>
	''' Loads the dialog state, blocks until the form is hidden by Save or Cancel, then drops the
	''' object and connection references and closes the form. The caption is set from sText only
	''' when a single column is edited (UBound(b) = 1); with more columns it is left as it is.
	''' </summary>
	Public Function ShowWindow(ByRef b() As Integer, ByRef o As cIO, ByRef owner_Renamed As System.Windows.Forms.Form, ByRef t As TelnetConnection, ByVal sText As String) As Boolean
		
		' With On Error Resume Next a failing statement is skipped and execution continues with
		' the next one, so the form is still shown even if a step here fails.
		On Error Resume Next
		mIO = Nothing
		mIO = o
		mt = Nothing
		mt = t
		mCol = VB6.CopyArray(b)
		
		mIOType = o.IO_TYPE
		
		' Starts True; only the Cancel button changes it to False before the dialog ends.
		mblnSaved = True
		
		Dim lMax As Integer
		lMax = UBound(b)
		mSelNr = b(1)
		
		If lMax = 1 Then
			Me.Text = sText
		End If
		
		
		mb = VB6.CopyArray(o.ValueVect)
		UpdateWindow()
		
		' Modal call: it returns once cmdSave_Click or cmdCancel_Click hides the form.
		VB6.ShowForm(Me, VB6.FormShowConstants.Modal, owner_Renamed)
		
		mIO = Nothing
		mt = Nothing
		ShowWindow = mblnSaved
		
		Me.Close()
		
	End Function
	
	
	''' <summary>
	''' Writes the current control values into mb for every column in mCol, so a multi-column edit
	''' gives all listed columns the same settings. The parameter hides the mb field, so the
	''' caller's array changes and the form's does not. Each column's slots start at
	''' IOPOINTERS.IOPOINTER(type).Start(col), and the offsets follow the layout UpdateWindow reads.
	''' For type 1, offset 0 is the input type, 1 active, 2 max/min, 3 NTC, 4 mode and 5 filter;
	''' offsets 6 to 10 repeat these for a second group in the same order.
	''' </summary>
	Private Sub UpdateVect(ByRef mb() As Integer)
		
		' If CInt fails on non-numeric text, that assignment is skipped and the slot keeps its
		' copied value; cmdSave_Click range-checks the visible fields before calling this.
		On Error Resume Next
		Dim iStart As Integer
		
		Dim cMax As Integer
		cMax = UBound(mCol)
		
		Dim L As Integer
		Dim col As Integer
		For L = 1 To cMax
			col = mCol(L)
			iStart = IOPOINTERS.IOPOINTER(mIO.IO_TYPE).Start(col)
			
			Select Case mIOType
				Case 1
					' Differential is stored as 0, and any other combo text as 1.
					If cmb.Text = "Differential" Then
						mb(iStart + 0) = 0
					Else
						mb(iStart + 0) = 1
					End If
					If chkActive(0).CheckState = System.Windows.Forms.CheckState.Checked Then
						mb(iStart + 1) = 1
					Else
						mb(iStart + 1) = 0
					End If
					' Mode is 0 when the first option button of the pair is set, otherwise 1;
					' optMode(2) does the same for offset 9.
					If optMode(0).Checked = True Then
						mb(iStart + 4) = 0
					Else
						mb(iStart + 4) = 1
					End If
					If chkNTC(0).CheckState = System.Windows.Forms.CheckState.Checked Then
						mb(iStart + 3) = 1
					Else
						mb(iStart + 3) = 0
					End If
					If chkMAXMIN(0).CheckState = System.Windows.Forms.CheckState.Checked Then
						mb(iStart + 2) = 1
					Else
						mb(iStart + 2) = 0
					End If
					mb(iStart + 5) = CInt(txtFilter(0).Text)
					
					If chkActive(1).CheckState = System.Windows.Forms.CheckState.Checked Then
						mb(iStart + 6) = 1
					Else
						mb(iStart + 6) = 0
					End If
					If optMode(2).Checked = True Then
						mb(iStart + 9) = 0
					Else
						mb(iStart + 9) = 1
					End If
					If chkNTC(1).CheckState = System.Windows.Forms.CheckState.Checked Then
						mb(iStart + 8) = 1
					Else
						mb(iStart + 8) = 0
					End If
					If chkMAXMIN(1).CheckState = System.Windows.Forms.CheckState.Checked Then
						mb(iStart + 7) = 1
					Else
						mb(iStart + 7) = 0
					End If
					mb(iStart + 10) = CInt(txtFilter(1).Text)
				' Three slots per column: active, max/min and filter.
				Case 2, 3, 4
					If chkActive(0).CheckState = System.Windows.Forms.CheckState.Checked Then
						mb(iStart + 0) = 1
					Else
						mb(iStart + 0) = 0
					End If
					If chkMAXMIN(0).CheckState = System.Windows.Forms.CheckState.Checked Then
						mb(iStart + 1) = 1
					Else
						mb(iStart + 1) = 0
					End If
					mb(iStart + 2) = CInt(txtFilter(0).Text)
				Case 6
					If chkActive(0).CheckState = System.Windows.Forms.CheckState.Checked Then
						mb(iStart + 0) = 1
					Else
						mb(iStart + 0) = 0
					End If
					If optMode(0).Checked = True Then
						mb(iStart + 1) = 0
					Else
						mb(iStart + 1) = 1
					End If
				' Types 5 and 9 each store a single number from a text box, while type 7 stores a
				' flag plus two numbers.
				Case 5
					mb(iStart + 0) = CInt(txtData(0).Text)
				Case 7
					If chkActive(2).CheckState = System.Windows.Forms.CheckState.Checked Then
						mb(iStart + 0) = 1
					Else
						mb(iStart + 0) = 0
					End If
					mb(iStart + 1) = CInt(txtData(1).Text)
					mb(iStart + 2) = CInt(txtData(2).Text)
				Case 8
					If chkActive(3).CheckState = System.Windows.Forms.CheckState.Checked Then
						mb(iStart + 0) = 1
					Else
						mb(iStart + 0) = 0
					End If
					If chkActive(4).CheckState = System.Windows.Forms.CheckState.Checked Then
						mb(iStart + 1) = 1
					Else
						mb(iStart + 1) = 0
					End If
				Case 10
					If chkActive(5).CheckState = System.Windows.Forms.CheckState.Checked Then
						mb(iStart + 0) = 1
					Else
						mb(iStart + 0) = 0
					End If
				Case 9
					mb(iStart + 0) = CInt(txtData(3).Text)
			End Select
		Next L
		
	End Sub
	
	''' <summary>
	''' Shows the controls for mIOType and fills them from mb at the start offset of column mSelNr,
	''' so only that column is displayed even when several are edited.
	''' </summary>
	Public Sub UpdateWindow()
		
		On Error Resume Next
		Dim iStart As Integer
		
		iStart = IOPOINTERS.IOPOINTER(mIOType).Start(mSelNr)
		
		' The alternative frames are moved to fra(1)'s position and all hidden, and the Select
		' below then shows at most one of them.
		fraDI.Left = fra(1).Left
		fraDI.Top = fra(1).Top
		fraPWM.Left = fra(1).Left
		fraPWM.Top = fra(1).Top
		fraPC.Left = fra(1).Left
		fraPC.Top = fra(1).Top
		fraDO.Left = fra(1).Left
		fraDO.Top = fra(1).Top
		fraPos.Left = fra(1).Left
		fraPos.Top = fra(1).Top
		
		fraDI.Visible = False
		fraPC.Visible = False
		fraPWM.Visible = False
		fraDO.Visible = False
		fraPos.Visible = False
		
		Dim SingleEndedOffered As Boolean
		Select Case mIOType
			Case 1
				lblType.Visible = True
				cmb.Visible = True
				fra(1).Visible = True
				fra(2).Visible = True
				
				optMode(0).Visible = True
				optMode(1).Visible = True
				chkNTC(0).Visible = True
				chkMAXMIN(0).Visible = True
				txtFilter(0).Visible = True
				lblFilterTime(0).Visible = True
				
				cmb.Items.Clear()
				
				' Card capabilities decide what appears: Single ended and fra(2) only when
				' .SINGLEENDED is set, and the max/min and NTC boxes only when .MaxMIn or .NTCEX
				' is set.
				With IOCARDDEF(mIO.CARDTYPE)
					
					cmb.Items.Add(New VB6.ListBoxItem("Differential", 0))
					If .SINGLEENDED Then
						SingleEndedOffered = True
						cmb.Items.Add(New VB6.ListBoxItem("Single ended", 1))
						fra(2).Visible = True
					Else
						fra(2).Visible = False
					End If
					If .MaxMIn = False Then
						chkMAXMIN(0).Visible = False
						chkMAXMIN(1).Visible = False
					Else
						chkMAXMIN(0).Visible = True
						chkMAXMIN(1).Visible = True
					End If
					If .NTCEX = False Then
						chkNTC(0).Visible = False
						chkNTC(1).Visible = False
					Else
						chkNTC(0).Visible = True
						chkNTC(1).Visible = True
					End If
				End With
				
				' SingleEndedOffered is True only when the card offers Single ended. Otherwise the input
				' type is forced to 0, so the combo can only show Differential.
				If SingleEndedOffered = False Then
					
					' Only the form's copy changes; the saved vector instead takes its input type
					' from the combo text in UpdateVect.
					mb(iStart) = 0
					
				End If
				
				' A stored 0 displays Differential, and any other value displays Single ended.
				If mb(iStart + 0) = 0 Then
					cmb.Text = "Differential"
				Else
					cmb.Text = "Single ended"
				End If
				
				If mb(iStart + 1) = 1 Then
					chkActive(0).CheckState = System.Windows.Forms.CheckState.Checked
				Else
					chkActive(0).CheckState = System.Windows.Forms.CheckState.Unchecked
				End If
				
				If mb(iStart + 4) = 0 Then
					optMode(0).Checked = True
				Else
					optMode(1).Checked = True
				End If
				
				If mb(iStart + 3) = 1 Then
					chkNTC(0).CheckState = System.Windows.Forms.CheckState.Checked
				Else
					chkNTC(0).CheckState = System.Windows.Forms.CheckState.Unchecked
				End If
				
				If mb(iStart + 2) = 1 Then
					chkMAXMIN(0).CheckState = System.Windows.Forms.CheckState.Checked
				Else
					chkMAXMIN(0).CheckState = System.Windows.Forms.CheckState.Unchecked
				End If
				
				' Filter values are shown as plain numbers; cmdSave_Click limits them to 0 to 15.
				txtFilter(0).Text = CStr(mb(iStart + 5))
				
				' Offsets 6 to 10 hold the second group, shown in the controls with index 1 and in
				' option buttons 2 and 3.
				If mb(iStart + 6) = 1 Then
					chkActive(1).CheckState = System.Windows.Forms.CheckState.Checked
				Else
					chkActive(1).CheckState = System.Windows.Forms.CheckState.Unchecked
				End If
				
				If mb(iStart + 9) = 0 Then
					optMode(2).Checked = True
				Else
					optMode(3).Checked = True
				End If
				
				If mb(iStart + 8) = 1 Then
					chkNTC(1).CheckState = System.Windows.Forms.CheckState.Checked
				Else
					chkNTC(1).CheckState = System.Windows.Forms.CheckState.Unchecked
				End If
				
				If mb(iStart + 7) = 1 Then
					chkMAXMIN(1).CheckState = System.Windows.Forms.CheckState.Checked
				Else
					chkMAXMIN(1).CheckState = System.Windows.Forms.CheckState.Unchecked
				End If
				txtFilter(1).Text = CStr(mb(iStart + 10))
				
			' Types 2 to 4 share the three-slot layout and hide the type combo, the mode buttons
			' and the NTC box.
			Case 2, 3, 4
				
				lblType.Visible = False
				cmb.Visible = False
				fra(1).Visible = True
				fra(2).Visible = False
				
				optMode(0).Visible = False
				optMode(1).Visible = False
				chkNTC(0).Visible = False
				chkMAXMIN(0).Visible = True
				txtFilter(0).Visible = True
				lblFilterTime(0).Visible = True
				
				If mb(iStart + 0) = 1 Then
					chkActive(0).CheckState = System.Windows.Forms.CheckState.Checked
				Else
					chkActive(0).CheckState = System.Windows.Forms.CheckState.Unchecked
				End If
				
				If mb(iStart + 1) = 1 Then
					chkMAXMIN(0).CheckState = System.Windows.Forms.CheckState.Checked
				Else
					chkMAXMIN(0).CheckState = System.Windows.Forms.CheckState.Unchecked
				End If
				
				txtFilter(0).Text = CStr(mb(iStart + 2))
				
			' Type 6 has only an active flag and a mode.
			Case 6
				lblType.Visible = False
				cmb.Visible = False
				fra(1).Visible = True
				fra(2).Visible = False
				
				optMode(0).Visible = True
				optMode(1).Visible = True
				chkNTC(0).Visible = False
				chkMAXMIN(0).Visible = False
				txtFilter(0).Visible = False
				lblFilterTime(0).Visible = False
				
				If mb(iStart + 0) = 1 Then
					chkActive(0).CheckState = System.Windows.Forms.CheckState.Checked
				Else
					chkActive(0).CheckState = System.Windows.Forms.CheckState.Unchecked
				End If
				
				If mb(iStart + 1) = 0 Then
					optMode(0).Checked = True
				Else
					optMode(1).Checked = True
				End If
				
			' Types 5, 7, 8, 10 and 9 hide both standard frames, and each shows one alternative
			' frame.
			Case 5
				lblType.Visible = False
				cmb.Visible = False
				fra(1).Visible = False
				fra(2).Visible = False
				fraDI.Visible = True
				
				optMode(0).Visible = True
				optMode(1).Visible = True
				chkNTC(0).Visible = False
				chkMAXMIN(0).Visible = False
				txtFilter(0).Visible = False
				lblFilterTime(0).Visible = False
				
				txtData(0).Text = CStr(mb(iStart + 0))
				
			Case 7
				lblType.Visible = False
				cmb.Visible = False
				fra(1).Visible = False
				fra(2).Visible = False
				fraPWM.Visible = True
				
				optMode(0).Visible = True
				optMode(1).Visible = True
				chkNTC(0).Visible = False
				chkMAXMIN(0).Visible = False
				txtFilter(0).Visible = False
				lblFilterTime(0).Visible = False
				
				If mb(iStart + 0) = 1 Then
					chkActive(2).CheckState = System.Windows.Forms.CheckState.Checked
				Else
					chkActive(2).CheckState = System.Windows.Forms.CheckState.Unchecked
				End If
				
				txtData(1).Text = CStr(mb(iStart + 1))
				txtData(2).Text = CStr(mb(iStart + 2))
				
			Case 8
				lblType.Visible = False
				cmb.Visible = False
				fra(1).Visible = False
				fra(2).Visible = False
				fraPC.Visible = True
				
				optMode(0).Visible = True
				optMode(1).Visible = True
				chkNTC(0).Visible = False
				chkMAXMIN(0).Visible = False
				txtFilter(0).Visible = False
				lblFilterTime(0).Visible = False
				
				If mb(iStart + 0) = 1 Then
					chkActive(3).CheckState = System.Windows.Forms.CheckState.Checked
				Else
					chkActive(3).CheckState = System.Windows.Forms.CheckState.Unchecked
				End If
				
				If mb(iStart + 1) = 1 Then
					chkActive(4).CheckState = System.Windows.Forms.CheckState.Checked
				Else
					chkActive(4).CheckState = System.Windows.Forms.CheckState.Unchecked
				End If
				
			Case 10
				lblType.Visible = False
				cmb.Visible = False
				fra(1).Visible = False
				fra(2).Visible = False
				fraDO.Visible = True
				
				optMode(0).Visible = True
				optMode(1).Visible = True
				chkNTC(0).Visible = False
				chkMAXMIN(0).Visible = False
				txtFilter(0).Visible = False
				lblFilterTime(0).Visible = False
				
				If mb(iStart + 0) = 1 Then
					chkActive(5).CheckState = System.Windows.Forms.CheckState.Checked
				Else
					chkActive(5).CheckState = System.Windows.Forms.CheckState.Unchecked
				End If
				
			Case 9
				lblType.Visible = False
				cmb.Visible = False
				fra(1).Visible = False
				fra(2).Visible = False
				fraPos.Visible = True
				
				optMode(0).Visible = True
				optMode(1).Visible = True
				chkNTC(0).Visible = False
				chkMAXMIN(0).Visible = False
				txtFilter(0).Visible = False
				lblFilterTime(0).Visible = False
				
				txtData(3).Text = CStr(mb(iStart + 0))
		End Select
	End Sub
	
	Private Sub Label2_Click()
		
	End Sub
	
	''' <summary>
	''' Item data 1 (Single ended) shows the second frame and Differential hides it; cmdSave_Click
	''' checks txtFilter(1) only while that frame is visible.
	''' </summary>
	Private Sub cmb_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmb.SelectedIndexChanged
		
		If VB6.GetItemData(cmb, cmb.SelectedIndex) = 1 Then
			fra(2).Visible = True
		Else
			fra(2).Visible = False
		End If
	End Sub
	
	''' <summary>
	''' Hiding ends the modal ShowForm call in ShowWindow, which then returns False.
	''' </summary>
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		mblnSaved = False
		Me.Hide()
	End Sub
	
	''' <summary>
	''' Validates the input, then builds and sends the edit; the dialog stays open if any check
	''' fails or ExecuteCommand returns a nonzero value.
	''' </summary>
	Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
		
		On Error Resume Next
		Dim sCMD As String
		Dim iRet As Integer
		Dim sMess As String
		
		' Each range check runs only for a visible frame, so hidden fields are never validated;
		' the first failure shows sMess, focuses the field and stops the save.
		If fra(1).Visible Then
			If CheckLimits(txtFilter(0), 0, 15, sMess) = False Then
				MsgBox(sMess, MsgBoxStyle.Exclamation)
				txtFilter(0).Focus()
				Exit Sub
			End If
		End If
		
		If fra(2).Visible Then
			If CheckLimits(txtFilter(1), 0, 15, sMess) = False Then
				MsgBox(sMess, MsgBoxStyle.Exclamation)
				txtFilter(1).Focus()
				Exit Sub
			End If
		End If
		
		If fraDI.Visible Then
			If CheckLimits(txtData(0), 0, 255, sMess) = False Then
				MsgBox(sMess, MsgBoxStyle.Exclamation)
				txtData(0).Focus()
				Exit Sub
			End If
		End If
		
		If fraPWM.Visible Then
			' Both PWM numbers must be in the range 0 to 40000.
			If CheckLimits(txtData(1), 0, 40000, sMess) = False Then
				MsgBox(sMess, MsgBoxStyle.Exclamation)
				txtData(1).Focus()
				Exit Sub
			End If
			If CheckLimits(txtData(2), 0, 40000, sMess) = False Then
				MsgBox(sMess, MsgBoxStyle.Exclamation)
				txtData(2).Focus()
				Exit Sub
			End If
		End If
		
		If fraPos.Visible Then
			If CheckLimits(txtData(3), 0, 255, sMess) = False Then
				MsgBox(sMess, MsgBoxStyle.Exclamation)
				txtData(3).Focus()
				Exit Sub
			End If
		End If
		
		
		Dim mb() As Integer
		
		' Starts from the object's current ValueVect rather than the form's mb, so only the slots
		' UpdateVect writes are changed.
		mb = VB6.CopyArray(mIO.ValueVect)
		
		UpdateVect(mb)
		
		' The cIO object turns the whole edited vector into the command text.
		sCMD = mIO.CreateEditString(mb)
		
		' Sent over mt with code 28 and this form; a return of 0 counts as success, and any other
		' value keeps the dialog open.
		iRet = ExecuteCommand(28, mt, Me, 0, sCMD, Nothing, Nothing, Nothing, Nothing)
		
		If iRet = 0 Then
			mblnSaved = True
			Me.Hide()
		End If
	End Sub
	
	''' <summary>
	''' Runs TxtConvert.UpdateTexts on the form when it loads, before it is displayed.
	''' </summary>
	Private Sub frmAISetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		TxtConvert.UpdateTexts(Me)
	End Sub
End Class
