''' <summary>
''' Lets the user choose one Modelica model from a unit and returns that model's internal name.
''' ShowWindow stores the unit, fills the list through UpdateLV (which sizes its columns with
''' AdjustColumnsLV), and shows the form modally over the owner. Ok, reached by Button2 or a
''' double-click, copies the first selected row's text into mString and hides the form; Button1
''' blanks mString and hides it. The unit is held only while ShowWindow runs.
''' </summary>
Friend Class frmAddModelicaModule

    ''' <summary>
    ''' Source of the listed models. UpdateLV reads it, so it must be set before UpdateLV runs.
    ''' </summary>
    Private mUnit As cUnit
    ''' <summary>
    ''' Dialog result: the chosen internal model name, or empty when nothing was chosen or the
    ''' dialog was cancelled.
    ''' </summary>
    Private mString As String

    Public Sub UpdateLV()

        Dim i As System.Windows.Forms.ListViewItem

        lv.Items.Clear()

        lv.Columns.Clear()

        lv.View = View.Details

        lv.Columns.Add("Internal modelname")
        lv.Columns.Add("Original modelname")
        lv.Columns.Add("Description")

        For Each m As cModel In mUnit.Modelica.colModels
            ' The row's main text is TagName, which is the value Ok returns.
            i = lv.Items.Add(m.TagName, "model2")
            i.SubItems.Add(m.ModelName)
            i.SubItems.Add(m.Description)
        Next


        AdjustColumnsLV(lv, Me)


    End Sub
    Public Sub AdjustColumnsLV(ByRef lv As System.Windows.Forms.ListView, ByRef f As System.Windows.Forms.Form)
        On Error Resume Next

        Dim maxw() As Single
        Dim i As Integer
        Dim k As Integer
        Dim j As Integer
        Dim c As System.Windows.Forms.ColumnHeader
        Dim lvi As System.Windows.Forms.ListViewItem
        Dim g As System.Drawing.Graphics = f.CreateGraphics

        ' Slots 1 to Count hold each column's widest text, and slot 0 is left unused.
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
            For k = 2 To jj
                j = g.MeasureString(lvi.SubItems(k - 1).Text, f.Font).Width
                If j > (maxw(k)) Then maxw(k) = j
            Next k

        Next

        'update column width values

        i = 1
        For Each c In lv.Columns
            ' Each column's width is its widest text plus the width of "WWW" as padding; for
            ' example, a widest entry of 120 with "WWW" measuring 30 gives 150.
            c.Width = maxw(i) + g.MeasureString("WWW", f.Font).Width
            i = i + 1
        Next

        g.Dispose()

    End Sub
    Public Function ShowWindow(ByVal u As cUnit, ByVal owner As System.Windows.Forms.Form) As String

        mString = ""
        mUnit = Nothing
        mUnit = u

        UpdateLV()

        Compatibility.VB6.ShowForm(Me, Compatibility.VB6.FormShowConstants.Modal, owner)

        mUnit = Nothing
        ' The result is read after the modal show returns, so it holds whatever Ok or Button1
        ' stored last.
        Return mString

    End Function
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Ok()
    End Sub
    Private Sub Ok()

        Dim i As System.Windows.Forms.ListViewItem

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
End Class
