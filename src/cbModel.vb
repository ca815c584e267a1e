''' <summary>
''' Holds a tag, root name, description, integer type and an untyped general-purpose Collection.
''' </summary>
Public Class cbmodel

    Public tagname As String
    Public RootName As String
    Public Description As String
    Public sType As Integer
    Public col As New Collection

End Class
