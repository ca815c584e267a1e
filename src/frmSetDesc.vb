' A modal dialog for editing the tag name and description of one signal. ShowWindow builds the
' title from the signal's fields, loads both text boxes through GetPacTagName and
' GetPacDescription, and blocks while the form is shown modally. OK or Cancel records the choice
' in mblnSaved and hides the form, which returns control to ShowWindow. Only after OK are the
' trimmed texts written back with SetPacTagName and SetPacDescription; ShowWindow then returns the
' choice and closes the form.
Partial Friend Class frmSetDesc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts False on each ShowWindow call, so closing the form without OK counts as a cancel.
    ''' </summary>
    Private mblnSaved As Boolean
    Public Function ShowWindow(ByRef ls As cSignal, ByRef owner_Renamed As Form) As Boolean
        On Error Resume Next
        mblnSaved = False

        ' A DataType of -1 drops the data type and NR from the title, and a PacNr of -1 also drops
        ' the packet number. For example, Media "A", PacName "P" and PacNr 3 give "Set description
        ' A.P.3".
        If ls.DataType = CType(-1, SByte) Then
            If ls.PacNr = -1 Then
                Me.Text = "Set description " & ls.Media & "." & ls.PacName
            Else
                Me.Text = "Set description " & ls.Media & "." & ls.PacName & "." & CStr(ls.PacNr)
            End If
        Else
            Me.Text = "Set description " & ls.Media & "." & ls.PacName & "." & GetDataTypeText(CType(ls.DataType, Byte)) & "." & CStr(ls.PacNr) & "." & CStr(ls.NR)
        End If

        txt(0).Text = GetPacTagName(ls.Media, ls.PacName, ls.DataType, ls.PacNr, ls.NR)
        txt(1).Text = GetPacDescription(ls.Media, ls.PacName, ls.DataType, ls.PacNr, ls.NR)

        Microsoft.VisualBasic.Compatibility.VB6.Support.ShowForm(Me, 1, owner_Renamed)

        If mblnSaved = True Then
            Dim s As String

            s = Trim(txt(0).Text)
            SetPacTagName(ls.Media, ls.PacName, ls.DataType, ls.PacNr, ls.NR, s)
            s = Trim(txt(1).Text)
            SetPacDescription(ls.Media, ls.PacName, ls.DataType, ls.PacNr, ls.NR, s)
        End If
        ShowWindow = mblnSaved


        ' The text boxes are read before this line, because the form's contents are no longer
        ' needed once it closes.
        Me.Close()

    End Function
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        On Error Resume Next
        mblnSaved = False
        Me.Hide()
    End Sub
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        On Error Resume Next
        mblnSaved = True
        Me.Hide()
    End Sub
    Private Sub txt_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txt.Enter
        Dim Index As Short = txt.GetIndex(CType(eventSender, TextBox))
        On Error Resume Next
        txt(Index).SelectionStart = 0
        ' Selecting the whole text on entry lets new typing replace the old value.
        txt(Index).SelectionLength = Len(txt(Index).Text)
    End Sub
    Private Sub txt_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txt.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = txt.GetIndex(CType(eventSender, TextBox))
        On Error Resume Next
        ' Enter is turned into a Tab so focus moves to the next control. Setting KeyAscii to 0
        ' marks the key as handled, so no character is inserted.
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send(vbTab)
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub frmSetDesc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UpdateTexts(Me)
    End Sub
End Class
