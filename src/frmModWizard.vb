''' <summary>
''' Wizard form whose stage routine sets up only stage 0: it sets the caption, clears Label2,
''' disables Finish, Next and Back, and shows Panel1 while hiding Panel2.
''' </summary>
Public Class frmModWizard

    Private Sub ExecuteStage(ByVal lindex As Integer)

        Select Case lindex
            Case 0
                Me.Text = "Select modelica file"
                Me.Label2.Text = ""
                Me.cmdFinish.Enabled = False
                Me.cmdNext.Enabled = False
                Me.cmdBack.Enabled = False
                Me.Panel1.Visible = True
                Me.Panel2.Visible = False

        End Select

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub
End Class
