''' <summary>
''' A module placed on an FD page (cPage.Objs, key "ma" &amp; ModID).
''' </summary>
Friend Class cModFD
    Public ModID As Integer
    Public BlockID As Integer
    Public ProgID As Integer
    Public RefMod As cModule
End Class
