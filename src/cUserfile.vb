''' <summary>
''' Stores a file name and its full path, built by joining the source folder and the name with a
''' slash, so "/data" and "a.txt" give "/data/a.txt".
''' </summary>
Public Class cUserFile

    Public FileName As String
    Public FilePath As String

    Public Sub New(ByVal lFileName As String, ByVal lSourcePath As String)


        Me.FileName = lFileName
        Me.FilePath = lSourcePath + "/" + lFileName

    End Sub
End Class
