' A modal progress dialog that runs one FTP operation (upload, download, name listing or delete)
' on BackgroundWorker1 while the caller waits. Each public method fills an ArgumentType with the
' address, paths and an operation code (0 upload, 1 download, 2 listing, 3 delete), starts the
' worker, then blocks in ShowDialog until the completion handler closes the form. The worker
' reports percentages to ProgressBar1 and puts any exception message into e.Result. The completion
' handler turns that message, or a cancellation, into errtext, which the calling method returns;
' an empty string means success. Because errtext and ShowMessages are shared with the handlers,
' one instance runs one operation at a time, and RunWorkerAsync throws if the worker is still
' busy.
Option Compare Text
Imports System.Net
Imports System.IO
Friend Class FTPComm

    ''' <summary>
    ''' Result of the last operation; cleared before a run and set by the completion handler, with
    ''' "" meaning success.
    ''' </summary>
    Private errtext As String = ""
    ''' <summary>
    ''' When true, the completion handler shows a message box for a non-empty errtext before closing
    ''' the dialog.
    ''' </summary>
    Private ShowMessages As Boolean = False
    ''' <summary>
    ''' Credentials passed to each FtpWebRequest the worker creates.
    ''' </summary>
    Private UserName As String = "<ftp-user>"
    Private Passw As String = "<ftp-password>"
    ''' <summary>
    ''' Carries one operation's inputs to the worker; _exetype selects the branch in DoWork. sList
    ''' is filled by the listing branch on this same object, so the caller can read it after the
    ''' dialog closes.
    ''' </summary>
    Public Class ArgumentType
        Public _FTPAddress As String
        Public _Source As String
        Public _Target As String
        Public _exetype As Integer
        Public sList() As String
    End Class

    ''' <summary>
    ''' Downloads FTPAddress &amp; source into the local file target. source is appended as it
    ''' stands, so it needs its own leading "/"; the dialog variant adds one itself.
    ''' </summary>
    Public Function DownLoadFile(ByVal FTPAddress As String, ByVal source As String, ByVal target As String, _
                                  ByVal lShowMessages As Boolean, ByVal owner As Form) As String
        Dim MyArgument As ArgumentType = New ArgumentType
        ShowMessages = lShowMessages
        errtext = ""
        MyArgument._FTPAddress = FTPAddress
        MyArgument._Source = source
        MyArgument._Target = target
        MyArgument._exetype = 1
        ' The worker starts before ShowDialog. ShowDialog returns only after RunWorkerCompleted
        ' calls Close, so errtext holds the final result when it is returned.
        BackgroundWorker1.RunWorkerAsync(MyArgument)
        ShowDialog(owner)
        Return errtext
    End Function

    ''' <summary>
    ''' Sends the local file source to FTPAddress &amp; target using operation code 0; target needs
    ''' its own leading "/".
    ''' </summary>
    Public Function UploadFile(ByVal FTPAddress As String, ByVal source As String, ByVal target As String, ByVal lShowMessages As Boolean, ByVal owner As Form) As String
        Dim MyArgument As ArgumentType = New ArgumentType
        ShowMessages = lShowMessages
        errtext = ""
        MyArgument._FTPAddress = FTPAddress
        MyArgument._Source = source
        MyArgument._Target = target
        MyArgument._exetype = 0
        BackgroundWorker1.RunWorkerAsync(MyArgument)
        ShowDialog(owner)
        Return errtext
    End Function

    ''' <summary>
    ''' Deletes without asking for confirmation. The worker inserts "/" between the address and
    ''' source, so source should be a bare name.
    ''' </summary>
    Public Function DeleteFile(ByVal FTPAddress As String, ByVal source As String, ByVal lShowMessages As Boolean, ByVal owner As Form) As String
        Dim MyArgument As ArgumentType = New ArgumentType
        ShowMessages = lShowMessages
        errtext = ""
        MyArgument._FTPAddress = FTPAddress
        MyArgument._Source = source
        MyArgument._exetype = 3

        BackgroundWorker1.RunWorkerAsync(MyArgument)
        ShowDialog(owner)
        Return errtext
    End Function

    ''' <summary>
    ''' Asks with an OK/Cancel box before deleting. The owner shows the wait cursor for the whole
    ''' call, and the cursor is reset whichever answer is given.
    ''' </summary>
    Public Function DeleteFileDialog(ByVal FTPAddress As String, ByVal source As String, ByVal lShowMessages As Boolean, ByVal owner As Form) As String
        Dim MyArgument As ArgumentType = New ArgumentType
        Dim vRes As DialogResult
        owner.UseWaitCursor = True
        vRes = MessageBox.Show(owner, "Delete file (" & source & ") ?", "", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        If vRes = DialogResult.OK Then
            ShowMessages = lShowMessages
            errtext = ""
            MyArgument._FTPAddress = FTPAddress
            MyArgument._Source = source
            MyArgument._exetype = 3

            BackgroundWorker1.RunWorkerAsync(MyArgument)
            ShowDialog(owner)
        End If
        owner.UseWaitCursor = False
        Return errtext

    End Function

    ''' <summary>
    ''' The user picks the local target in SaveFileDialog1, which is prefilled with lSource. If the
    ''' dialog is not confirmed, the method returns "" without contacting the server.
    ''' </summary>
    Public Function DownLoadFileDialog(ByVal FTPAddress As String, ByVal lSource As String, _
                                  ByVal lShowMessages As Boolean, ByVal owner As Form) As String
        Dim MyArgument As ArgumentType = New ArgumentType
        owner.UseWaitCursor = True

        ShowMessages = lShowMessages
        SaveFileDialog1.FileName = lSource
        If SaveFileDialog1.ShowDialog <> DialogResult.OK Then
            owner.UseWaitCursor = False
            Return ""
        End If

        errtext = ""
        MyArgument._FTPAddress = FTPAddress
        ' A leading "/" is added, so lSource "a.txt" is requested as FTPAddress & "/a.txt".
        MyArgument._Source = "/" & lSource
        MyArgument._Target = SaveFileDialog1.FileName
        MyArgument._exetype = 1
        BackgroundWorker1.RunWorkerAsync(MyArgument)
        ShowDialog(owner)
        owner.UseWaitCursor = False
        Return errtext
    End Function

    ''' <summary>
    ''' The user picks a local file, which is uploaded to the server root under its own name.
    ''' SafeFileName has no folders, so "C:\data\p.bin" becomes target "/p.bin".
    ''' </summary>
    Public Function UpLoadFileDialog(ByVal FTPAddress As String, _
                                  ByVal lShowMessages As Boolean, ByVal owner As Form) As String
        Dim MyArgument As ArgumentType = New ArgumentType
        owner.UseWaitCursor = True

        ShowMessages = lShowMessages
        OpenFileDialog1.FileName = ""
        If OpenFileDialog1.ShowDialog <> DialogResult.OK Then
            ' The wait cursor was set on entry, so the early return must clear it too.
            owner.UseWaitCursor = False
            Return ""
        End If

        errtext = ""
        MyArgument._FTPAddress = FTPAddress
        MyArgument._Source = OpenFileDialog1.FileName
        MyArgument._Target = "/" & OpenFileDialog1.SafeFileName
        MyArgument._exetype = 0
        BackgroundWorker1.RunWorkerAsync(MyArgument)
        ShowDialog(owner)
        owner.UseWaitCursor = False
        Return errtext
    End Function

    ''' <summary>
    ''' Lists the names at the server root into s. sList is only assigned after a successful
    ''' listing, so s is Nothing when the listing fails.
    ''' </summary>
    Public Function DirSimple(ByVal FTPAddress As String, ByRef s() As String, ByVal lShowMessages As Boolean, ByVal owner As Form) As String
        Dim MyArgument As ArgumentType = New ArgumentType
        owner.UseWaitCursor = True
        ShowMessages = lShowMessages
        errtext = ""
        MyArgument._FTPAddress = FTPAddress
        MyArgument._exetype = 2
        BackgroundWorker1.RunWorkerAsync(MyArgument)
        ShowDialog(owner)
        ' MyArgument is the same object the worker received. ShowDialog returns only after
        ' completion, so sList is final here.
        s = MyArgument.sList
        owner.UseWaitCursor = False
        Return errtext
    End Function

    Private Sub FTPComm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        TxtConvert.UpdateTexts(Me)
    End Sub

    ''' <summary>
    ''' Runs on a worker thread, so it never touches controls: progress goes through ReportProgress,
    ''' and an error leaves as a message in e.Result. Each branch catches its own exceptions, and an
    ''' unknown _exetype does nothing.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim MyArgs As ArgumentType = e.Argument
        Dim ftpRequest As FtpWebRequest
        Select Case MyArgs._exetype
            Case 0
                Try
                    ' The address is: "ftp://example.com/test.txt".
                    ftpRequest = WebRequest.Create(MyArgs._FTPAddress & MyArgs._Target)
                    ' Each request uses a kept-alive connection, passive mode and binary transfer.
                    ftpRequest.KeepAlive = True
                    ftpRequest.UsePassive = True
                    ftpRequest.UseBinary = True
                    ftpRequest.Credentials = New NetworkCredential(UserName, Passw)
                    ftpRequest.Method = "STOR"
                    Using Source As System.IO.Stream = System.IO.File.OpenRead(MyArgs._Source)
                        Using dest As Stream = ftpRequest.GetRequestStream
                            ' Data is copied in chunks of 1 MiB.
                            Dim buffer(1024 * 1024 - 1) As Byte
                            Dim totCount As Integer = 0
                            Dim readCount As Integer
                            Dim prog As Integer = 0
                            readCount = Source.Read(buffer, 0, buffer.Length)
                            Do While readCount > 0
                                ' Cancellation is checked only between chunks, so a Cancel press
                                ' takes effect after the current chunk. Setting e.Cancel makes the
                                ' completion handler report it.
                                If BackgroundWorker1.CancellationPending Then
                                    e.Cancel = True
                                    Exit Do
                                End If
                                dest.Write(buffer, 0, readCount)
                                totCount += readCount
                                ' The percentage is bytes sent over the file length, so 3 MiB of a
                                ' 4 MiB file gives 75. An empty file never enters the loop, so
                                ' this never divides by zero.
                                prog = CInt((totCount * 100.0) / (Source.Length))
                                BackgroundWorker1.ReportProgress(prog)
                                readCount = Source.Read(buffer, 0, buffer.Length)
                            Loop
                        End Using
                    End Using
                Catch ex As Exception
                    e.Result = ex.Message
                End Try
            Case 1
                Try
                    Dim tot As Integer
                    ' The address is: "ftp://example.com/test.jpg".
                    ftpRequest = WebRequest.Create(MyArgs._FTPAddress & MyArgs._Source)
                    ftpRequest.KeepAlive = True
                    ftpRequest.UsePassive = True
                    ftpRequest.UseBinary = True
                    ftpRequest.Credentials = New NetworkCredential(UserName, Passw)
                    ' SIZE gets the remote length used for the percentage. An FtpWebRequest
                    ' carries one command, so a second request is built for RETR.
                    ftpRequest.Method = "SIZE"
                    tot = ftpRequest.GetResponse.ContentLength
                    ftpRequest = WebRequest.Create(MyArgs._FTPAddress & MyArgs._Source)
                    ftpRequest.KeepAlive = True
                    ftpRequest.UsePassive = True
                    ftpRequest.UseBinary = True
                    ftpRequest.Credentials = New NetworkCredential(UserName, Passw)
                    ftpRequest.Method = "RETR"
                    Using source As Stream = ftpRequest.GetResponse.GetResponseStream
                        Using dest As Stream = System.IO.File.Create(MyArgs._Target)
                            Dim prog As Integer
                            Dim buffer(1024 * 1024 - 1) As Byte
                            Dim readCount As Integer = source.Read(buffer, 0, buffer.Length)
                            Do While readCount > 0
                                If BackgroundWorker1.CancellationPending Then
                                    e.Cancel = True
                                    Exit Do
                                End If
                                ' Progress is taken before the chunk is written, so it trails by
                                ' one chunk. For a 4 MiB file, the first chunk reports 0 and the
                                ' last reports 75.
                                prog = CInt((dest.Position * 100.0) / tot)
                                BackgroundWorker1.ReportProgress(prog)
                                dest.Write(buffer, 0, readCount)
                                readCount = source.Read(buffer, 0, buffer.Length)
                            Loop
                        End Using
                    End Using
                Catch ex As Exception
                    e.Result = ex.Message
                End Try
            Case 2
                Try
                    ' NLST on the root directory. This branch and the delete branch do not check
                    ' for cancellation.
                    ftpRequest = WebRequest.Create(MyArgs._FTPAddress & "/")
                    ftpRequest.KeepAlive = True
                    ftpRequest.UsePassive = True
                    ftpRequest.UseBinary = True
                    ftpRequest.Credentials = New NetworkCredential(UserName, Passw)
                    ftpRequest.Method = "NLST"
                    Dim ftpresponse As FtpWebResponse = CType(ftpRequest.GetResponse, FtpWebResponse)
                    Dim responsestream As Stream = ftpresponse.GetResponseStream()
                    Dim readers As StreamReader = New StreamReader(responsestream)
                    Dim res As String = readers.ReadToEnd
                    readers.Close()
                    ftpresponse.Close()
                    ' Splitting on CRLF with RemoveEmptyEntries keeps a trailing line break from
                    ' producing an empty name.
                    MyArgs.sList = res.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                Catch ex As Exception
                    e.Result = ex.Message
                End Try
            Case 3 'Remove file
                Try
                    ' "/" is inserted here, unlike the upload and download branches.
                    ftpRequest = WebRequest.Create(MyArgs._FTPAddress & "/" & MyArgs._Source)
                    ftpRequest.KeepAlive = True
                    ftpRequest.UsePassive = True
                    ftpRequest.UseBinary = True
                    ftpRequest.Credentials = New NetworkCredential(UserName, Passw)
                    ftpRequest.Method = "DELE"
                    Dim ftpresponse As FtpWebResponse = CType(ftpRequest.GetResponse, FtpWebResponse)
                    ftpresponse.Close()
                Catch ex As Exception
                    e.Result = ex.Message
                End Try
        End Select

    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        ' ProgressBar.Value throws for values outside its range, so any report above 100 is
        ' dropped.
        If e.ProgressPercentage < 101 Then
            ProgressBar1.Value = e.ProgressPercentage
        End If
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        errtext = ""
        ' e.Result is read only when the run was not cancelled, because
        ' RunWorkerCompletedEventArgs.Result throws after a cancellation. A cancellation then
        ' replaces any error text.
        If Not e.Cancelled AndAlso Not e.Result Is Nothing Then
            errtext = e.Result
        End If
        If e.Cancelled Then
            errtext = "Canceled by user"
        End If
        If ShowMessages Then
            If errtext <> "" Then
                MessageBox.Show(Me, errtext, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
        ' Closing ends the ShowDialog in the calling method, which then returns errtext.
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' This only requests cancellation. The upload and download loops notice it at the next
        ' chunk.
        BackgroundWorker1.CancelAsync()
    End Sub
End Class
