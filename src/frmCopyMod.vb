''' <summary>
''' Modal dialog that asks for a new number when copying a module or block. ShowWindow fills the
''' labels and the proposed number, then shows the form modally. Command1_Click checks that the
''' number is in 1..255 and not already a key in the collection, then hides the form as accepted.
''' Command2_Click hides it as cancelled. When accepted, ShowWindow writes the number back into the
''' ByRef ID, returns whether it was accepted and closes the form.
''' </summary>
Friend Class frmCopyMod
    Inherits System.Windows.Forms.Form
    Private mb As Collection
    Private mblnSaved As Boolean
    Private mIsBlock As Boolean
    Public Function ShowWindow(ByRef bl As Collection, ByVal ModName As String, ByVal OldID As Byte, ByRef ID As Byte, ByRef Insert As Boolean, ByRef owner_Renamed As System.Windows.Forms.Form, ByRef IsBlock As Boolean) As Boolean
        On Error Resume Next
        mblnSaved = False

        txtNumber.Text = ID

        mb = Nothing
        mb = bl

        mIsBlock = IsBlock

        lblModName.Text = UCase(ModName)
        lblModNr.Text = CStr(OldID)
        txtNumber.Text = CStr(ID)
        If IsBlock Then
            Me.Text = "Copy block"
        Else
            Me.Text = "Copy module"
        End If

        Microsoft.VisualBasic.Compatibility.VB6.ShowForm(Me, 1, owner_Renamed)

        If mblnSaved Then
            ' The text already passed the 1..255 check in Command1_Click, so it fits in the Byte.
            ID = txtNumber.Text
        End If


        ShowWindow = mblnSaved
        mb = Nothing

        ' The form was only hidden by the buttons, so it is closed here once the result has been
        ' read.
        Me.Close()

    End Function

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        On Error Resume Next

        Dim n As Integer

        Dim stxt As String

        If mIsBlock Then
            stxt = "Block"
        Else
            stxt = "Module"
        End If

        ' Under On Error Resume Next, text that is not a valid Integer fails conversion and leaves
        ' n at 0, which the range check then rejects.
        n = txtNumber.Text

        If n < 1 Or n > 255 Then
            MsgBox("Invalid " & stxt & " number. Should be (1..255).", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Numbers are checked against collection keys: blocks use "b1" plus the number and modules
        ' use "ma" plus it, so module 12 looks for "ma12".
        If mIsBlock Then
            If mb.Contains("b1" & CStr(n)) Then
                MsgBox(stxt & " number already exist.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        Else
            If mb.Contains("ma" & CStr(n)) Then
                MsgBox(stxt & " number already exist.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If

        ' This check runs in both modes, so a block number is also refused when a module key with
        ' the same number exists.
        If mb.Contains("ma" & CStr(n)) Then
            MsgBox(stxt & " number already exist.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        mblnSaved = True
        Me.Hide()

    End Sub
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        mblnSaved = False
        Me.Hide()

    End Sub
    ''' <summary>
    ''' Selecting all of the text on focus lets typing replace the proposed number.
    ''' </summary>
    Private Sub txtNumber_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtNumber.Enter

        On Error Resume Next

        txtNumber.SelectionStart = 0
        txtNumber.SelectionLength = Len(txtNumber.Text)

    End Sub
    Private Sub txtNumber_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtNumber.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        ' Pressing Enter takes the same validate-and-accept path as the OK button.
        If KeyAscii = 13 Then
            Call Command1_Click(Command1, New System.EventArgs())
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub frmCopyMod_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call TxtConvert.UpdateTexts(Me)
    End Sub
End Class
