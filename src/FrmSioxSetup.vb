' A modal dialog that edits the module type and up to three settings for one or more SIOX modules
' at once. ShowWindow stores the connection, SIOX object and module collection in fields, fills
' the controls from the first module, and blocks on the modal show. Saving checks the visible
' fields against their limits and patches a copy of the SIOX value vector for every module. It
' then sends that vector as command 28 and hides the form only on success. ShowWindow then clears
' the fields and returns whether the save went through.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class frmSioxSetup
	Inherits System.Windows.Forms.Form
	'2010
	Private mCol As Collection
	Private mSiox As cSIOX
	Private mt As TelnetConnection
	Private mblnSaved As Boolean

	Public Function ShowWindow(ByRef lSIox As cSIOX, ByRef o As Collection, ByRef owner_Renamed As System.Windows.Forms.Form, ByRef t As TelnetConnection, ByVal sText As String) As Boolean
		On Error Resume Next


        mt = Nothing
        mt = t
		mSiox = Nothing
		mSiox = lSIox

		mCol = Nothing
		mCol = o


        Dim nr As Integer
        nr = mCol.Count

        mblnSaved = False

        ' The title names an address only when exactly one module is being edited.
        If nr = 1 Then
            Me.Text = "Siox module: " & mCol(1).Address
        Else
            Me.Text = ("Siox modules")
        End If

        UpdateWindow()


        ' Returns only after Hide is called by the cancel or save handler.
        VB6.ShowForm(Me, VB6.FormShowConstants.Modal, owner_Renamed)


        mt = Nothing
        mSiox = Nothing
        mCol = Nothing


		' cmdSave_Click sets mblnSaved to True just before hiding, so the result reflects a
		' successful send.
		ShowWindow = mblnSaved

        Close()

	End Function

	Private Sub UpdateVect(ByRef mb() As Integer)
		On Error Resume Next

		Dim mod_nr As Integer
		Dim ind As Integer, mSX As cSIOXMOD

		mod_nr = mSiox.GetSioxModNR(cmb.Text)

		For	Each mSX In mCol
			' Each module owns five one-based slots starting from its one-based address, e.g.
			' address 3 gives slots 11 to 15, of which the first four are written here.
			ind = (mSX.Address - 1) * 5 + 1


			mb(ind) = mod_nr


            ' Settings the chosen module type does not show are written as 0.
            If mSiox.SettingVisible(mod_nr, 0) Then
                mb(ind + 1) = CInt(txtFilter.Item(0).Text)
            Else
                mb(ind + 1) = 0
            End If

            If mSiox.SettingVisible(mod_nr, 1) Then
                mb(ind + 2) = CInt(txtFilter.Item(1).Text)
            Else
                mb(ind + 2) = 0
            End If

            If mSiox.SettingVisible(mod_nr, 2) Then
                mb(ind + 3) = CInt(txtFilter.Item(2).Text)
            Else
                mb(ind + 3) = 0
            End If

		Next 

	End Sub

	Public Sub UpdateWindow()
		On Error Resume Next

		Dim i As Integer
		Dim mSX As cSIOXMOD

		'prepare combobox
		cmb.Items.Clear()
		' Type numbers 0 to 6 fill the list, and GetSioxModNR maps the chosen text back to its
		' number.
		For i = 0 To 6
			cmb.Items.Add((mSiox.GetSioxModText(i)))
		Next i
		
		
		'init
		mSX = mCol.Item(1)
		cmb.Text = mSiox.GetSioxModText(mSX.ModType)
		
		txtFilter.Item(0).Text = CStr(mSX.AIActive)
		txtFilter.Item(1).Text = CStr(mSX.AOActive)
        txtFilter.Item(2).Text = CStr(mSX.NrDigitalIn)

	End Sub

	Private Sub cmb_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmb.SelectedIndexChanged
		On Error Resume Next

		Dim module_name As String

		module_name = cmb.Text
		
		' Visibility depends on the chosen type, and each label follows its text box.
		txtFilter.Item(0).Visible = mSiox.SettingVisibleS(module_name, 0)
        txtFilter.Item(1).Visible = mSiox.SettingVisibleS(module_name, 1)
        txtFilter.Item(2).Visible = mSiox.SettingVisibleS(module_name, 2)

        lblFilterTime.Item(0).Visible = txtFilter.Item(0).Visible
        lblFilterTime.Item(1).Visible = txtFilter.Item(1).Visible
        lblFilterTime.Item(2).Visible = txtFilter.Item(2).Visible

	End Sub

	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		On Error Resume Next

		mblnSaved = False
		Hide()

	End Sub

	Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
		On Error Resume Next
		'check minium values and maximum for all values in txFilter
		Dim mb() As Integer
		
		Dim module_name As String

        Dim i As Integer
        Dim lim As Integer
        Dim lim_low As Integer
        Dim errmsg As String
        Dim curr_txt As TextBox

        module_name = cmb.Text

		' Stops at the first field out of range, focuses it and leaves the dialog open.
		For i = 0 To 2
			If mSiox.SettingVisibleS(module_name, i) Then
				mSiox.GetLimitsS(module_name, i, lim_low, lim)
				curr_txt = txtFilter.Item(CShort(i))
				If Not CheckLimits(curr_txt, lim_low, lim, errmsg) Then 
					MsgBox(errmsg, MsgBoxStyle.Exclamation)
					txtFilter.Item(CShort(i)).Focus()
					Exit Sub
				End If
			End If
        Next i

		
		' ValueVect is copied into mb, and the copy is what gets patched and sent.
		mb = VB6.CopyArray(mSiox.ValueVect)
		
		UpdateVect(mb)
		
		Dim strMessage As String
		
		strMessage = mSiox.CreateEditString(mb)
		
		Dim retVal As Integer

        retVal = ExecuteCommand(28, mt, Me, 0, strMessage)
		
		' A nonzero result keeps the dialog open with mblnSaved still False.
		If retVal = 0 Then 
			mblnSaved = True
			Hide()
		End If

    End Sub

	Private Sub frmSioxSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		UpdateTexts(Me)
	End Sub
End Class
