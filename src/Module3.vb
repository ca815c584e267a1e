''' <summary>
''' Sends two fixed commands over SFTP to change to /home and list it, then prints the collected
''' output.
''' </summary>
Module Module3

    Public Sub TestSFTP()
        Dim CmdList() As String = {"cd /home", "dir"}
        Dim Ptest As New PSFTP("192.168.2.4", "root", "PASSWORD_PLACEHOLDER")
        Ptest.SendCommands(CmdList)
        Debug.Print(Ptest.Outputs)
        Console.WriteLine(Ptest.Outputs)
        Ptest = Nothing
    End Sub

End Module
