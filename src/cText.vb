''' <summary>
''' A description or tag text of colTexts, keyed by RefName: "R&lt;prog&gt;_&lt;block&gt;_&lt;mod&gt;..."
''' for program objects, "PD"/"PT" keys for pac signals.
''' </summary>
Friend Class cText
    Public RefName As String
    Public Text As String
    Public ProgramID As Integer

    ''' <summary>
    ''' Gives the program and block numbers of an "R" key: "R5_2_7_1_3" gives 5 and 2, "R5" gives
    ''' 5 and leaves pLineNr. Other keys leave both unchanged.
    ''' </summary>
    Public Sub GetID(ByRef pBNr As Byte, ByRef pLineNr As Byte)
        On Error Resume Next
        If Left(RefName, 1) <> "R" Then Exit Sub
        Dim s() As String = Split(Mid(RefName, 2), "_")
        pBNr = CByte(Val(s(0)))
        If UBound(s) > 0 Then pLineNr = CByte(Val(s(1)))
    End Sub
End Class
