''' <summary>
''' The Modelica models of a unit (cUnit.Modelica). The unit's files are text, one record a line,
''' fields separated by ";":
''' modellist (1792): TagName;ModelName;GUID;Description;ModelDefVer;VarDefVer;Enabled
''' &lt;tag&gt;.var (1793) and &lt;tag&gt;.ref (1794): Name;Direction;DataType (cModelVar.CasTypeRef, DataType)
''' </summary>
Friend Class cModels

    ' cModel keyed by TagName.
    Public colModels As New Collection
    ' The model whose variables are shown; the .var and .ref files are decoded into it.
    Public LastModel As cModel

    ''' <summary>
    ''' Decodes file R1792 of u.colFiles (every COMMAND_SETUP_MODEL answer is stored under 1792):
    ''' Nr 1792 replaces colModels, 1793 fills LastModel.colVars, 1794 LastModel.colrefs.
    ''' </summary>
    Public Sub DecodeBytes(ByRef u As cUnit, ByVal Nr As Integer)
        Dim fil As cFile
        Dim b() As Byte
        Dim lines() As String
        Dim f() As String
        Dim i As Integer
        Dim col As New Collection

        If Not u.colFiles.Contains("R1792") Then Exit Sub
        fil = u.colFiles("R1792")
        b = fil.ByteVect
        ' Byte 0 is unused: the file's data starts at index 1.
        If b Is Nothing OrElse b.Length < 2 Then
            lines = New String() {}
        Else
            lines = System.Text.Encoding.UTF8.GetString(b, 1, b.Length - 1).Replace(vbCr, "").Split(vbLf)
        End If

        For i = 0 To lines.Length - 1
            If Trim(lines(i)) <> "" Then
                f = Split(lines(i) & ";;;;;;", ";")
                If Nr = MODELLIST_FILE Then
                    Dim m As New cModel
                    m.TagName = Trim(f(0))
                    m.ModelName = f(1)
                    m.GUID = f(2)
                    m.Description = f(3)
                    m.ModelDefVer = Val(f(4))
                    m.VarDefVer = Val(f(5))
                    m.Enabled = Val(f(6))
                    If Not col.Contains(m.TagName) Then col.Add(m, m.TagName)
                Else
                    Dim v As New cModelVar
                    v.TagName = Trim(f(0))
                    v.CasTypeRef = Val(f(1))
                    v.DataType = Val(f(2))
                    If Not col.Contains(v.TagName) Then col.Add(v, v.TagName)
                End If
            End If
        Next

        Select Case Nr
            Case MODELLIST_FILE
                colModels = col
                u.ModelListUpdated = True
            Case MODEL_VARFILE
                If LastModel Is Nothing Then Exit Sub
                LastModel.colVars = col
                LastModel.VarListUpdated = True
            Case MODEL_REFFILE
                If LastModel Is Nothing Then Exit Sub
                LastModel.colrefs = col
                LastModel.RefListUpdated = True
        End Select
    End Sub

End Class
