' Holds a file's name, type, Python flag and folder, and derives the parent folder from the folder
' path; Option Compare Text makes string comparisons here case-insensitive.
Option Compare Text
Public Class cFileDir

    Public FileName As String = ""
    Public FileType As Integer = 0
    Public IsPythonFile As Boolean = False
    Public FolderPath As String = ""

    Public ReadOnly Property ParentDir() As String
        Get
            Dim f As String = ""

            If Me.FolderPath = "" Then
                Return ""
            End If

            ' FolderPath must contain a "/"; for example "/home/pi/docs" gives "/home/pi",
            ' dropping the last slash and everything after it.
            f = FolderPath.Substring(0, FolderPath.LastIndexOf("/"))
            Return f

        End Get
    End Property
End Class
