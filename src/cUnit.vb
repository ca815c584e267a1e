' Represents one controller unit: its connection settings, firmware version, controller type,
' setup arrays and the collections of archives, programs, I/O cards and files that belong to it.
' The Host and Portnr setters store the value and also push it into the telnet connection t, but
' only when t already exists. The constructor creates every collection and child object first,
' then passes the unit to the Init* setup routines, and finally seeds host, port and controller
' type from LastInfo. Setup_SP is the default property and holds three integer arrays, selected by
' a setup type code.
Imports Microsoft.VisualBasic.Compatibility

Friend Class cUnit

    ' This is the base for all nodes, either it is OPC, a XC node (connected via TCP) 
    ' or locally

    Dim lHost As String
    Public Property Host() As String
        Get
            Host = lHost
        End Get
        Set(ByVal Value As String)
            lHost = Value
            ' If t is assigned after Host is set, it does not receive the stored name until Host
            ' is set again.
            If Not t Is Nothing Then
                t.HostName = lHost
            End If
        End Set
    End Property

    Dim lPortNr As Integer
    Public Property Portnr() As Integer
        Get
            Portnr = lPortNr
        End Get
        Set(ByVal Value As Integer)
            lPortNr = Value
            If Not t Is Nothing Then
                t.PortNr = lPortNr
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Host and Portnr setters forward their values here whenever this is not Nothing.
    ''' </summary>
    Public t As TelnetConnection ' Telnet connection
    Public Nr As Integer ' Unit number on bus (internal data, do not refer to it outside cunit)
    Public colPacs As Collection ' Program archives, weak references
    Public colSetups As Collection ' Setups (may be more then one)
    Public Programs As Collection ' Programs, weak references
    Public colIoCards As Collection ' Collection of XCI cards
    Public FileDir As Collection
    Public IPAdress As String
    Private mSp() As Integer
    Private mCL() As Integer
    Private mNet() As Integer
    Public MajorVersion As Integer
    Public MinorVersion As Integer
    Public Revision As Integer
    Public Controller_type As Integer
    Public LocalMemSize As Single ' Used for simulation
    Public Siox As cSIOX
    Public SystemData As cSystemData
    Public colFiles As Collection
    Public Modelica As cModels
    Public oUconf As cUConf
    Public PacFileUpdated As Boolean
    Public ModelListUpdated As Boolean = False

    ''' <summary>
    ''' Folds the three version parts into one integer through ConvertVersion.
    ''' </summary>
    Public Function GetVersionLong() As Integer
        On Error Resume Next
        GetVersionLong = ConvertVersion(MajorVersion, MinorVersion, Revision)
    End Function


    ''' <summary>
    ''' Codes 1536, 1538 and 1621 select mSp, mCL and mNet. Both get and set work on copies, so
    ''' changing a returned array does not change the unit. Any other code returns Nothing on get
    ''' and is ignored on set.
    ''' </summary>
    Default Public Property Setup_SP(ByVal SetupType As Integer) As Integer()
        Get
            On Error Resume Next
            Select Case SetupType
                Case 1536
                    Setup_SP = VB6.CopyArray(mSp)
                Case 1538
                    Setup_SP = VB6.CopyArray(mCL)
                Case 1621
                    Setup_SP = VB6.CopyArray(mNet)
            End Select
        End Get
        Set(ByVal Value As Integer())
            On Error Resume Next
            Select Case SetupType
                Case 1536
                    mSp = VB6.CopyArray(Value)
                Case 1538
                    mCL = VB6.CopyArray(Value)
                Case 1621
                    mNet = VB6.CopyArray(Value)
            End Select
        End Set
    End Property ' Set Setup_SP

    Public ReadOnly Property version() As String
        Get
            On Error Resume Next
            ' For example, major 2, minor 1 and revision 0 give "2.1.0".
            version = Trim(CStr(MajorVersion)) & "." & Trim(CStr(MinorVersion)) & "." & Trim(CStr(Revision))
        End Get
    End Property

    Public Function txtControllertype() As String

        On Error Resume Next

        ' Codes 0 to 4 map to XC01 to XC05; any other code gives an empty string.
        Select Case Controller_type

            Case 0
                txtControllertype = "XC01"
            Case 1
                txtControllertype = "XC02"
            Case 2
                txtControllertype = "XC03"
            Case 3
                txtControllertype = "XC04"
            Case 4
                txtControllertype = "XC05"
            Case Else
                txtControllertype = ""
        End Select



    End Function

    ''' <summary>
    ''' Call this after changing Controller_type so that every card in colIoCards carries the same
    ''' value.
    ''' </summary>
    Public Sub UpdateIoCardVersion()
        On Error Resume Next

        Dim oXci As cIOCard ' Object

        For Each oXci In colIoCards
            oXci.Controller_type = Controller_type
        Next oXci

    End Sub

    Private Sub Class_Initialize_Renamed()
        On Error Resume Next
        ' initializes class
        colPacs = New Collection ' Program archives
        colSetups = New Collection ' Setups (one by time)
        Programs = New Collection ' Programs (name)
        colIoCards = New Collection ' Objects to represent the XCI cards

        Siox = New cSIOX
        SystemData = New cSystemData
        colFiles = New Collection

        oUconf = New cUConf
        Modelica = New cModels
        ' The collections and child objects are created above, so they already exist when these
        ' routines receive Me.
        InitSerialSetup(Me)
        InitClockSetup(Me)
        InitIPSetup(Me)

        InitIOSetup(Me)
        InitIOCards(Me)
        ' mSp starts with 1001 elements, 0 to 1000. mCL and mNet stay unallocated until they are
        ' assigned through Setup_SP.
        ReDim mSp(1000)
        ' t is still Nothing here, so these setters only store the values.
        Host = LastInfo.Host
        Portnr = LastInfo.PortNr

        Controller_type = LastInfo.ControllerType

        Nr = 1
    End Sub

    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        On Error Resume Next
        ' Cleans up
        Programs = Nothing
        colPacs = Nothing
        colSetups = Nothing
        Programs = Nothing
        colIoCards = Nothing
        Siox = Nothing

        SystemData = Nothing
        colFiles = Nothing
        oUconf = Nothing
        Modelica = Nothing

    End Sub

End Class
