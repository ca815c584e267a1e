''' <summary>
''' Chooses which variables of a Modelica model are module inputs and outputs: lists the model's
''' variables (colVars, from its .var file) with their direction in its .ref file (colrefs) and
''' writes the .ref file back to the unit.
''' </summary>
Friend Class frmModelicaChVar

    Private mModel As cModel
    Private mt As TelnetConnection
    Private mblnSaved As Boolean

    ''' <summary>
    ''' Returns True when the new .ref file was saved on the unit.
    ''' </summary>
    Public Function ShowWindow(ByRef o As cModel, ByRef t As TelnetConnection, ByRef owner As Form) As Boolean
        Dim v As cModelVar
        Dim it As ListViewItem

        mModel = o
        mt = t
        mblnSaved = False
        Me.Text = "Variables of model " & o.TagName

        lv.Items.Clear()
        lv.Columns.Clear()
        lv.Columns.Add("Name", 200)
        lv.Columns.Add("Direction", 120)
        lv.Columns.Add("Datatype", 100)
        For Each v In o.colVars
            ' Each row holds its own copy, so Cancel leaves the model unchanged.
            Dim r As New cModelVar
            r.TagName = v.TagName
            r.DataType = v.DataType
            If o.colrefs.Contains(v.TagName) Then r.CasTypeRef = o.colrefs(v.TagName).CasTypeRef
            it = lv.Items.Add(r.TagName)
            it.Tag = r
            it.SubItems.Add(r.DirectionStringRef)
            it.SubItems.Add(r.DatatypeString)
        Next

        Me.ShowDialog(owner)
        mModel = Nothing
        mt = Nothing
        Return mblnSaved
    End Function

    Private Sub SetDirection(ByVal Direction As Integer)
        Dim it As ListViewItem
        For Each it In lv.SelectedItems
            it.Tag.CasTypeRef = Direction
            it.SubItems(1).Text = it.Tag.DirectionStringRef
        Next
    End Sub

    Private Sub cMenuInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cMenuInput.Click
        SetDirection(1)
    End Sub

    Private Sub cMenuOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cMenuOutput.Click
        SetDirection(2)
    End Sub

    Private Sub cmenuOther_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmenuOther.Click
        SetDirection(0)
    End Sub

    ''' <summary>
    ''' Writes every input and output row as "Name;Direction;DataType" to the model's .ref file; the
    ''' dialog stays open when the upload fails.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim it As ListViewItem
        Dim s As String = ""
        For Each it In lv.Items
            If it.Tag.CasTypeRef <> 0 Then s = s & it.Tag.TagName & ";" & it.Tag.CasTypeRef & ";" & it.Tag.DataType & vbLf
        Next
        If UpLoadFileToXC05(mt, Me, mModel.RefPath, System.Text.Encoding.UTF8.GetBytes(s)) <> 0 Then Exit Sub
        mblnSaved = True
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        mblnSaved = False
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmModelicaChVar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtConvert.UpdateTexts(Me)
    End Sub
End Class
