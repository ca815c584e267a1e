''' <summary>
''' Holds one configuration record per unit in colConf, decoded from a byte buffer and rendered back
''' as text. DecodeSetup throws away the old collection and reads exactly MAXHNODS records, each
''' made of a number, an enabled flag, four address bytes and a port, into cUconfData items.
''' CreateEditString walks colConf in insertion order and writes one header line, then three
''' CR-terminated lines per record.
''' </summary>
Friend Class cUConf

    Private Const MAXHNODS As Integer = 20 ' Max siox master
    ''' <summary>
    ''' Filled by DecodeSetup with cUconfData items keyed "R" followed by their unit number.
    ''' </summary>
    Public colConf As Collection ' (1-MAXHNODS) of cUConf

    Public Function CreateEditString() As String
        On Error Resume Next

        Dim tempua As cUconfData
        Dim retVal As String

        retVal = retVal & "uconfig" & vbCr
        For Each tempua In colConf
            retVal = retVal & IIf(tempua.Enabled, "yes", "no") & vbCr
            retVal = retVal & tempua.IPAddress & vbCr
            ' Str puts a leading space before non-negative numbers, so port 23 is written as "
            ' 23".
            retVal = retVal & Str(tempua.PortNr) & vbCr
        Next
        CreateEditString = retVal
    End Function


    Public Sub DecodeSetup(ByRef b() As Byte)

        Dim i As Integer
        Dim MsgSize As Integer
        Dim UnitNr As Integer
        Dim temp As Integer
        Dim oConf As cUconfData
        Dim tempStr As String
        Dim tempc(3) As Byte

        On Error Resume Next

        MsgSize = UBound(b) + 1

        ' Replacing the collection means a decode never merges with earlier entries.
        colConf = Nothing
        colConf = New Collection

        ' i is the single read position handed to every ssrvGet call below, so field order within
        ' and across records must match the buffer.
        i = 1

        For UnitNr = 1 To MAXHNODS
            temp = ssrvGetI4B(b, i, MsgSize, 0)
            oConf = Nothing
            oConf = New cUconfData
            oConf.Nr = temp

            temp = 0
            temp = ssrvGetI4B(b, i, MsgSize, 0)
            ' Only the value 1 counts as enabled; 0, 2 or any other value gives False.
            oConf.Enabled = IIf(temp = 1, True, False)

            Dim k As Integer
            Dim s As String
            s = ""
            For k = 0 To 3
                tempc(k) = ssrvGetI1(b, i, MsgSize)
            Next

            For k = 0 To 3
                If k = 0 Then
                    s = CStr(tempc(k))
                Else
                    s = s & "." & CStr(tempc(k))
                End If
            Next

            oConf.IPAddress = s

            temp = 0
            temp = ssrvGetI4B(b, i, MsgSize, 0)
            oConf.PortNr = temp

            ' A duplicate unit number makes Add raise an error, which On Error Resume Next skips,
            ' so that record is left out of colConf.
            colConf.Add(oConf, key:="R" & oConf.Nr)
        Next UnitNr


    End Sub

    Private Sub Class_Initialize_Renamed()
        colConf = New Collection
    End Sub

    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        colConf = Nothing
    End Sub

End Class
