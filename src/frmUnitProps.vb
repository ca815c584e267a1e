''' <summary>
''' Unit properties: host, port, description and unit number.
''' </summary>
Friend Class frmUnitProps

    ''' <summary>
    ''' Only cmdOK_Click sets this True, after every check has passed, and ShowWindow reads it once
    ''' the modal show has returned.
    ''' </summary>
    Private mblnSaved As Boolean

    ''' <summary>
    ''' The ByRef values are written back only when OK passed the checks and True is returned.
    ''' </summary>
    Public Function ShowWindow(ByRef sHost As String, ByRef lPort As Integer, ByRef sDescription As String, ByRef lUnitNr As Integer, ByRef owner As Form) As Boolean
        ' It is reset on each call, so a dialog closed by the window's close box, with no button
        ' pressed, returns False and leaves the ByRef values as they were.
        mblnSaved = False
        txtHost.Text = sHost
        txtPort.Text = CStr(lPort)
        txtDescription.Text = sDescription
        txtUnitNr.Text = CStr(lUnitNr)

        ' ShowForm blocks until cmdOK_Click or Command1_Click hides the form.
        Compatibility.VB6.ShowForm(Me, Compatibility.VB6.FormShowConstants.Modal, owner)
        If mblnSaved Then
            ' The host is stored trimmed, as cmdOK_Click tested it.
            sHost = Trim(txtHost.Text)
            ' These conversions already succeeded in cmdOK_Click, so they give the checked values,
            ' e.g. "8080" gives 8080.
            lPort = CInt(txtPort.Text)
            sDescription = txtDescription.Text
            lUnitNr = CInt(txtUnitNr.Text)
        End If
        Return mblnSaved
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim n As Integer

        ' With errors resumed, a failing CInt leaves n at its preset -1, which the range check
        ' then refuses; e.g. "abc" for the port gives "Invalid port number.", while 0 passes.
        On Error Resume Next
        If Trim(txtHost.Text) = "" Then
            MsgBox("Invalid host.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        n = -1
        n = CInt(txtPort.Text)
        If n < 0 Or n > 65535 Then
            MsgBox("Invalid port number.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        n = -1
        n = CInt(txtUnitNr.Text)
        If n < 0 Or n > 255 Then
            MsgBox("Invalid unit number.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' This is reached only when the host is not blank, the port is 0 to 65535 and the unit
        ' number is 0 to 255.
        mblnSaved = True
        Me.Hide()
    End Sub

    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        ' Command1 is the cancel path: nothing is written back.
        mblnSaved = False
        Me.Hide()
    End Sub

    Private Sub frmUnitProps_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtConvert.UpdateTexts(Me)
    End Sub
End Class
