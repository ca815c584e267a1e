''' <summary>
''' Clicking Button1 adds two columns, "test" and "Hej", to DataGridView1, then one empty row.
''' </summary>
Public Class Form1

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        DataGridView1.Columns.Add("R1", "test")
        DataGridView1.Columns.Add("R2", "Hej")
        DataGridView1.Rows.Add()
    End Sub
End Class
