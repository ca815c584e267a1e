''' <summary>
''' Lets the user pick one Python module from the colmods collection of mPython.PythonDef and
''' returns its mname. ShowWindow clears the result, fills the three-column list through UpdateLV,
''' and shows the form modally over the owner. AdjustColumnsLV then widens each column to fit its
''' header and cell text. Ok, reached by Button2 or a double-click, takes the first selected row's
''' text and hides the form. Button1 and Button3 both blank the result and hide the form, so both
''' act as cancel.
''' </summary>
Public Class frmAddPythonModule

    ''' <summary>
    ''' Result returned by ShowWindow: the selected module's mname, or empty on cancel or when no
    ''' row was selected.
    ''' </summary>
    Private mString As String

    Public Sub UpdateLV()

        Dim i As System.Windows.Forms.ListViewItem

        lv.Items.Clear()

        lv.Columns.Clear()

        lv.View = View.Details

        lv.Columns.Add("Python module")
        lv.Columns.Add("Interface function")
        lv.Columns.Add("Description")

        For Each m As pdef In mPython.PythonDef.colmods
            ' The row's main text is mname, which is what Ok later returns; fname and mdesc fill
            ' the other two columns.
            i = lv.Items.Add(m.mname, "mem")
            i.SubItems.Add(m.fname)
            i.SubItems.Add(m.mdesc)
        Next


        AdjustColumnsLV(lv, Me)


    End Sub
    Public Sub AdjustColumnsLV(ByRef lv As System.Windows.Forms.ListView, ByRef f As System.Windows.Forms.Form)
        ' Any error in the measuring is passed over and execution goes on with the next statement.
        On Error Resume Next

        Dim maxw() As Single
        Dim i As Integer
        Dim k As Integer
        Dim j As Integer
        Dim c As System.Windows.Forms.ColumnHeader
        Dim lvi As System.Windows.Forms.ListViewItem
        Dim g As System.Drawing.Graphics = f.CreateGraphics

        ' Column widths are kept 1-based, using indices 1 to Count.
        ReDim Preserve maxw(lv.Columns.Count)

        'throought header
        i = 1
        For Each c In lv.Columns
            j = g.MeasureString(c.Text, f.Font).Width
            If j > (maxw(i)) Then maxw(i) = j
            i = i + 1
        Next

        'throught items
        Dim jj As Integer
        For Each lvi In lv.Items

            'firts column
            j = g.MeasureString(lvi.Text, f.Font).Width
            If j > (maxw(1)) Then maxw(1) = j


            'subitems
            jj = lv.Columns.Count
            ' Column k shows subitem k-1, because subitem 0 is the row's own text, which is
            ' measured just above.
            For k = 2 To jj
                j = g.MeasureString(lvi.SubItems(k - 1).Text, f.Font).Width
                If j > (maxw(k)) Then maxw(k) = j
            Next k

        Next

        'update column width values

        i = 1
        For Each c In lv.Columns
            c.Width = maxw(i) + g.MeasureString("WWW", f.Font).Width
            i = i + 1
        Next

        g.Dispose()

    End Sub
    Public Function ShowWindow(ByVal owner As System.Windows.Forms.Form) As String

        mString = ""

        UpdateLV()

        Compatibility.VB6.ShowForm(Me, Compatibility.VB6.FormShowConstants.Modal, owner)

        Return mString

    End Function
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Ok()
    End Sub
    Private Sub Ok()

        Dim i As System.Windows.Forms.ListViewItem

        ' With no selection nothing happens and the form stays open.
        If lv.SelectedItems.Count > 0 Then
            i = lv.SelectedItems(0)
            mString = i.Text
            Me.Hide()
        End If

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        mString = ""
        Me.Hide()
    End Sub

    Private Sub lv_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lv.SelectedIndexChanged

    End Sub

    Private Sub lv_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lv.DoubleClick
        Ok()
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    ''' <summary>
    ''' Same effect as Button1.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        mString = ""
        Me.Hide()
    End Sub
End Class
