''' <summary>
''' Form whose load handler and Button1 click handler are both empty, so neither event changes
''' anything.
''' </summary>
Public Class frmModelicaModSet

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub

    Private Sub frmModelicaModSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
