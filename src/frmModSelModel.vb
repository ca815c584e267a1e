'Lists all models in Modelica file and allows user to chose which one do use as main simulation object...
Friend Class frmModSelModel
    ''' <summary>
    ''' Holds the chosen model name that ShowWindow returns; an empty string means no model was
    ''' picked.
    ''' </summary>
    Dim mString As String
    Dim mFileName As String

    ''' <summary>
    ''' Rebuilds the list from the file on every call; clearing items and columns first keeps
    ''' repeated calls from adding duplicate rows or a second Modelname column.
    ''' </summary>
    Public Sub UpdateLV()
        Dim it As ListViewItem

        lv.Items.Clear()
        lv.Columns.Clear()
        lv.View = View.Details
        lv.Columns.Add("Modelname")
        Dim ModList As New Collection
        Dim str As String
        ' Fills ModList from the file, and each entry becomes one row's text.
        Call MODELICA_DecodeFileM(mFileName, ModList)
        For Each str In ModList
            it = Nothing
            it = lv.Items.Add(str, "model2")
            it.SubItems.Add("")
        Next
        AdjustColumnsLV(lv, Me)
    End Sub
    ''' <summary>
    ''' Makes each column as wide as its widest header or cell text, measured in the form's font,
    ''' plus padding; On Error Resume Next means any failing step is skipped and the rest still
    ''' runs.
    ''' </summary>
    Public Sub AdjustColumnsLV(ByRef lv As ListView, ByRef f As Form)
        On Error Resume Next
        Dim W() As Single
        ' W is indexed from 1 to match column positions, so slot 0 is never used.
        ReDim W(lv.Columns.Count)
        Dim x As Integer
        Dim i As Integer
        Dim w1 As Integer
        Dim C As ColumnHeader
        Dim it As ListViewItem
        Dim g As Graphics = f.CreateGraphics

        i = 1
        For Each C In lv.Columns
            'headings
            w1 = g.MeasureString(C.Text, f.Font).Width
            If w1 > W(i) Then
                W(i) = w1
            End If
            i = i + 1
        Next


        For Each it In lv.Items
            w1 = g.MeasureString(it.Text, f.Font).Width
            If w1 > W(1) Then
                W(1) = w1
            End If
            For x = 2 To lv.Columns.Count
                ' SubItems(0) is the item's own text, so column x reads SubItems(x - 1); for
                ' example, column 2 reads SubItems(1).
                w1 = g.MeasureString(it.SubItems(x - 1).Text, f.Font).Width
                If w1 > W(x) Then
                    W(x) = w1
                End If
            Next
        Next

        i = 1
        For Each C In lv.Columns
            With C
                ' For example, with widest text 80 and "WWW" 30, the width becomes 110.
                .Width = W(i) + g.MeasureString("WWW", f.Font).Width
            End With
            i = i + 1
        Next
        g.Dispose()

    End Sub
    'This will be called in default mode
    'FileName is filename to load modelica code from and owner is the form that owns this instance
    Public Function ShowWindow(ByVal FileName As String, ByVal owner As Form) As String
        'init empty
        mString = ""
        mFileName = FileName
        UpdateLV()
        Me.ShowDialog(owner)
        ShowWindow = mString
    End Function


    Private Sub Ok()
        ' With nothing selected, the dialog stays open; setting DialogResult is what closes it.
        If lv.SelectedItems.Count > 0 Then
            Dim lvit As ListViewItem
            lvit = lv.SelectedItems.Item(0)
            mString = lvit.Text
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub lv_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lv.SelectedIndexChanged

    End Sub

    Private Sub lv_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lv.DoubleClick
        Ok()
    End Sub

   
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Ok()
    End Sub

    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        mString = ""
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmModSelModel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtConvert.UpdateTexts(Me)
    End Sub

End Class
