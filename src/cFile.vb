''' <summary>
''' Holds a byte buffer with a separate byte count and start address, and passes the buffer to
''' SREC.CreateSrecords, keeping the resulting text in Srec_Renamed. Setting NrOfBytes grows the
''' buffer with spare room, the default indexer reads and writes single bytes, and ReclaimMem trims
''' the spare room back to the count. ByteVect and SetBytes copy whole arrays in or out.
''' </summary>
Friend Class cFile
    Public RefName As String
    Public StartAddress As Integer
    Public EndAddress As Integer
    Dim mb() As Byte
    Dim mNr As Integer
    Public Data As String
    Public LastUpdated As DateTime
    Public FileNr As Integer
    Public Decoded As Boolean
    Public Srec_Renamed As String
    Public LastChanged As DateTime
    Public FirstBackup As Date
    Dim AddBytes As Int64 = 100000
    Dim MaxBytesCounter As Int64
    ''' <summary>
    ''' Index errors are swallowed, so an out-of-range read returns 0 and an out-of-range write is
    ''' ignored.
    ''' </summary>
    Default Public Property b(ByVal pos As Integer) As Byte
        Get
            On Error Resume Next
            Return mb(pos)
        End Get
        Set(ByVal Value As Byte)
            On Error Resume Next
            mb(pos) = Value
        End Set
    End Property
    Public Property ByteVect() As Byte()
        Get
            On Error Resume Next
            Return CType(Microsoft.VisualBasic.Compatibility.VB6.Support.CopyArray(mb), Byte())
        End Get
        Set(ByVal Value As Byte())
            On Error Resume Next
            mb = CType(Microsoft.VisualBasic.Compatibility.VB6.Support.CopyArray(Value), Byte())
        End Set
    End Property
    Public Property NrOfBytes() As Integer
        Get
            Return mNr
        End Get
        Set(ByVal Value As Integer)
            On Error Resume Next

            mNr = Value
            ' Each resize adds AddBytes of headroom: setting 50 on a fresh object gives upper
            ' bound 100050, so later counts up to that need no resize.
            If MaxBytesCounter < 1 Then
                MaxBytesCounter = mNr + AddBytes
                ReDim Preserve mb(MaxBytesCounter)
            End If
            If mNr > mb.GetUpperBound(0) Then
                MaxBytesCounter = mNr + AddBytes
                ReDim Preserve mb(MaxBytesCounter)
            End If
        End Set
    End Property
    Public Function Decode(ByRef DataString As String) As Boolean
        Return False
    End Function
    Public Sub SaveSrecords(ByVal IncludeCrLast As Boolean, ByVal IncludeLF As Object)
        On Error Resume Next
        ' A zero start address becomes 1048576 before encoding.
        If StartAddress = 0 Then StartAddress = 1048576
        Dim srecText As String = Nothing
        SREC.CreateSrecords(mb, srecText, FileNr, StartAddress, IncludeCrLast, CBool(IncludeLF))
        Srec_Renamed = srecText
    End Sub
    Public Sub SetBytes(ByRef b() As Byte)
        mb = CType(Microsoft.VisualBasic.Compatibility.VB6.Support.CopyArray(b), Byte())
    End Sub
    Public Sub ReclaimMem()
        ' Keeps indexes 0 to mNr, so mNr+1 bytes remain, and a count of -1 leaves the buffer
        ' untouched.
        If mNr > -1 Then ReDim Preserve mb(mNr)
    End Sub
End Class
