' Edits one I/O card's type and used flag and sends the result through the given telnet
' connection. ShowWindow stores the setup and connection in fields and fills the combo boxes. It
' then shows the form, and once that call returns it reports whether Save succeeded. Both fields
' are set to Nothing afterwards.
Option Compare Text
Option Strict Off
Option Explicit On
Partial Friend Class frmIOCardSet
	Inherits System.Windows.Forms.Form
	Private mSetup As cIOCard
	Private mt As TelnetConnection
	Private mblnSaved As Boolean
	
	Public Function ShowWindow(ByRef lSetup As cIOCard, ByRef owner_Renamed As System.Windows.Forms.Form, ByRef lt As TelnetConnection) As Boolean
		mSetup = Nothing
		mSetup = lSetup
		mt = Nothing
		mt = lt
		On Error Resume Next
		' Reset for each call, so Cancel or a failed save returns False.
		mblnSaved = False
		Call UpdateTexts()
		Compatibility.VB6.ShowForm(Me, 1)
		mSetup = Nothing
		mt = Nothing
		ShowWindow = mblnSaved
		Close()
	End Function
	
	Private Sub UpdateCombos()
    End Sub
	
	Private Sub UpdateTexts()
        On Error Resume Next
        ' Unit 1 with controller type 7 offers XC01 and XC03; any other type on unit 1 offers only
        ' its current type text; other units offer SCC and KX3.
        If mSetup.nr = 1 Then
            If Not (mSetup.Controller_type = 7) Then
                cmb.Item(0).Items.Add(mSetup.GetUnitTypeText)
            Else
                cmb.Item(0).Items.Add("XC01")
                cmb.Item(0).Items.Add("XC03")
            End If
        Else
            cmb.Item(0).Items.Add("SCC")
            cmb.Item(0).Items.Add("KX3")
        End If
        cmb.Item(1).Items.Add("Yes")
        cmb.Item(1).Items.Add("No")
        cmb.Item(0).Text = mSetup.GetUnitTypeText
        cmb.Item(1).Text = mSetup.GetCardUsed
        cmb.Item(0).Visible = True
	End Sub
	
	Private Sub Combo1_Change()
    End Sub
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        On Error Resume Next
        ' Hiding returns control to ShowWindow with mblnSaved still False.
        Hide()
    End Sub
	
	Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
        On Error Resume Next
        Dim lcom As String
        Dim res As Integer
        With cmb.Item(0)
            ' XC01 and SCC both give 0, KX3 gives 1 and XC03 gives 2; any other text leaves
            ' CARDTYPE unchanged.
            Select Case UCase(.Text)
                Case "XC01"
                    mSetup.CARDTYPE = 0
                Case "XC03"
                    mSetup.CARDTYPE = 2
                Case "SCC"
                    mSetup.CARDTYPE = 0
                Case "KX3"
                    mSetup.CARDTYPE = 1
            End Select
        End With
        'CardUsed yes or no?
        With cmb.Item(1)
            Select Case UCase(.Text)
                Case "YES"
                    mSetup.CardUsed = True
                Case "NO"
                    mSetup.CardUsed = False
            End Select
        End With
        lcom = mSetup.CreateEditString
        res = ExecuteCommand(28, mt, Me, 0, lcom, Nothing, Nothing, Nothing, Nothing)
        ' Only a zero result marks the save and hides the form; otherwise the dialog stays open.
        If res = 0 Then
            mblnSaved = True
            Hide()
        End If
    End Sub
	
	Private Sub frmIOCardSet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		TxtConvert.UpdateTexts(Me)
	End Sub
End Class
