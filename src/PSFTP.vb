' Runs the external psftp program in batch mode. Each Get, Put or SendCommands call writes its
' commands to a new temp batch file ending in "bye", starts psftp with the credentials and that
' file on the command line, gathers the process output into Outputs, then deletes the file.
' Failures are appended to ErrMessages instead of being thrown. Outputs and ErrMessages only grow
' across calls.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Threading.Tasks

Public Class PSFTP
    Private _Host As String
    Private _User As String
    Private _Password As String

    Private _BatchFilePath As String = ""
    Private _PsftpPath As String = "C:\Program Files (x86)\Putty\psftp"

    Public Outputs As String = ""
    Public ErrMessages As String = ""
    Private _s As List(Of String)
    Public Property S As List(Of String)
        Get
            Return _s
        End Get
        Set(ByVal value As List(Of String))
            _s = value
        End Set
    End Property
    Public Sub New(ByVal Host As String, ByVal User As String, ByVal Password As String)
        _Host = Host
        _User = User
        _Password = Password


    End Sub

    Public Sub New(ByVal Host As String, ByVal User As String, ByVal Password As String, ByVal Commands As String())
        _Host = Host
        _User = User
        _Password = Password

        ' Only writes the batch file; a later Get, Put or SendCommands replaces _BatchFilePath
        ' before Run uses it.
        Call GenerateBatchFile(Commands)
    End Sub

    Public Sub [Get](ByVal Remote As String(), ByVal Local As String())
        ' Remote and Local are paired by index, so Local needs at least Remote.Length entries;
        ' this loop is outside any Try, so a shorter Local throws to the caller.
        Dim c(Remote.Length - 1) As String

        For i As Long = 0 To Remote.Length - 1
            c(i) = "get """ & Remote(i) & """ """ & Local(i) & """"
        Next

        Call GenerateBatchFile(c)
        Call Run()
    End Sub

    Public Sub Put(ByVal Remote As String(), ByVal Local As String())
        Dim c(Remote.Length - 1) As String

        For i = 0 To Remote.Length - 1
            ' psftp's put takes the local path first, the reverse of get.
            c(i) = "put """ & Local(i) & """ """ & Remote(i) & """"
        Next

        Call GenerateBatchFile(c)
        Call Run()
    End Sub

    Public Sub SendCommands(ByVal commands As String())
        Call GenerateBatchFile(commands)
        Call Run()
    End Sub

    Private Sub GenerateBatchFile(ByVal Commands As String())
        Try
            _BatchFilePath = Path.GetTempFileName()

            Dim sw As StreamWriter = New StreamWriter(_BatchFilePath)
            For i = 0 To Commands.Length - 1
                sw.WriteLine(Commands(i))
            Next
            ' "bye" ends the psftp session after the last command.
            sw.WriteLine("bye")
            sw.Close()
        Catch ex As Exception
            ErrMessages += ex.ToString()
        End Try
    End Sub

    Private Shared Function QuoteArgument(ByVal value As String) As String
        If value Is Nothing Then value = ""
        ' Applies Windows argument quoting: backslashes before a quote are doubled and the quote
        ' is escaped, so a\"b becomes a\\\"b.
        value = Regex.Replace(value, "(\\*)""", "$1$1\""")
        ' Doubles trailing backslashes so they cannot escape the closing quote: C:\dir\ becomes
        ' "C:\dir\\".
        value = Regex.Replace(value, "(\\+)$", "$1$1")
        Return """" & value & """"
    End Function

    Private Sub Run()
        Try
            Dim psi As ProcessStartInfo = New ProcessStartInfo(_PsftpPath, QuoteArgument(_User & "@" & _Host) & " -pw " & QuoteArgument(_Password) & " -batch -be -b " & QuoteArgument(_BatchFilePath))
            psi.RedirectStandardInput = True
            psi.RedirectStandardOutput = True
            psi.RedirectStandardError = True
            psi.UseShellExecute = False
            psi.CreateNoWindow = True

            Dim proc As Process = New Process()
            proc.StartInfo = psi

            proc.Start()
            Dim standard_output As StreamReader = proc.StandardOutput
            Dim standard_error As StreamReader = proc.StandardError
            ' Stderr is drained asynchronously while stdout is read line by line, so a full stderr
            ' pipe cannot stall the child.
            Dim standard_error_task As Task(Of String) = standard_error.ReadToEndAsync()
            Dim standard_input As StreamWriter = proc.StandardInput

            Do Until standard_output.EndOfStream

                Try
                    Outputs += standard_output.ReadLine & Environment.NewLine


                Catch ex As Exception
                    ErrMessages += ex.ToString
                End Try

            Loop

            ' Stderr text goes into Outputs after all stdout, not into ErrMessages.
            Outputs += standard_error_task.Result
            standard_output.Close()
            standard_error.Close()
            standard_input.Close()
            proc.WaitForExit()

            psi = Nothing
            proc.Dispose()
            proc = Nothing
        Catch ex As Exception
            ErrMessages += ex.ToString
        End Try

        ' A separate Try lets the temp file be deleted even when starting or reading the process
        ' failed.
        Try
            File.Delete(_BatchFilePath)
        Catch ex As Exception
            ErrMessages += ex.ToString()
        End Try
    End Sub
End Class
