' Text comparison makes the string equality test in IpAddress ignore case. The class decodes a
' type-3 node announcement into address, MAC, unit number, controller type, version, port and,
' when present, netmask and gateway. It also builds a type-4 request that assigns a new address
' and mask to the node identified by its MAC. Its byte arrays are used from index 1 up, and index
' 0 is never touched. SetNewIP and SetNewNetMask check dotted strings and fill NewIp and Mask,
' which GetSendIP then serializes.
Option Compare Text

Friend Class cXCNode

    ''' <summary>
    ''' Each array is declared one element larger than its data, because indexing starts at 1.
    ''' </summary>
    Dim MacAdd(6) As Byte
    Dim IP(4) As Byte
    Dim NewIp(4) As Byte
    Dim Mask(4) As Byte
    Dim GateWayIP(4) As Byte
    Public contr_type As Integer
    Public Ver_maj As Integer
    Public Ver_min As Integer
    Public Ver_rev As Integer
    Public InterfaceIP As String ' The local IP, used for locking local interface
    Public RemoteHostIP As String ' The presumed remote host IP, used for 
    '  SIOX communication. Also used for locking local interface.
    Public PortNr As Integer
    Public MaskDefined As Boolean ' Mask part of message?
    Public GateWayDefined As Boolean ' GateWay part of message
    Public unitnr As Integer
    Public InterfaceName As String ' The name of the network interface used for UDP broadcast

    Public Function CType_Renamed() As String
        Select Case contr_type ' Explicit translation of controller type
            Case 0
                CType_Renamed = "XC01"
            Case 1
                CType_Renamed = "XC02"
            Case 2
                CType_Renamed = "XC03"
            Case 3
                CType_Renamed = "XC04"
            Case 4
                CType_Renamed = "XC05"
            Case Else
                CType_Renamed = ""
        End Select

    End Function

    ''' <summary>
    ''' Layout read: byte 0 is the type (must be 3), byte 1 holds flags passed to every ssrvGetI4B
    ''' call, the address sits at 6 to 9, the MAC at 10 to 15, the unit number at 16, and byte 17 is
    ''' skipped. After that come controller type, three version parts, port, then optional mask and
    ''' gateway bytes.
    ''' </summary>
    Public Function Decode(ByRef b() As Byte) As Boolean


        Dim i As Integer ' Index
        Dim start As Integer
        Dim MsgSize As Integer
        Dim m_flags As Byte

        On Error Resume Next

        Decode = False ' Set to default

        MsgSize = UBound(b) + 1
        If MsgSize < 1 Then Exit Function
        If b(0) <> 3 Then Exit Function

        Decode = True

        m_flags = b(1)

        start = 6
        For i = 1 To 4
            IP(i) = b(start)
            start = start + 1
        Next i

        For i = 1 To 6
            MacAdd(i) = b(start)
            start = start + 1
        Next i

        unitnr = b(start)
        start = start + 2 ' Skip message contents3


        contr_type = ssrvGetI4B(b, start, MsgSize, m_flags)
        Ver_maj = ssrvGetI4B(b, start, MsgSize, m_flags)
        Ver_min = ssrvGetI4B(b, start, MsgSize, m_flags)
        Ver_rev = ssrvGetI4B(b, start, MsgSize, m_flags)

        PortNr = ssrvGetI4B(b, start, MsgSize, m_flags)

        ' Any port other than 23 or 7300 falls back to 23, e.g. 0 or 8080 becomes 23.
        If PortNr <> 23 And PortNr <> 7300 Then
            PortNr = 23
        End If

        ' Each flag turns False as soon as the buffer ends before all four bytes are read. Bytes
        ' read before that point stay in the array.
        MaskDefined = True
        For i = 1 To 4
            If start > MsgSize - 1 Then
                MaskDefined = False
                Exit For
            End If
            Mask(i) = b(start)
            start = start + 1
        Next i

        GateWayDefined = True
        For i = 1 To 4
            If start > MsgSize - 1 Then
                GateWayDefined = False
                Exit For
            End If
            GateWayIP(i) = b(start)
            start = start + 1
        Next i
        ' Returns False even though all fields above have already been overwritten.
        If contr_type = 100 Then Decode = False ' Ignore broadcasts from wrong interface
    End Function

    ''' <summary>
    ''' Writes type 4, version 0, a zero value at offset 2, the MAC at 6 to 11, NewIp at 12 to 15
    ''' and Mask at 16 to 19. j ends at 20, so b is trimmed to 0..19 and Nr becomes 20.
    ''' </summary>
    Public Sub GetSendIP(ByRef b() As Byte, ByRef Nr As Integer)

        ReDim b(100)

        b(0) = 4 ' new ip
        b(1) = 0 'Version
        GetIntBytes(b, 2, 0)

        Dim i As Integer
        Dim j As Integer

        j = 6
        For i = 1 To 6
            b(j) = MacAdd(i)
            j = j + 1
        Next i

        For i = 1 To 4

            b(j) = NewIp(i)
            j = j + 1
        Next i

        For i = 1 To 4

            b(j) = Mask(i)
            j = j + 1
        Next i

        ReDim Preserve b(0 To j - 1)
        Nr = j

    End Sub

    Public Function MacAddress() As String

        On Error Resume Next

        Dim i As Integer
        Dim s As String

        For i = 1 To 6
            s = Hex(MacAdd(i))
            ' Pads each byte to two hex digits, e.g. 10 gives "A", which becomes "0A".
            If Len(s) = 1 Then
                s = "0" & s
            End If


            If i = 1 Then
                MacAddress = s
            Else
                MacAddress = MacAddress & "-" & s
            End If
        Next i
    End Function

    Public Function IpAddress() As String

        On Error Resume Next

        Dim isLocal As Boolean
        Dim i As Integer
        For i = 1 To 4
            If i = 1 Then
                IpAddress = CStr(IP(i))
            Else
                IpAddress = IpAddress & "." & CStr(IP(i))
            End If
        Next i
        ' Attempt to use SIOX for remote to connect to local devive
        ' ie use SIOX @ 127.0.0.1. Accepted only for SIOX devices
        ' and local units
        If Me.contr_type = 3 Then
            isLocal = Me.RemoteHostIP = Me.InterfaceIP
            If isLocal Then
                IpAddress = "127.0.0.1"
            Else
                IpAddress = Me.RemoteHostIP
                Exit Function
            End If
        End If


    End Function

    Public Function IpAddressRef() As String

        On Error Resume Next
        Dim i As Integer
        For i = 1 To 4
            If i = 1 Then
                IpAddressRef = CStr(IP(i))
            Else
                IpAddressRef = IpAddressRef & "." & CStr(IP(i))
            End If
        Next i

    End Function

    Public Function RefName() As String

        On Error Resume Next
        ' Joins MAC, effective address and module1.LastIP, separated by null characters.
        RefName = MacAddress() & vbNullChar & IpAddress() & vbNullChar & module1.LastIP

    End Function

    Public Function SetNewIP(ByVal strIP As String) As Boolean

        On Error Resume Next
        Dim opart  'New ip
        Dim i As Integer
        Dim temp As Integer

        SetNewIP = False

        opart = Split(strIP, ".", , CompareMethod.Text)

        ' Requires exactly four dotted parts.
        If Not UBound(opart) = 3 Then Exit Function

        For i = 0 To 3
            temp = -1
            temp = opart(i)        'set temp to new ip value
            If temp = -1 Then Exit Function
            If temp < 0 Or temp > 255 Then Exit Function
            NewIp(i + 1) = temp
        Next i

        SetNewIP = True

    End Function


    Public Function SetNewNetMask(ByVal strIP As String) As Boolean

        On Error Resume Next
        Dim opart  'New ip
        Dim i As Integer
        Dim temp As Integer

        SetNewNetMask = False

        opart = Split(strIP, ".", , CompareMethod.Text)

        ' Uses the same validation as SetNewIP but writes Mask, which only GetSendIP sends.
        If Not UBound(opart) = 3 Then Exit Function

        For i = 0 To 3
            temp = -1
            temp = opart(i)        'set temp to new ip value
            If temp = -1 Then Exit Function
            If temp < 0 Or temp > 255 Then Exit Function

            Mask(i + 1) = temp
        Next i

        SetNewNetMask = True
    End Function


    Public Function version() As String
        On Error Resume Next
        version = Ver_maj & "." & Ver_min & "." & Ver_rev
    End Function

    Private Sub Class_Initialize_Renamed()
        Mask(1) = 255
        Mask(2) = 255
        Mask(3) = 255
        Mask(4) = 0
    End Sub

    Public Sub New()
        Class_Initialize_Renamed()
    End Sub
End Class
