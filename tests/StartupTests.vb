Public Class StartupTests

    <Fact>
    Public Sub ErrorTableReportsLongestMatchingUnitText()
        InitErr()
        ' "Sequence error 20" holds "Sequence error" (5) as well: the longer text wins.
        Assert.Equal(20, CInt(CheckErrs(1, "1:12>> Sequence error 20" & vbCrLf)))
        Assert.Equal(0, CInt(CheckErrs(1, "1>")))
    End Sub

End Class
