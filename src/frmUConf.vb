' Edits one unit's enabled flag, IP address and port in a dialog, then sends the change to the
' device. ShowWindow fills the controls from o and shows the form. When it returns, ShowWindow
' copies the values back and sends the edit string built by un over the telnet connection. The OK
' and Cancel handlers only set mblnSaved and hide the form, and OK first validates and normalises
' the address and port.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility.VB6
Friend Class frmUConf
	Inherits System.Windows.Forms.Form
	Private mblnSaved As Boolean
	
	Function ShowWindow(ByRef o As cUconfData, ByRef t As TelnetConnection, ByRef un As cUConf, ByRef owner_Renamed As System.Windows.Forms.Form) As Boolean
        On Error Resume Next
		Dim v As Integer
		
		' Reset on entry so that a result left from an earlier showing of the dialog can't be
		' mistaken for a save.
		mblnSaved = False


        cmbEnabled.Items.Clear()
		cmbEnabled.Items.Add("No")
		cmbEnabled.Items.Add("Yes")
		
		cmbEnabled.Text = IIf(o.Enabled = True, "Yes", "No")
		txt(0).Text = o.IPAddress
        txt(1).Text = o.PortNr

        Text = "Unit: " & CStr(o.Nr)

        ' The buttons hide rather than close the form, so the controls can still be read after
        ' this returns; Close runs only at the end.
        ShowForm(Me, 1, owner_Renamed)

        If mblnSaved Then
            o.Enabled = IIf(cmbEnabled.Text = "Yes", True, False)
            o.IPAddress = txt(0).Text
            o.PortNr = CInt(txt(1).Text)
            Dim s As String = un.CreateEditString
            v = ExecuteCommand(28, t, Me, 0, s, Nothing, Nothing, Nothing, Nothing)
            ' A nonzero result makes the function return False, although o has already been
            ' updated.
            If v <> 0 Then mblnSaved = False
        End If

        ShowWindow = mblnSaved

        Close()
	End Function
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        On Error Resume Next
		
        mblnSaved = False

        Hide()
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim tmp As Object
        Dim sRes As String
		Dim lIndex As Integer
        Dim lTmp As Integer
        Dim lSplit As Integer
        Dim Adresse(3) As Short

        On Error Resume Next

        sRes = Trim(txt(0).Text)
        tmp = Split(txt(0).Text, ".")
        lSplit = UBound(tmp) + 1

        If lSplit <> 4 Then
            MsgBox("Invalid IP-Address.", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, MsgBoxStyle))
            Exit Sub
        End If

        Adresse(0) = -1
        Adresse(1) = -1
        Adresse(2) = -1
        Adresse(3) = -1

        For lIndex = 0 To 3
            Adresse(lIndex) = CByte(tmp(lIndex))

            If Adresse(lIndex) < 0 Or Adresse(lIndex) > 255 Then
                MsgBox("Invalid IP-Address.", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, MsgBoxStyle))
                Exit Sub
            End If
        Next lIndex

        sRes = Trim(CStr(Adresse(0)))

        For lIndex = 1 To 3
            sRes = sRes & "." & Trim(CStr(Adresse(lIndex)))
        Next lIndex

        txt(0).Text = sRes

        lTmp = -1
        ' If the text is not a number the conversion fails, lTmp keeps -1, and the range check
        ' below reports it.
        lTmp = CInt(txt(1).Text)

        If lTmp < 0 Or lTmp > 65535 Then
            MsgBox("Invalid port number.", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, MsgBoxStyle))
            Exit Sub
        End If

        mblnSaved = True
        Me.Hide()
	End Sub

    Private Sub frmUConf_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call TxtConvert.UpdateTexts(Me)
    End Sub
End Class
