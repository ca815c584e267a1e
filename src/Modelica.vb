Imports System.Text.RegularExpressions

''' <summary>
''' Modelica helpers: model names of a .mo file, the unit's compile messages (UDP type 7) and the
''' upload of a file to a path on the unit.
''' </summary>
Friend Module Modelica

    ' The open compile console; MODELICA_DecodeUDP writes into it.
    Public CompileWindow As frmModelicaCMD

    ''' <summary>
    ''' Adds the name of every model declared in the .mo file ("model Name", also "partial model"
    ''' and the like) to ModList, in file order.
    ''' </summary>
    Public Sub MODELICA_DecodeFileM(ByVal FileName As String, ByRef ModList As Collection)
        Dim m As Match
        For Each m In Regex.Matches(System.IO.File.ReadAllText(FileName), "^\s*(?:(?:partial|encapsulated|replaceable)\s+)*model\s+([A-Za-z_]\w*)", RegexOptions.Multiline)
            ModList.Add(m.Groups(1).Value)
        Next
    End Sub

    ''' <summary>
    ''' Datagram type 7: byte 0 = 7, byte 1 byte order, 2-5 length, 6 state (0 compiler output,
    ''' 1 model compiled, 2 compile failed), then the message text (ASCII).
    ''' </summary>
    Public Sub MODELICA_DecodeUDP(ByVal datagram() As Byte)
        If CompileWindow Is Nothing Or datagram.Length < 7 Then Exit Sub
        CompileWindow.AddMessage(datagram(6), System.Text.Encoding.ASCII.GetString(datagram, 7, datagram.Length - 7))
    End Sub

    ''' <summary>
    ''' Writes b to DestPath on the unit, the load form of DownLoadFileFromXC05's "fdump 1 1792 f":
    ''' "fload 1 1792 f&lt;path&gt;" (63), "yes" (59), then the S-records of file 1792 and END (66).
    ''' Returns the first nonzero ExecuteCommand result, or 0.
    ''' </summary>
    Public Function UpLoadFileToXC05(ByRef t As TelnetConnection, ByRef owner As Form, ByVal DestPath As String, ByVal b() As Byte) As Integer
        Dim ret As Integer
        Dim tmp As String = System.IO.Path.GetTempFileName
        Dim srec As String = System.IO.Path.GetTempFileName

        System.IO.File.WriteAllBytes(tmp, b)
        CreateSrecordsFile(tmp, srec, 1792, 0, True, False, 1024)
        Dim s As String = System.IO.File.ReadAllText(srec) & "END" & vbCrLf
        System.IO.File.Delete(tmp)
        System.IO.File.Delete(srec)

        ret = ExecuteCommand(COMMAND_STARTLOAD_FILE, t, owner, 0, "fload 1 1792" & SEND_DIRECT & "f" & DestPath)
        If ret <> 0 Then Return ret
        ret = ExecuteCommand(COMMAND_YES, t, owner)
        If ret <> 0 Then Return ret
        Return ExecuteCommand(COMMAND_LOAD_FAST, t, owner, 0, s)
    End Function

End Module
