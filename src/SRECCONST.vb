''' <summary>
''' Decodes a packed byte stream of function modules and their connections into cModule objects
''' whose connections carry cWire entries. InitWprops must run first: it fills the SigStr name table
''' and sizes the shared WProps byte buffers that every decoder copies records into. Each record
''' starts with a byte whose low seven bits select the record kind and whose high bit marks
''' inversion. GetBytesM copies a record into the buffer for its kind and advances the caller's
''' Counter, and the decoders then read fields at fixed offsets of that buffer. GetModuleFromSREC
''' starts at a header (DecodeModHEAD) and walks the rest of the stream, while DecodeModule walks a
''' stream for an existing module. Both step through the module's connection list c.c with GetWire
''' and SetExp, and CurrentNr and Expnr carry the position from one call to the next.
''' </summary>
Module SRECCONST
    ''' <summary>
    ''' Reusable record buffer: b holds the bytes of the last record of this kind, Size_Renamed is
    ''' the nominal record length used to size b, and code is a tag set by InitWprops.
    ''' </summary>
    Public Structure typwprop
        Public b() As Byte
        Public Size_Renamed As Integer
        Public code As Byte
    End Structure

    ''' <summary>
    ''' Table of record buffers indexed by record kind; NR is the highest index allocated by
    ''' InitWprops.
    ''' </summary>
    Public Structure typwprops
        Dim NR As Integer
        Dim WProp() As typwprop
    End Structure
    ''' <summary>
    ''' Shared by all decoders, and each copy overwrites the buffer for its record kind, so a
    ''' record's fields must be read before the next record of the same kind is copied in.
    ''' </summary>
    Public WProps As typwprops

    ''' <summary>
    ''' Flag in the high bit of a record's first byte; the decoders test it as b(Counter) &gt; 127
    ''' and mask it off with And 127 to get the record kind.
    ''' </summary>
    Public Const WInv As Integer = 128
    Public Const WProp As Integer = 112
    'properties
    Public Const wtype As Integer = 15
    ''' <summary>
    ''' Wire record kinds come as a plain code and a loop variant at code + 12, so a looped block
    ''' wire is kind 0 + 12 = 12 and a looped link wire is 32 + 12 = 44; the first three _c
    ''' constants equal their plain twins.
    ''' </summary>
    Public Const wbwire As Integer = 0 'link wire without module id
    Public Const wbwire_c As Integer = 0 'link wire without module id
    Public Const WFix As Integer = 16
    Public Const wwire As Integer = 32 'link wire
    Public Const wwire_c As Integer = 32 'link wire
    Public Const wxwire As Integer = 48 'link wire to an expanded connection
    Public Const wxwire_c As Integer = 48 'link wire to an expanded connection (loop)
    Public Const WNUM As Integer = 64 'constant value at a wire    
    Public Const wmod As Integer = 80 'model with input/output
    Public Const WOther As Integer = 96
    ''' <summary>
    ''' Used plain (112) for an expanded block wire without loop, and as 112 + 12 = 124 for its loop
    ''' variant.
    ''' </summary>
    Public Const wxbwire_c As Integer = 112

    ''' <summary>
    ''' Stored as the code tag of WProps buffers 1 to 8 by InitWprops.
    ''' </summary>
    Public Const WReal As Integer = 1
    Public Const wint As Integer = 2
    Public Const wlog As Integer = 3
    Public Const WTXT2 As Integer = 4
    Public Const WOUT2 As Integer = 5
    Public Const WExec As Integer = 6
    Public Const WCond As Integer = 7
    Public Const WMax As Integer = 8

    ''' <summary>
    ''' Header record kinds: WMX starts a single module, WMXC a block that holds nested modules.
    ''' </summary>
    Public Const WMX As Byte = 86    'define same values as AWL code
    Public Const WMXC As Byte = 87

    ''' <summary>
    ''' Constant-value records: WFIXR carries a four-byte real, WFIXI a two-byte integer, WFIXL a
    ''' logic flag.
    ''' </summary>
    Public Const WFIXR As Byte = 17    'define same values as AWL code
    Public Const WFIXI As Byte = 18
    Public Const WFIXL As Byte = 19

    ''' <summary>
    ''' Text constant record; wnc and wout records are read and then discarded by the decoders.
    ''' </summary>
    Public Const WTXT As Integer = 100
    Public Const wnc As Byte = 104
    Public Const wout As Byte = 101 'define same values as AWL code
    Public Const WLEVELEND As Byte = 105
    Public Const WLEVELBEG As Byte = 106
    Public Const WPCHEAD As Byte = 107
    Public Const wcad As Byte = 109
    Public Const WPWIRE As Byte = 14
    Public Const WXPWIRE As Byte = 127 'Not Defined

    Public Const wpad As Byte = 110


    'STATISCHE VARIABLE WPROPS zum Decodieren der SREC-Datei

    Public Const SWMOD As Short = 1
    Public Const SWLEV As Short = 2  'Number of Levels
    Public Const SWPCHEAD As Short = 3
    ''' <summary>
    ''' Each SW_ value here is the WProps buffer index its record kind is read into: wwire 4, wxwire
    ''' 5, wbwire 6, wxbwire 7, WFIXI 8, WFIXR 9, WFIXL 10, WTXT 12, wnc 13, wout 14; WNUM records
    ''' go into buffer WFix (16) instead of SW_WNUM, and headers into buffer 1.
    ''' </summary>
    Public Const SW_WWIRE As Short = 4
    Public Const SW_WXWIRE As Short = 5
    Public Const SW_WBWIRE As Short = 6
    Public Const SW_WXBWIRE As Short = 7
    Public Const SW_WFIXI As Short = 8 'Short Integer
    Public Const SW_WFIXR As Short = 9
    Public Const SW_WFIXL As Short = 10
    Public Const SW_WNUM As Short = 11
    Public Const SW_WTXT As Short = 12
    Public Const SW_WNC As Short = 13
    Public Const SW_WOUT As Short = 14
    Public Const SW_WCAD As Short = 15
    Public Const SW_WEXP As Short = 16


    ''' <summary>
    ''' Equals the offset 12 that separates a loop wire kind from its plain kind.
    ''' </summary>
    Public Const WLOOP As Decimal = 12 'Zus#tzliche Properties

    Public mcdraw As New iMcDraw


    Public Const DTINT As Short = 1 'INT16
    Public Const DTTEXT As Short = 2 'TEXT
    Public Const DTBOOL As Short = 3 'BOOL
    Public Const DTFLOAT As Short = 4 'FLOAT

    ''' <summary>
    ''' Builds a four-byte Single from b1 to b4. ByteOrder 0 hands the bytes to conv2pcI; any other
    ''' value passes them to BitConverter.ToSingle in the order given, so b1 is the lowest byte on a
    ''' little-endian host.
    ''' </summary>
    Public Function Conv2R4(ByVal b1 As Byte, ByVal b2 As Byte, ByVal b3 As Byte,
                            ByVal b4 As Byte, ByRef ByteOrder As Integer) As Single
        Dim bd(3) As Byte

        On Error Resume Next
        If ByteOrder = 0 Then
            Return conv2pcI(b1, b2, b3, b4)
        Else
            bd(0) = b1
            bd(1) = b2
            bd(2) = b3
            bd(3) = b4
            Conv2R4 = BitConverter.ToSingle(bd, 0)
        End If
    End Function

    ''' <summary>
    ''' Combines two bytes into an unsigned value from 0 to 65535. ByteOrder 0 treats b1 as the high
    ''' byte, so (1, 2) gives 1*256+2 = 258; any other value treats b2 as high, so (1, 2) gives 513.
    ''' </summary>
    Public Function Conv2USHORT(ByVal b1 As Byte, ByVal b2 As Byte, ByVal ByteOrder As Integer) As Integer
        On Error Resume Next
        If ByteOrder = 0 Then
            Conv2USHORT = b1 * 256
            Conv2USHORT = Conv2USHORT + b2
        Else
            Conv2USHORT = b2 * 256
            Conv2USHORT = Conv2USHORT + b1
        End If
    End Function

    ''' <summary>
    ''' Signed counterpart: on a little-endian host ByteOrder 0 reads b1 as the high byte, so
    ''' (&amp;HFF, &amp;HFE) becomes &amp;HFFFE = -2; any other value reads b2 as high.
    ''' </summary>
    Public Function Conv2Short(ByVal b1 As Byte, ByVal b2 As Byte, ByVal ByteOrder As Integer) As Short
        Dim bd(1) As Byte
        On Error Resume Next
        If ByteOrder = 0 Then
            bd(0) = b2
            bd(1) = b1
            Conv2Short = BitConverter.ToInt16(bd, 0)
        Else
            bd(0) = b1
            bd(1) = b2
            Conv2Short = BitConverter.ToInt16(bd, 0)
        End If
    End Function


    ''' <summary>
    ''' Reads one module header at Counter and returns a cModule for it, or Nothing when Counter is
    ''' past the end or the kind is neither WMX nor WMXC. The header is copied into buffer 1,
    ''' leaving Counter just past it.
    ''' </summary>
    Public Function DecodeModHEAD(ByRef b() As Byte, ByRef Counter As Integer, ByVal ProgID As Byte,
                                  ByVal BlockID As Byte, ByRef oldMod As cModule, ByRef oldMods As Collection,
                                  ByRef ByteOrder As Integer) As cModule

        On Error Resume Next
        Dim m As cModule

        Dim ModID As Byte
        Dim ModBlockID As Byte
        Dim ModSize As Integer
        Dim ModType As Byte
        Dim ModName As String

        ' Guards the read of b(Counter) below.
        If UBound(b) < Counter Then Exit Function
        ' Masks off the inversion bit so an inverted header is still recognised.
        Dim ModKind As Byte = b(Counter) And 127 'AND 01111111
        If Not ModKind = WMX And Not ModKind = WMXC Then Exit Function

        Dim i As Integer
        Dim k As Integer = 1

        'prepare Header Properties - Array
        For i = 0 To WProps.WProp(k).Size_Renamed - 1
            ' Byte 0 of the buffer is the kind byte itself; after Size_Renamed bytes (10 after
            ' InitWprops) Counter points at the first record after the header.
            WProps.WProp(k).b(i) = b(Counter)

            Counter = Counter + 1
        Next i

        ' Header layout in buffer 1: byte 1 enclosing block id, byte 2 module function type, byte
        ' 3 module id, bytes 4-5 size; e.g. bytes 4-5 = 0, 40 give size 40 with ByteOrder 0 and
        ' 10240 otherwise.
        ModID = WProps.WProp(k).b(3)
        ModBlockID = WProps.WProp(k).b(1)
        ModSize = Conv2USHORT(WProps.WProp(k).b(4), WProps.WProp(k).b(5), ByteOrder)
        ModType = WProps.WProp(k).b(2) 'model - function
        ' ModType indexes the SigStr name table filled by InitTexts.
        ModName = SigStr(ModType)

        ' With a collection of known modules, the module is looked up under key "ma" & ModID
        ' (module 7 uses "ma7"); a missing key raises an error that On Error Resume Next passes
        ' over, leaving oldMod as passed in, and then a fresh cModule is added under that key and
        ' handed back through oldMod.
        If Not oldMods Is Nothing Then
            oldMod = oldMods("ma" & CStr(ModID))
            If oldMod Is Nothing Then
                oldMod = New cModule
                oldMods.Add(oldMod, "ma" & CStr(ModID))
            End If
        End If


        'Create Module Class From Header Properties
        Select Case ModKind
            Case WMX
                ' A plain module reuses the object in oldMod when there is one, so its identity
                ' fields are overwritten instead of a second object being made.
                If oldMod Is Nothing Then m = New cModule Else m = oldMod
                m.IsBlock = False
            Case WMXC
                ' A block is a new object each time, with its own Modules collection for the
                ' modules decoded inside it.
                m = New cModule
                m.IsBlock = True
                If m.Modules Is Nothing Then
                    m.Modules = New Collection
                End If
            Case Else
                Exit Function
        End Select

        m.ModID = ModID
        m.ModName = ModName
        m.ModType = ModType
        m.Size_Renamed = ModSize
        m.BlockID = BlockID
        m.ProgID = ProgID

        ' Clear runs after the identity fields are set and before GetModDef is given the module.
        m.Clear()

        GetModDef(m)
        ' A block's own id becomes its BlockID, so modules decoded inside it (GetModuleFromSREC
        ' passes ms.BlockID) are tagged with the block's ModID.
        If m.IsBlock Then
            m.BlockID = ModID
            BlockID = ModID
        End If

        Return m

    End Function

    ''' <summary>
    ''' Decodes a whole module or block starting at a header and returns the last module decoded.
    ''' After the header, each record up to the end of b is dispatched on its kind; wire and
    ''' constant records fill the next connection of the current module m through GetWire, and WMX
    ''' records inside a block start a nested module that becomes the new m. ByteOrder is passed on
    ''' to the header size and to integer and real constants.
    ''' </summary>
    Public Function GetModuleFromSREC(ByRef b() As Byte, ByRef Counter As Integer, ByVal ProgID As Byte,
                                      ByRef BlockID As Byte, ByRef oldMod As cModule,
                                      ByRef ByteOrder As Integer) As cModule
        On Error Resume Next
        Dim c As cWire
        Dim Expnr, CurrentNr, MaxExp As Integer
        Dim [type] As Integer
        Dim Inv As Boolean
        Dim DataType, DataPlace, DataType2, ModuleID As Byte
        Dim Prop As Short
        Dim m As cModule
        Dim value As Single
        Dim valueSh As Short
        Dim Text As String
        ' No collection is passed here, so a plain module is built on the object given in oldMod,
        ' if any.
        m = DecodeModHEAD(b, Counter, ProgID, BlockID, oldMod, Nothing, ByteOrder)
        Dim ms As cModule = Nothing
        ' ms keeps the outer block so nested modules are added to its Modules even after m moves
        ' on.
        If m.IsBlock Then ms = m

        ' Runs until Counter passes the last byte of b.
        Do While Not Counter > UBound(b)
            If b(Counter) > 127 Then Inv = True Else Inv = False

            Select Case (b(Counter) And 127)

                ' A block header met inside the stream is copied into buffer 1 without creating a
                ' module.
                Case WMXC
                    GetBytesM(1, Counter, b, False)
                    [type] = 0

                ' Nested module header: decoded with the block's id and its Modules collection,
                ' then stored under "ma" & ModID; from here on m is the nested module, so later
                ' wire records attach to it.
                Case WMX
                    m = Nothing
                    m = DecodeModHEAD(b, Counter, ProgID, ms.BlockID, Nothing, ms.Modules, ByteOrder)
                    ms.Modules.Add(m, "ma" & CStr(m.ModID))

                ' Link wire: buffer 4 takes up to 8 bytes, fewer depending on byte 1 (see
                ' GetBytesM); byte 2 is the source module id and byte 3 its connection number, and
                ' the wire is tagged with the current module's block.
                Case wwire
                    c = GetWire(m, CurrentNr, Expnr)
                    GetBytesM(4, Counter, b, True)
                    Prop = 4
                    c.BlID = m.BlockID
                    c.ModuleID = WProps.WProp(Prop).b(2)
                    c.Number = WProps.WProp(Prop).b(3)
                    c.mInv = Inv

                ' Loop variant of the link wire (kind 44), same layout with mLoop set.
                Case wwire_c + 12
                    c = GetWire(m, CurrentNr, Expnr)
                    GetBytesM(4, Counter, b, True)
                    Prop = 4
                    c.BlID = m.BlockID
                    c.ModuleID = WProps.WProp(Prop).b(2)
                    c.Number = WProps.WProp(Prop).b(3)
                    c.mInv = Inv
                    c.mLoop = True

                ' Expanded link wire in buffer 5: byte 4 adds the expansion index of the source
                ' connection.
                Case wxwire
                    c = GetWire(m, CurrentNr, Expnr)
                    GetBytesM(5, Counter, b, True)
                    Prop = 5
                    c.BlID = m.BlockID
                    c.ModuleID = WProps.WProp(Prop).b(2)
                    c.Number = WProps.WProp(Prop).b(3)
                    c.ExpNumber = WProps.WProp(Prop).b(4)
                    c.mInv = Inv
                    c.mLoop = False

                Case wxwire_c + 12
                    c = GetWire(m, CurrentNr, Expnr)
                    GetBytesM(5, Counter, b, True)
                    Prop = 5
                    c.BlID = m.BlockID
                    c.ModuleID = WProps.WProp(Prop).b(2)
                    c.Number = WProps.WProp(Prop).b(3)
                    c.ExpNumber = WProps.WProp(Prop).b(4)
                    c.mInv = Inv
                    c.mLoop = True

                ' Block wire (kind 0): the block id comes from byte 5 of the record rather than
                ' from the current module.
                Case wbwire
                    c = GetWire(m, CurrentNr, Expnr)
                    GetBytesM(6, Counter, b, True)
                    Prop = 6
                    c.ModuleID = WProps.WProp(Prop).b(2)
                    c.Number = WProps.WProp(Prop).b(3)
                    c.BlID = WProps.WProp(Prop).b(5)
                    c.mInv = Inv
                    c.mLoop = False

                Case wbwire_c + 12
                    c = GetWire(m, CurrentNr, Expnr)
                    GetBytesM(6, Counter, b, True)
                    Prop = 6
                    c.ModuleID = WProps.WProp(Prop).b(2)
                    c.Number = WProps.WProp(Prop).b(3)
                    c.BlID = WProps.WProp(Prop).b(5)
                    c.mInv = Inv
                    c.mLoop = True

                ' Expanded block wire: carries both the expansion index (byte 4) and the block id
                ' (byte 5).
                Case wxbwire_c
                    c = GetWire(m, CurrentNr, Expnr)
                    GetBytesM(7, Counter, b, True)
                    Prop = 7
                    c.ModuleID = WProps.WProp(Prop).b(2)
                    c.Number = WProps.WProp(Prop).b(3)
                    c.ExpNumber = WProps.WProp(Prop).b(4)
                    c.BlID = WProps.WProp(Prop).b(5)
                    c.mInv = Inv
                    c.mLoop = False

                Case wxbwire_c + 12
                    c = GetWire(m, CurrentNr, Expnr)
                    GetBytesM(7, Counter, b, True)
                    Prop = 7
                    c.ModuleID = WProps.WProp(Prop).b(2)
                    c.Number = WProps.WProp(Prop).b(3)
                    c.ExpNumber = WProps.WProp(Prop).b(4)
                    c.BlID = WProps.WProp(Prop).b(5)
                    c.mInv = Inv
                    c.mLoop = True

                ' Integer constant: bytes 2-3 hold a signed 16-bit value, e.g. 0, 5 gives 5 with
                ' ByteOrder 0; FixType 1 marks the connection as a fixed value.
                Case WFIXI
                    c = GetWire(m, CurrentNr, Expnr)
                    GetBytesM(8, Counter, b, True)
                    Prop = 8
                    c.FixType = 1
                    c.mLoop = False
                    c.mInv = Inv
                    DataType = WProps.WProp(Prop).b(2)
                    DataPlace = WProps.WProp(Prop).b(3)
                    valueSh = Conv2Short(DataType, DataPlace, ByteOrder)
                    c.Value = valueSh

                ' Expansion count: two bytes into buffer WFix, byte 1 being how many expanded
                ' connections follow; SetExp moves to the next expandable connection and sets
                ' Expnr for the GetWire calls that follow.
                Case WNUM 'FIX Follow Exp-Nr
                    GetBytesM(WFix, Counter, b, False)
                    MaxExp = WProps.WProp(WFix).b(1)
                    SetExp(m, CurrentNr, Expnr, MaxExp)
                    [type] = 0

                ' Logic constant: byte 2 equal to 1 gives True, any other value False.
                Case WFIXL
                    c = GetWire(m, CurrentNr, Expnr)
                    GetBytesM(10, Counter, b, True)
                    Prop = 10
                    c.FixType = 1
                    c.mLoop = False
                    c.mInv = Inv
                    DataType = WProps.WProp(Prop).b(2)
                    If DataType = 1 Then c.Value = True Else c.Value = False

                ' Real constant: bytes 2 to 5 form the Single.
                Case WFIXR
                    c = GetWire(m, CurrentNr, Expnr)
                    GetBytesM(9, Counter, b, True)
                    Prop = 9
                    c.FixType = 1
                    c.mLoop = False
                    c.mInv = Inv
                    DataType = WProps.WProp(Prop).b(2)
                    DataPlace = WProps.WProp(Prop).b(3)
                    DataType2 = WProps.WProp(Prop).b(4)
                    ModuleID = WProps.WProp(Prop).b(5)
                    value = Conv2R4(DataType, DataPlace, DataType2, ModuleID, ByteOrder)
                    c.Value = value

                ' Text constant: buffer 12 holds the text from byte 1 up to its zero terminator.
                Case WTXT
                    c = GetWire(m, CurrentNr, Expnr)
                    GetBytesM(12, Counter, b, False)
                    Prop = 12
                    c.FixType = 1
                    c.mLoop = False
                    c.mInv = Inv
                    Text = GetText(WProps.WProp(Prop).b, 1)
                    c.Value = Text

                ' Unconnected and output records are consumed so Counter moves past them; their
                ' contents are not used.
                Case wnc
                    GetBytesM(13, Counter, b, True)

                Case wout
                    GetBytesM(14, Counter, b, True)

                Case wpad
                    Stop
                Case Else
            End Select
        Loop
        Return m
    End Function


    ''' <summary>
    ''' Fills the SigStr table that maps a module function type (header byte 2) to its name for
    ''' types 0 to 182; several types share a name (78, 79, 86 and 87 are all "samp") and "0" marks
    ''' a type with no name.
    ''' </summary>
    Public Sub InitTexts()
        On Error Resume Next
        SigStr(0) = "0" 'Not Defined
        SigStr(1) = "0" 'Not Defined
        SigStr(2) = "0" 'Not Defined
        SigStr(3) = "0" 'Not Defined
        SigStr(4) = "0" 'Not Defined
        SigStr(5) = "0" 'Not Defined
        SigStr(6) = "0" 'Not Defined
        SigStr(7) = "0" 'Not Defined
        SigStr(8) = "0" 'Not Defined
        SigStr(9) = "cycle"
        SigStr(10) = "ai"
        SigStr(11) = "ao"
        SigStr(12) = "di"
        SigStr(13) = "do_"
        SigStr(14) = "or_" 'Wire or
        SigStr(15) = "or_"
        SigStr(16) = "and_"
        SigStr(17) = "xor"
        SigStr(18) = "sr_"
        SigStr(19) = "trigg"
        SigStr(20) = "ldel"
        SigStr(21) = "don"
        SigStr(22) = "lpar"
        SigStr(23) = "sum"
        SigStr(24) = "isum"
        SigStr(25) = "mul"
        SigStr(26) = "imul"
        SigStr(27) = "div"
        SigStr(28) = "idiv"
        SigStr(29) = "scal"
        SigStr(30) = "sqrt"
        SigStr(31) = "ln"
        SigStr(32) = "exp"
        SigStr(33) = "fgen"
        SigStr(34) = "ri"
        SigStr(35) = "ir"
        SigStr(36) = "abs"
        SigStr(37) = "sin"
        SigStr(38) = "cos"
        SigStr(39) = "tan"
        SigStr(40) = "count"
        SigStr(41) = "int_"
        SigStr(42) = "filt"
        SigStr(43) = "gain"
        SigStr(44) = "rdel"
        SigStr(45) = "idel"
        SigStr(46) = "mdel"
        SigStr(47) = "dlim"
        SigStr(48) = "hyst"
        SigStr(49) = "ramp"
        SigStr(50) = "id_"
        SigStr(51) = "clock"
        SigStr(52) = "rspac"
        SigStr(53) = "spac"
        SigStr(54) = "mux"
        SigStr(55) = "imux"
        SigStr(56) = "lmux"
        SigStr(57) = "dmux"
        SigStr(58) = "idmux"
        SigStr(59) = "ldmux"
        SigStr(60) = "sw"
        SigStr(61) = "isw"
        SigStr(62) = "lsw"
        SigStr(63) = "zero" 'Not Defined
        SigStr(64) = "cmp_"
        SigStr(65) = "icmp"
        SigStr(66) = "mcmp"
        SigStr(67) = "imcmp"
        SigStr(68) = "ipar"
        SigStr(69) = "rpar"
        SigStr(70) = "date"
        SigStr(71) = "time"
        SigStr(72) = "slist"
        SigStr(73) = "rslist"
        SigStr(74) = "pfq"
        SigStr(75) = "plt"
        SigStr(76) = "pset"
        SigStr(77) = "chsum"
        SigStr(78) = "samp"
        SigStr(79) = "samp"
        SigStr(80) = "lenc"
        SigStr(81) = "ctrl"
        SigStr(82) = "txtpac"
        SigStr(83) = "evprint" ' AWLText 
        SigStr(84) = "sbit" ' AWLText 
        SigStr(85) = "trigg" ' AWLText
        SigStr(86) = "samp"
        SigStr(87) = "samp"
        SigStr(88) = "gain"
        SigStr(89) = "print"
        SigStr(90) = "print"
        SigStr(91) = "print"
        SigStr(92) = "tprint"
        SigStr(93) = "datepr"
        SigStr(94) = "lkey"
        SigStr(95) = "ikey"
        SigStr(96) = "ikey"
        SigStr(97) = "vollpr"
        SigStr(98) = "0" 'Not defined real time text
        SigStr(99) = "xycom"
        SigStr(100) = "stregx2" 'Module List program + os time polog only
        SigStr(101) = "stregx"
        SigStr(102) = "0" 'Not Defined
        SigStr(103) = "0" 'Not Defined
        SigStr(104) = "0" 'Not Defined
        SigStr(105) = "0" 'Not Defined
        SigStr(106) = "li"
        SigStr(107) = "il"
        SigStr(108) = "0" 'Not Defined
        SigStr(109) = "movpac"
        SigStr(110) = "0" 'Not Defined
        SigStr(111) = "cai"
        SigStr(112) = "cao"
        SigStr(113) = "cdi"
        SigStr(114) = "cdo"
        SigStr(115) = "pdi"
        SigStr(116) = "pdo"
        SigStr(117) = "ma"
        SigStr(118) = "and_"
        SigStr(119) = "or_"
        SigStr(120) = "xor"
        SigStr(121) = "trigg"
        SigStr(122) = "samp"
        SigStr(123) = "samp"
        SigStr(124) = "samp"
        SigStr(125) = "samp"
        SigStr(126) = "riscal"
        SigStr(127) = "irscal"
        SigStr(128) = "pulse"
        SigStr(129) = "donxor"
        SigStr(130) = "txtprint"
        SigStr(131) = "queue" 'Not basic module, savecalculated
        SigStr(132) = "sr_"
        SigStr(133) = "0"
        SigStr(134) = "0"
        SigStr(135) = "0"
        SigStr(136) = "filt2"
        SigStr(137) = "larm"
        SigStr(138) = "0"
        SigStr(139) = "mdel"
        SigStr(140) = "doff"
        SigStr(141) = "donoff"
        SigStr(142) = "ibcd"
        SigStr(143) = "bcdi"
        SigStr(144) = "ma2"
        SigStr(145) = "imdel2"
        SigStr(146) = "idlim"
        SigStr(147) = "iid "
        SigStr(148) = "wd"
        SigStr(149) = "spc"
        SigStr(150) = "dservo"
        SigStr(151) = "pid"
        SigStr(152) = "sramp"
        SigStr(153) = "sinit"
        SigStr(154) = "slim"
        SigStr(155) = "0"
        SigStr(156) = "0"
        SigStr(157) = "scan"
        SigStr(158) = "mri"
        SigStr(159) = "mir"
        SigStr(160) = "mriscal"
        SigStr(161) = "mirscal"
        SigStr(162) = "slisti"
        SigStr(163) = "rslisti"
        SigStr(164) = "stime"
        SigStr(165) = "vorder"
        SigStr(166) = "ait"
        SigStr(167) = "aipt"
        SigStr(168) = "aipk"
        SigStr(169) = "dopwm"
        SigStr(170) = "aim"
        SigStr(171) = "combin"
        SigStr(172) = "public"
        SigStr(173) = "dit"
        SigStr(174) = "fgen2"
        SigStr(175) = "mbi"
        SigStr(176) = "mib"
        SigStr(177) = "mread"
        SigStr(178) = "mwrite"
        SigStr(179) = "sread"
        SigStr(180) = "iosts"
        SigStr(181) = "siox"
        SigStr(182) = "0"
    End Sub


    ''' <summary>
    ''' Decodes the connection records of b into the existing module c, starting at byte 0 with its
    ''' own cursor ps and expansion count ex, both starting at 0. Unlike GetModuleFromSREC, headers
    ''' are only skipped, reals use ByteOrder 0, integers go through conv2pcShort, and pad and
    ''' unknown bytes are stepped over one at a time.
    ''' </summary>
    Public Sub DecodeModule(ByRef b() As Byte, ByRef c As cModule)
        Dim ps, ex As Integer

        ' A runtime error jumps to L0, whose Resume Next continues at the statement after the one
        ' that failed, so decoding carries on.
        On Error GoTo L0
        Dim Counter As Integer
        Dim q As cWire
        Dim [type] As Integer
        Dim DataType, DataPlace, DataType2, ModuleID As Byte
        Dim Prop As Short
        Dim value As Single
        Dim valueSh As Short
        Dim text As String

        Counter = 0

        Do While Not Counter > UBound(b)
            Dim Inv As Boolean
            If b(Counter) > 127 Then Inv = True Else Inv = False

            Select Case (b(Counter) And 127)
                ' Header bytes are copied into buffer 1 and ignored; c is already the target
                ' module.
                Case WMX, WMXC
                    GetBytesM(1, Counter, b, False)
                    [type] = 0

                Case wwire
                    q = GetWire(c, ps, ex)
                    GetBytesM(4, Counter, b, True)
                    Prop = 4
                    q.BlID = c.BlockID
                    q.ModuleID = WProps.WProp(Prop).b(2)
                    q.Number = WProps.WProp(Prop).b(3)
                    q.mInv = Inv

                Case wwire_c + 12
                    q = GetWire(c, ps, ex)
                    GetBytesM(4, Counter, b, True)
                    Prop = 4
                    q.BlID = c.BlockID
                    q.ModuleID = WProps.WProp(Prop).b(2)
                    q.Number = WProps.WProp(Prop).b(3)
                    q.mInv = Inv
                    q.mLoop = True

                Case wxwire
                    q = GetWire(c, ps, ex)
                    GetBytesM(5, Counter, b, True)
                    Prop = 5
                    q.BlID = c.BlockID
                    q.ModuleID = WProps.WProp(Prop).b(2)
                    q.Number = WProps.WProp(Prop).b(3)
                    q.ExpNumber = WProps.WProp(Prop).b(4)
                    q.mInv = Inv
                    q.mLoop = False

                Case wxwire_c + 12
                    q = GetWire(c, ps, ex)
                    GetBytesM(5, Counter, b, True)
                    Prop = 5
                    q.BlID = c.BlockID
                    q.ModuleID = WProps.WProp(Prop).b(2)
                    q.Number = WProps.WProp(Prop).b(3)
                    q.ExpNumber = WProps.WProp(Prop).b(4)
                    q.mInv = Inv
                    q.mLoop = True

                Case wbwire
                    q = GetWire(c, ps, ex)
                    GetBytesM(6, Counter, b, True)
                    Prop = 6
                    q.ModuleID = WProps.WProp(Prop).b(2)
                    q.Number = WProps.WProp(Prop).b(3)
                    q.BlID = WProps.WProp(Prop).b(5)
                    q.mInv = Inv
                    q.mLoop = False

                Case wbwire_c + 12
                    q = GetWire(c, ps, ex)
                    GetBytesM(6, Counter, b, True)
                    Prop = 6
                    q.ModuleID = WProps.WProp(Prop).b(2)
                    q.Number = WProps.WProp(Prop).b(3)
                    q.BlID = WProps.WProp(Prop).b(5)
                    q.mInv = Inv
                    q.mLoop = True

                Case wxbwire_c
                    q = GetWire(c, ps, ex)
                    GetBytesM(7, Counter, b, True)
                    Prop = 7
                    q.ModuleID = WProps.WProp(Prop).b(2)
                    q.Number = WProps.WProp(Prop).b(3)
                    q.ExpNumber = WProps.WProp(Prop).b(4)
                    q.BlID = WProps.WProp(Prop).b(5)
                    q.mInv = Inv
                    q.mLoop = False

                Case wxbwire_c + 12
                    q = GetWire(c, ps, ex)
                    GetBytesM(7, Counter, b, True)
                    Prop = 7
                    q.ModuleID = WProps.WProp(Prop).b(2)
                    q.Number = WProps.WProp(Prop).b(3)
                    q.ExpNumber = WProps.WProp(Prop).b(4)
                    q.BlID = WProps.WProp(Prop).b(5)
                    q.mInv = Inv
                    q.mLoop = True

                Case WFIXI
                    q = GetWire(c, ps, ex)
                    GetBytesM(8, Counter, b, True)
                    Prop = 8
                    q.FixType = 1
                    q.mLoop = False
                    q.mInv = Inv
                    DataType = WProps.WProp(Prop).b(2)
                    DataPlace = WProps.WProp(Prop).b(3)
                    valueSh = conv2pcShort(DataType, DataPlace)
                    q.Value = valueSh

                ' Expansion count as in GetModuleFromSREC: byte 1 tells SetExp how many expansions
                ' follow.
                Case WNUM
                    GetBytesM(WFix, Counter, b, False)
                    Dim ex1 As Integer = WProps.WProp(WFix).b(1)
                    SetExp(c, ps, ex, ex1)
                    [type] = 0

                Case WFIXL
                    q = GetWire(c, ps, ex)
                    GetBytesM(10, Counter, b, True)
                    Prop = 10
                    q.FixType = 1
                    q.mLoop = False
                    q.mInv = Inv
                    DataType = WProps.WProp(Prop).b(2)
                    If DataType = 1 Then
                        q.Value = True
                    Else
                        q.Value = False
                    End If

                Case WFIXR
                    q = GetWire(c, ps, ex)
                    GetBytesM(9, Counter, b, True)
                    Prop = 9
                    q.FixType = 1
                    q.mLoop = False
                    q.mInv = Inv
                    DataType = WProps.WProp(Prop).b(2)
                    DataPlace = WProps.WProp(Prop).b(3)
                    DataType2 = WProps.WProp(Prop).b(4)
                    ModuleID = WProps.WProp(Prop).b(5)
                    ' Reals here are read with ByteOrder 0, that is through conv2pcI.
                    value = Conv2R4(DataType, DataPlace, DataType2, _
                        ModuleID, 0)
                    q.Value = value

                Case WTXT
                    q = GetWire(c, ps, ex)
                    GetBytesM(12, Counter, b, False)
                    Prop = 12
                    q.FixType = 1
                    q.mLoop = False
                    q.mInv = Inv
                    text = GetText(WProps.WProp(Prop).b, 1)
                    q.Value = text

                Case wnc
                    GetBytesM(13, Counter, b, True)

                Case wout
                    GetBytesM(14, Counter, b, True)

                ' Pad bytes carry no data and are stepped over one at a time.
                Case wpad
                    Counter = Counter + 1

                Case Else
                    Counter = Counter + 1
            End Select
        Loop

        Exit Sub
L0:
        Resume Next
    End Sub

    ''' <summary>
    ''' Collects bytes from pos up to, not including, the first zero byte or the end of b, each
    ''' turned into one character by Chr; e.g. {12, 65, 66, 0} from pos 1 gives "AB", and a zero at
    ''' pos gives an empty string.
    ''' </summary>
    Public Function GetText(ByRef b() As Byte, ByVal pos As Integer) As String
        On Error Resume Next
        GetText = ""
        Do While pos <= UBound(b) AndAlso b(pos) <> 0
            GetText = GetText & Chr(b(pos))
            pos = pos + 1
        Loop
    End Function

    ''' <summary>
    ''' Counts the same bytes GetText would collect; the result is 0 when b(pos) is zero or pos is
    ''' past the end, since the function value starts at 0.
    ''' </summary>
    Public Function GetTextLen(ByRef b() As Byte, ByVal pos As Integer) As Integer
        On Error Resume Next
        Do While pos <= UBound(b) AndAlso b(pos) <> 0
            GetTextLen = GetTextLen + 1
            pos = pos + 1
        Loop
    End Function

    ''' <summary>
    ''' Big-endian pair: (1, 2) gives 1*256+2 = 258.
    ''' </summary>
    Public Function GetUShort(ByVal b1 As Byte, ByVal b2 As Byte) As Integer
        On Error Resume Next
        GetUShort = b1 * 256
        GetUShort = GetUShort + b2
    End Function
    ''' <summary>
    ''' Little-endian pair: (1, 2) gives 2*256+1 = 513.
    ''' </summary>
    Public Function GetUShortLE(ByVal b1 As Byte, ByVal b2 As Byte) As Integer
        On Error Resume Next
        GetUShortLE = b2 * 256
        GetUShortLE = GetUShortLE + b1
    End Function

    ''' <summary>
    ''' Returns the cWire for the next connection of module c and advances the caller's cursor in
    ''' CurrentNr and Expnr. While Expnr is above zero the call makes another expansion of
    ''' connection CurrentNr instead of moving on; otherwise it steps CurrentNr through the 1-based
    ''' collection c.c, skipping entries whose mtype is 2, and attaches a new cWire to the first
    ''' other entry. It returns Nothing when no such entry is left.
    ''' </summary>
    Public Function GetWire(ByRef c As cModule, ByRef CurrentNr As Integer, ByRef Expnr As Integer) As cWire
        On Error Resume Next

        Dim q As dWire
        Dim n As cWire
        If Expnr > 0 Then 'the actual number is an expanded number
            q = c.c(CurrentNr)
            ' Suffixes count up: with ExpandNr 3 and Expnr 3, the decrements leave 2, 1, 0, giving
            ' names Text.1, Text.2, Text.3.
            Expnr = Expnr - 1
            n = New cWire
            n.Text = q.Text & "." & CStr(q.ExpandNr - Expnr)
            n.DataType = q.mDataType
            n.mtype = q.mtype
            q.cExpand.Add(n)
            GetWire = Nothing : GetWire = n
        Else
            Dim Be As Boolean = True
            Do While CurrentNr < c.c.Count And Be
                CurrentNr = CurrentNr + 1
                Be = True
                q = Nothing
                q = c.c(CurrentNr)

                ' Entries of mtype 2 are passed over here; SetExp builds their expansions instead.
                If (q.mtype <> 2) Then


                    n = New cWire
                    n.DataType = q.mDataType
                    n.mtype = q.mtype
                    n.Text = q.Text
                    ' Replaces any wire already attached, so decoding the same module again leaves
                    ' only the latest wires.
                    q.cWire_Renamed = Nothing
                    q.cWire_Renamed = n : GetWire = Nothing : GetWire = n
                    Exit Do
                End If
            Loop
        End If

    End Function

    Function GetWireNew(ByRef c As cModule, ByRef CurrentNr As Integer) As cWire
    End Function

    ''' <summary>
    ''' Must run before any decoding: fills SigStr through InitTexts and allocates the WProps
    ''' buffers 0 to 100 that GetBytesM and DecodeModHEAD write into. Only indices given a size get
    ''' a byte array; 0, 11 and 17 to 100 stay without one.
    ''' </summary>
    Public Sub InitWprops()
        On Error Resume Next
        InitTexts()
        WProps.NR = WTXT
        ReDim Preserve WProps.WProp(WProps.NR)


        'set property Values
        WProps.WProp(1).code = WReal
        ' Header buffer, 10 bytes, read by DecodeModHEAD at offsets 1 to 5.
        WProps.WProp(1).Size_Renamed = 10
        WProps.WProp(2).code = wint
        WProps.WProp(2).Size_Renamed = 2
        WProps.WProp(3).code = wlog
        WProps.WProp(3).Size_Renamed = 8
        WProps.WProp(4).code = WTXT2
        WProps.WProp(4).Size_Renamed = 8
        WProps.WProp(5).code = WOUT2
        WProps.WProp(5).Size_Renamed = 10
        WProps.WProp(6).code = WExec
        WProps.WProp(6).Size_Renamed = 10
        WProps.WProp(7).code = WCond
        WProps.WProp(7).Size_Renamed = 10
        WProps.WProp(8).code = WMax
        WProps.WProp(8).Size_Renamed = 8
        WProps.WProp(9).code = SW_WFIXR
        WProps.WProp(9).Size_Renamed = 10
        WProps.WProp(10).code = SW_WFIXL
        WProps.WProp(10).Size_Renamed = 8
        WProps.WProp(12).code = SW_WTXT
        ' Text buffer of 42 bytes; GetBytesM sizes text records by their terminator instead of
        ' this value.
        WProps.WProp(12).Size_Renamed = 42
        WProps.WProp(13).code = SW_WNC
        WProps.WProp(13).Size_Renamed = 6
        WProps.WProp(14).code = SW_WOUT
        WProps.WProp(14).Size_Renamed = 6
        WProps.WProp(15).code = 15
        WProps.WProp(15).Size_Renamed = 6
        WProps.WProp(16).code = WFix
        ' Expansion-count record: the kind byte plus the count.
        WProps.WProp(16).Size_Renamed = 2

        'initialize data 
        Dim k As Integer
        ' ReDim without Preserve gives each buffer a fresh zeroed array, so calling this again
        ' clears earlier contents.
        For k = 1 To WProps.NR
            If WProps.WProp(k).Size_Renamed > 0 Then
                ReDim WProps.WProp(k).b(0 To WProps.WProp(k).Size_Renamed - 1)
            End If
        Next k
    End Sub

    Public Sub NextProp(ByRef b() As Byte, ByRef Counter As Integer)
    End Sub

    ''' <summary>
    ''' Moves CurrentNumber to the next connection that is either not of mtype 2 or is expandable,
    ''' and records MaxExp as its expansion count. For another mtype, Expnr stays at MaxExp so the
    ''' next MaxExp GetWire calls build the expansions one at a time; for an expandable mtype-2
    ''' connection all expansions are built here and Expnr ends at 0, so GetWire moves on to the
    ''' next connection.
    ''' </summary>
    Public Sub SetExp(ByRef c As cModule, ByRef CurrentNumber As Integer, _
                      ByRef Expnr As Integer, ByRef MaxExp As Integer)
        On Error Resume Next
        Dim q As dWire
        Dim p As cWire
        Dim i As Integer

        Dim Be As Boolean = True
        Do While CurrentNumber < c.c.Count And Be
            CurrentNumber = CurrentNumber + 1
            Be = True
            q = Nothing
            q = c.c(CurrentNumber)

            ' The loop stops at this entry unless it is a non-expandable mtype-2 connection.
            If Not (q.mtype = 2 And Not q.Expandable) Then
                Be = False
            End If
        Loop

        q.ExpandNr = MaxExp
        Expnr = MaxExp
        If q.mtype <> 2 Then Exit Sub
        p = Nothing
        p = New cWire
        ' For example MaxExp 3 on connection "x" adds x.1, x.2 and x.3; MaxExp 0 adds none and
        ' leaves Expnr at 0.
        For i = 1 To MaxExp
            p = Nothing
            p = New cWire
            p.Text = q.Text & "." & CStr(i)
            p.mtype = q.mtype
            p.DataType = q.mDataType
            q.cExpand.Add(p)
            Expnr = 0
        Next i

    End Sub

    Public Sub Winit()

    End Sub

    ''' <summary>
    ''' Copies one record from b at Counter into WProps buffer Scode and moves Counter past it. The
    ''' length is the buffer's Size_Renamed, or with CalcRtVal that size minus (4 - a), where a is
    ''' byte 1 of the record rounded up to even; text records (SW_WTXT) take their length from the
    ''' zero-terminated text instead.
    ''' </summary>
    Public Sub GetBytesM(ByVal Scode As Short, ByRef Counter As Integer, ByRef b() As Byte,
                          ByVal CalcRtVal As Boolean)
        On Error Resume Next
        Dim i As Integer
        Dim Add, m As Byte
        Dim ble As Integer
        If CalcRtVal Then
            ' Worked values for an 8-byte record: byte 1 = 0 copies 4 bytes, 1 or 2 copy 6, and 3
            ' or 4 copy 8.
            Add = b(Counter + 1) 'Bit 1/2 Addresse gerade/ungerade
            If (Add And 1) Then Add = Add + 1
            m = 4 - Add
            ble = WProps.WProp(Scode).Size_Renamed - m
        Else
            ble = WProps.WProp(Scode).Size_Renamed
        End If
        ' Text length is the kind byte, the text and its terminator, rounded up to even: "abc"
        ' gives 3 + 2 = 5, rounded to 6.
        If Scode = SW_WTXT Then
            Dim l As Integer
            l = GetTextLen(b, Counter + 1)
            ble = l + 2
            If ble And 1 Then ble = ble + 1
        End If


        ' Counter ends on the first byte of the next record.
        For i = 0 To ble - 1
            WProps.WProp(Scode).b(i) = b(Counter)
            Counter = Counter + 1
        Next i
    End Sub
End Module
