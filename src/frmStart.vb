''' <summary>
''' Start dialog: how the user begins when no project was given on the command line.
''' </summary>
Friend Class frmStart

    Private mChoice As Integer

    ''' <summary>
    ''' Returns 1 = create new project, 2 = open old project, 3 = create project from FirstDoc file,
    ''' 0 when the dialog is closed without a choice.
    ''' </summary>
    Public Function ShowWindow(ByVal owner As Form) As Integer
        mChoice = 0
        Me.ShowDialog(owner)
        Return mChoice
    End Function

    Private Sub Command_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click, Command2.Click, Command3.Click
        If sender Is Command1 Then mChoice = 1
        If sender Is Command2 Then mChoice = 2
        If sender Is Command3 Then mChoice = 3
        Me.Hide()
    End Sub

    Private Sub frmStart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtConvert.UpdateTexts(Me)
    End Sub
End Class
