''' <summary>
''' One variable of a Modelica model: a line of its .var file (cModel.colVars) or of its .ref file
''' (cModel.colrefs, the variables wired to the module).
''' </summary>
Friend Class cModelVar

    Public TagName As String
    ''' <summary>
    ''' 0 real, 1 integer, 2 logical: the order of the module's wire groups in GetNewMMODELICA.
    ''' </summary>
    Public DataType As Integer
    ''' <summary>
    ''' 1 input, 2 output, 0 other (not wired), as cModel.N counts them.
    ''' </summary>
    Public CasTypeRef As Integer

    Public ReadOnly Property DirectionStringRef As String
        Get
            Select Case CasTypeRef
                Case 1
                    Return "Input"
                Case 2
                    Return "Output"
                Case Else
                    Return "Other"
            End Select
        End Get
    End Property

    Public ReadOnly Property DatatypeString As String
        Get
            Select Case DataType
                Case 0
                    Return "Real"
                Case 1
                    Return "Integer"
                Case 2
                    Return "Boolean"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

End Class
