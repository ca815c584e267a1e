Imports System.IO

''' <summary>The program's start and its File/Edit/Help jobs, as a user runs them.</summary>
Public Class ProgramTests

    <Fact>
    Public Sub StartShowsTheUnitNodeAndClosingSavesLastInfo()
        Using p As New ProgramFixture
            Dim info As String = Path.Combine(Application.LocalUserAppDataPath, "Linfo.dat")
            If File.Exists(info) Then File.Delete(info)
            p.StartProgram()
            ' frmStart opens from Shown: the user closes it without a choice.
            p.Answers.Enqueue(Function(f) f.GetType.Name = "frmStart" AndAlso Close(f))
            p.ShowProgram()
            Assert.Equal(0, p.Answers.Count)
            Assert.Equal("ca1", p.frm.tv.Nodes(0).Name)
            Assert.NotNull(CurrentUnit)
            p.frm.Close()
            Assert.True(File.Exists(info))
        End Using
    End Sub

    Private Shared Function Close(ByVal f As Form) As Boolean
        f.Close()
        Return True
    End Function

End Class
