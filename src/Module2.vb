''' <summary>
''' Downloads one file from an FTP server with a user name and password, prints its whole content as
''' text to the console, then prints the server's status line.
''' </summary>
Module Module2

    Public Sub FTPDownload(ByVal sFile As String, _
            ByVal ip As String, ByVal user As String, ByVal psw As String)


        On Error GoTo err

        Dim request As System.Net.FtpWebRequest = _
            DirectCast(System.Net.WebRequest.Create("ftp://" & ip & "/" & _
            sFile), System.Net.FtpWebRequest)


        request.Method = System.Net.WebRequestMethods.Ftp.DownloadFile


        request.Credentials = New System.Net.NetworkCredential(user, psw)

        Dim response As System.Net.FtpWebResponse = _
            CType(request.GetResponse(), System.Net.FtpWebResponse)
        Dim responseStream As System.IO.Stream = response.GetResponseStream()
        Dim reader As New System.IO.StreamReader(responseStream)
        ' ReadToEnd holds the entire file in memory before anything is printed.
        Console.WriteLine(reader.ReadToEnd())

        Console.WriteLine("Download Complete, status {0}", _
            response.StatusDescription)

        reader.Close()
        response.Close()

        Exit Sub
' Any failure from creating the request onward lands here, shows the error text in a message box,
' and closes whichever of reader and response was opened.
err:
        MsgBox(Err.Description)
        If reader IsNot Nothing Then reader.Close()
        If response IsNot Nothing Then response.Close()

    End Sub

End Module
