' Lets the user create or edit one cPac record (media, pac type, name and nine numeric fields) and
' sends it over a telnet connection. ShowWindow fills the controls, stores the pac, unit and
' connection in module fields, and shows the form modally. cmdSave_Click or Command1_Click hides
' the form. ShowWindow then clears those fields and returns whether the save succeeded. Option
' Compare Text makes string comparisons such as the "SLIST" test case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Friend Class frmPacEditor
    Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' The pac being edited; Nothing means the save creates a new pac. It is only set while
	''' ShowWindow's modal call is running.
	''' </summary>
	Dim mPac As FirstGraph.cPac
	Dim mUnit As FirstGraph.cUnit
	Dim mt As TelnetConnection
	''' <summary>
	''' Set by a successful save and read by ShowWindow once the modal form returns.
	''' </summary>
	Dim mblnSaved As Boolean
	''' <summary>
	''' Key of the saved pac in the form Media_PacName. It is copied to lKey only when the save
	''' succeeded.
	''' </summary>
	Dim mKey As String
	
	
	''' <summary>
	''' The save treats the pac as new or edited by checking whether oPac is Nothing, not by
	''' checking Edit. The nr parameter is not read in this method.
	''' </summary>
	Public Function ShowWindow(ByVal nr As Integer, ByVal Edit As Boolean, ByRef oPac As FirstGraph.cPac, ByRef owner_Renamed As System.Windows.Forms.Form, ByRef ounit As FirstGraph.cUnit, ByRef t As TelnetConnection, ByRef lKey As String) As Boolean
        On Error Resume Next
        mPac = Nothing
        mPac = oPac
        mUnit = Nothing
        mUnit = ounit
        mt = Nothing
        mt = t
        mblnSaved = False
        Me.cmbMedia(0).Items.Add("G")
        Me.cmbMedia(0).Items.Add("L")
        Me.cmbMedia(0).Items.Add("B")
        Me.cmbMedia(1).Items.Add("SPAC")
        Me.cmbMedia(1).Items.Add("SLIST")
        If Edit = False Then
            txt(0).Text = ""
            ' With Option Strict Off, the integer 0 becomes the text "0".
            txt(1).Text = 0
            txt(2).Text = 0
            txt(3).Text = 0
            txt(4).Text = 0
            txt(5).Text = 0
            txt(6).Text = 0
            txt(7).Text = 0
            txt(8).Text = 0
            txt(9).Text = 0
            cmbMedia(0).Text = "L"
            cmbMedia(1).Text = "SLIST"
            txt(5).Visible = True
            txt(6).Visible = True
            txt(7).Visible = True
            txt(8).Visible = True
            txt(9).Visible = True
            txt(0).ReadOnly = False
        Else
            cmbMedia(0).Text = oPac.Media
            cmbMedia(1).Text = oPac.PacType
            txt(0).Text = oPac.PacName
            txt(1).Text = oPac.N_R0
            txt(2).Text = oPac.N_I0
            txt(3).Text = oPac.N_L0
            txt(4).Text = oPac.N_T0
            txt(5).Text = oPac.N_R
            txt(6).Text = oPac.N_I
            txt(7).Text = oPac.N_L
            txt(8).Text = oPac.N_T
            txt(9).Text = oPac.NrOfPacs
            ' The name is locked when editing because the pac's key is built from its media and
            ' name.
            txt(0).ReadOnly = True
            ' Keeps the media from before editing, because a save may overwrite Media.
            oPac.OldMedia = oPac.Media
        End If
        ' Shows the form modally with the given owner. This call blocks until cmdSave or Command1
        ' hides the form.
        Microsoft.VisualBasic.Compatibility.VB6.Support.ShowForm(Me, 1, owner_Renamed)
        mPac = Nothing
        mUnit = Nothing
        mt = Nothing
        If mblnSaved Then lKey = mKey
        ShowWindow = mblnSaved
        Me.Close()
    End Function
	
	Private Sub Text2_Change()
		
	End Sub
	
    Private Sub cmbMedia_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbMedia.SelectedIndexChanged
        ' Index is not used, so a change in either combo re-evaluates visibility from the type
        ' combo alone.
        Dim Index As Short = cmbMedia.GetIndex(eventSender)
        Dim i As Integer
        On Error Resume Next
        ' Fields 5–9 apply only to the SLIST type, so they are hidden for other types.
        If cmbMedia(1).Text = "SLIST" Then
            For i = 5 To 9
                lbl2(i).Visible = True
                txt(i).Visible = True
            Next
        Else
            For i = 5 To 9
                lbl2(i).Visible = False
                txt(i).Visible = False
            Next
        End If
    End Sub

    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
        Dim tmpPacname As String
        Dim tmpMedia As String
        Dim dataArr(9) As Integer
        Dim ivnChar As String
        Dim i As Integer
        Dim key As String
        Dim result As Integer
        Dim blnEdit As Boolean
        Dim oldPac As cPac = Nothing
        On Error Resume Next
        tmpPacname = txt(0).Text
        If Trim(tmpPacname) = "" Then
            MsgBox("Pac name not defined.", MsgBoxStyle.Exclamation, Nothing)
            Exit Sub
        End If
        tmpMedia = cmbMedia(1).Text
        ' SPAC validates only fields 1–4. dataArr(5..9) stay 0, so a SPAC pac is saved with zeros
        ' in those fields. dataArr(0) is never used.
        If tmpMedia = "SPAC" Then
            ' With On Error Resume Next, a failing CInt leaves i unchanged. Setting -1 before each
            ' field makes a bad field fail the range check.
            i = -1
            For j As Integer = 1 To 4
                i = -1
                ' Example: "300" gives 300 and is rejected. "abc" makes CInt fail, so i stays -1
                ' and is rejected.
                i = CInt(txt(j).Text)
                If i < 0 Or i > 255 Then
                    MsgBox("Incorrect value. (0-255)", MsgBoxStyle.Exclamation, Nothing)
                    Exit Sub
                Else
                    dataArr(j) = i
                End If
            Next
        Else
            i = -1
            For j As Integer = 1 To 9
                i = -1
                i = CInt(txt(j).Text)
                If i < 0 Or i > 255 Then
                    MsgBox("Incorrect value. (0-255)", MsgBoxStyle.Exclamation, Nothing)
                    Exit Sub
                Else
                    dataArr(j) = i
                End If
            Next
        End If
        tmpPacname = txt(0).Text
        ' Example: media "L" and name "P1" give the key "L_P1". Duplicates are checked only when
        ' creating a pac.
        key = cmbMedia(0).Text & "_" & tmpPacname
        Dim foundPac As cPac = Nothing
        If mPac Is Nothing Then
            ' Contains is checked first so that looking up a missing key is never attempted.
            If (mUnit.colPacs.Contains(key)) Then
                foundPac = mUnit.colPacs(key)
            End If
            If Not foundPac Is Nothing Then
                MsgBox("Pacname: " & tmpPacname & " Already exists.", MsgBoxStyle.Exclamation, Nothing)
                Exit Sub
            End If
            mPac = New cPac
            blnEdit = False
        Else
            blnEdit = True
            oldPac = New cPac
            ' Saves a snapshot so a failed send can restore the pac's earlier values.
            CopyPacValues(mPac, oldPac)
        End If
        mPac.Media = cmbMedia(0).Text
        mPac.PacType = cmbMedia(1).Text
        mPac.PacName = txt(0).Text
        mPac.N_R0 = dataArr(1)
        mPac.N_I0 = dataArr(2)
        mPac.N_L0 = dataArr(3)
        mPac.N_T0 = dataArr(4)
        mPac.N_R = dataArr(5)
        mPac.N_I = dataArr(6)
        mPac.N_L = dataArr(7)
        mPac.N_T = dataArr(8)
        mPac.NrOfPacs = dataArr(9)
        mKey = mPac.Media & "_" & mPac.PacName
        ' Not blnEdit passes True for a new pac.
        ivnChar = mPac.CreateEditString(Not blnEdit)
        ' Commands 25 and 26 must both return 0. A nonzero result undoes the changes and leaves
        ' the form open. The result of command 17 is not checked, and the save still counts as
        ' successful.
        result = FirstGraph.module1.ExecuteCommand(25, mt, Me, 0, "", Nothing, Nothing, Nothing, Nothing)
        If result <> 0 Then
            ' For a new pac oldPac is Nothing, so mPac is cleared and the next save attempt treats
            ' the pac as new again.
            UndoPacChanges(oldPac)
            Exit Sub
        End If
        result = FirstGraph.module1.ExecuteCommand(26, mt, Me, 0, ivnChar, Nothing, Nothing, Nothing, Nothing)
        If result <> 0 Then
            UndoPacChanges(oldPac)
            Exit Sub
        End If
        result = FirstGraph.module1.ExecuteCommand(17, mt, Me, 0, "", Nothing, Nothing, Nothing, Nothing)
        mblnSaved = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Cancel: hides the form without saving, so ShowWindow returns False and leaves lKey
    ''' unchanged.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        mblnSaved = False
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Copies every editable field, including OldMedia, so a rollback also restores the media from
    ''' before editing.
    ''' </summary>
    Private Sub CopyPacValues(ByVal src As cPac, ByVal dst As cPac)
        dst.Media = src.Media
        dst.OldMedia = src.OldMedia
        dst.PacType = src.PacType
        dst.PacName = src.PacName
        dst.N_R0 = src.N_R0
        dst.N_I0 = src.N_I0
        dst.N_L0 = src.N_L0
        dst.N_T0 = src.N_T0
        dst.N_R = src.N_R
        dst.N_I = src.N_I
        dst.N_L = src.N_L
        dst.N_T = src.N_T
        dst.NrOfPacs = src.NrOfPacs
    End Sub

    ''' <summary>
    ''' Either restores the snapshot into mPac, or drops the unsaved new pac when there is no
    ''' snapshot.
    ''' </summary>
    Private Sub UndoPacChanges(ByVal oldPac As cPac)
        If oldPac Is Nothing Then
            mPac = Nothing
        Else
            CopyPacValues(oldPac, mPac)
        End If
    End Sub

    ''' <summary>
    ''' Runs each time the form loads, before it appears modally.
    ''' </summary>
    Private Sub frmPacEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtConvert.UpdateTexts(Me)
    End Sub
End Class
