' Holds one settings record: master and slave enable bytes, a four-byte subnet, a port, an
' eight-byte status block, round-robin and UDP timer values, 28 spare bytes and 50 destination
' entries. Indexed properties wrap the fixed arrays and use On Error Resume Next, so an index
' outside an array's bounds reads 0 (or Nothing for entries) and a write to it is ignored. The
' constructor fills every entry slot with a new ds_mtcp_set_entry, so a valid index never reads
' Nothing.
Option Strict Off
Option Explicit On
Friend Class cMTCP_SET
    Public enable_master As Byte '0 disable, 1 enable
    Public enable_slave As Byte '0 disable, 1 enable
    ''' <summary>
    ''' The upper bound -1 + 4 gives indices 0 to 3, so four bytes.
    ''' </summary>
    Private m_subnet(-1 + 4) As Byte 'sub net INET_ADRRESS
    Public port As Integer '# of MTCP_SET_PORT_NR
    ''' <summary>
    ''' Indices 0 to 7, eight bytes.
    ''' </summary>
    Private m_statuspac(-1 + 8) As Byte 'status pac
    Public time As Integer 'sec Round Robin timeout Timer
    Public queryTimeUDP As Integer '100 ms
    Public TimeOutTimeUDP As Integer '100 ms
    ''' <summary>
    ''' Indices 0 to 27, 28 bytes.
    ''' </summary>
    Private m_spare2(-1 + 28) As Byte ' spare.
    ''' <summary>
    ''' As the default property, an instance indexed directly, such as x(2), reads or writes subnet
    ''' byte 2.
    ''' </summary>
    Default Public Property SubNet(ByVal i As Integer) As Byte
        Get
            On Error Resume Next
            SubNet = m_subnet(i)
        End Get
        Set(ByVal Value As Byte)
            On Error Resume Next
            m_subnet(i) = Value
        End Set
    End Property
    Public Property StatusPac(ByVal i As Integer) As Byte
        Get
            On Error Resume Next
            StatusPac = m_statuspac(i)
        End Get
        Set(ByVal Value As Byte)
            On Error Resume Next
            m_statuspac(i) = Value
        End Set
    End Property
    Public Property Spare2(ByVal i As Integer) As Byte
        Get
            On Error Resume Next
            Spare2 = m_spare2(i)
        End Get
        Set(ByVal Value As Byte)
            On Error Resume Next
            m_spare2(i) = Value
        End Set
    End Property
    ''' <summary>
    ''' 50 entries, indices 0-49. An index out of range reads an empty entry.
    ''' </summary>
    Private m_entry(49) As ds_mtcp_set_entry 'MTCP_SET_DEST
    ''' <summary>
    ''' Get returns whatever the slot holds; the getter reads into a local first so a failed read
    ''' still returns o.
    ''' </summary>
    Public Property Entry(ByVal i As Integer) As ds_mtcp_set_entry
        Get
            On Error Resume Next
            Dim o As ds_mtcp_set_entry = Nothing
            o = m_entry(i)
            Entry = o
        End Get
        Set(ByVal Value As ds_mtcp_set_entry)
            On Error Resume Next
            m_entry(i) = Nothing
            m_entry(i) = Value
        End Set
    End Property
    ''' <summary>
    ''' Loops over 0 to 49, matching the bounds of m_entry, and writes through Entry so every slot
    ''' holds its own new object.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        On Error Resume Next
        Dim i As Integer
        For i = 0 To 49
            Entry(i) = New ds_mtcp_set_entry
        Next i
    End Sub
    Public Sub New()
        Call Class_Initialize_Renamed()
    End Sub
    Private Sub Class_Terminate_Renamed()
        On Error Resume Next
        Dim i As Integer
        For i = 0 To 49
            Entry(i) = Nothing
        Next i
    End Sub
End Class
