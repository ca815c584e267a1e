' Describes a model by its TagName, derives its model, variable and reference file paths from that
' tag, and counts its references by direction and data type; cMCElement separately pairs a command
' number with data and a command flag.
Imports vb = Microsoft.VisualBasic
Public Class cMCElement

    Public cmdNr As Integer
    Public Data As Integer
    Public IsCmd As Boolean

    Public Sub New(lcmdNr As Integer, lData As Integer, lIsCmd As Boolean)
        cmdNr = lcmdNr
        Data = lData
        IsCmd = lIsCmd
    End Sub

End Class

Public Class cModel

    Public TagName As String

    Public ModelName As String
    Public GUID As String
    Public Description As String
    Public ModelDefVer As Integer = 0
    Public VarDefVer As Integer = 0
    Public Enabled As Integer
    Public colVars As New Collection
    Public colrefs As New Collection
    Public colRefsVar As New Collection

    Public RefListUpdated As Boolean = False
    Public VarListUpdated As Boolean = False

    ''' <summary>
    ''' All three paths share one fixed folder and differ only in extension, so TagName must be set
    ''' before any of them is read.
    ''' </summary>
    Public ReadOnly Property VarPath As String
        Get
            Return "/home/pi/projects/modelica/models/" & TagName & ".var"
        End Get
    End Property

    Public ReadOnly Property ModelFilePath As String
        Get
            Return "/home/pi/projects/modelica/models/" & TagName & ".mo"
        End Get
    End Property

    Public ReadOnly Property RefPath As String
        Get
            Return "/home/pi/projects/modelica/models/" & TagName & ".ref"
        End Get
    End Property

    ''' <summary>
    ''' As the default property, model(d, t) counts the colrefs entries whose CasTypeRef equals d
    ''' and DataType equals t; with refs (1,2), (1,2) and (0,2), model(1,2) returns 2.
    ''' </summary>
    Default Public ReadOnly Property N(ByVal direction As Integer, ByVal dtype As Integer) As Integer
        Get
            Dim count As Integer = 0
            Dim ref As cModelVar
            ' Each item in colrefs must be a cModelVar, or the loop's cast fails.
            For Each ref In Me.colrefs
                If ref.DataType = dtype And ref.CasTypeRef = direction Then
                    count = count + 1
                End If
            Next
            Return count
        End Get
    End Property

End Class
