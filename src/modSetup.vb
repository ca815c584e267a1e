' Holds the shared data for editing a unit's settings: caption strings, lists of selectable
' text/code pairs, numeric limits, and the Modbus/TCP master record mtcp_set. InitSetups fills
' TextString and Tabs. The Init*Setup routines then each build a cSetup group (serial, network,
' clock) whose rows name a caption index, a data type, and a table or limit index, and add it to
' the unit's colSetups. FillCombo, FillComboV, GetTabText and CheckValueSetup only read Tabs, so
' InitSetups must run before them. DecodeMODBUSTCP parses a unit's byte file into mtcp_set, and
' CreateEditStringMTCP turns that record into a carriage-return separated text block.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module modSetup
	''' <summary>
	''' One setup row: a caption index, a data type code and a table number, written by the private
	''' AddSetup into sp.
	''' </summary>
	Structure typSetup
		Dim Text As Integer
		Dim DataType As Integer
		Dim Table As Integer
	End Structure
	''' <summary>
	''' One selectable choice: Text is what a combo box shows and Value is the integer code stored
	''' for it. GetTabText maps a code back to its text.
	''' </summary>
	Structure typSetupValue
		Dim Text As String
		Dim Value As Integer
	End Structure
	''' <summary>
	''' A growable list of setup rows, where Nr is meant as the count and Setup holds the rows.
	''' </summary>
	Structure typSetups
		Dim Nr As Integer
		Dim Setup() As typSetup
	End Structure
	''' <summary>
	''' An inclusive numeric range. CheckValueSetup rejects only values below lMin or above lmax, so
	''' a range of 10 to 100 accepts both 10 and 100.
	''' </summary>
	Structure typValueTabDef
		Dim lMin As Integer
		Dim lmax As Integer
	End Structure
	''' <summary>
	''' A choice list. Nr, not the array bound, sets how many Values entries are read: FillCombo and
	''' GetTabText loop 0 To Nr - 1, so a table left at Nr 0 gives an empty list instead of an
	''' error.
	''' </summary>
	Structure typTab
		Dim Nr As Integer
		Dim Values() As typSetupValue
	End Structure
	''' <summary>
	''' One group of tables. Tabell holds the choice lists, indexed by table number, and Limits
	''' holds the numeric ranges, indexed by limit number. Both arrays are sized by the
	''' InitTxtTables routines.
	''' </summary>
	Structure typTabs
		Dim Nr As Integer
		Dim NrValueTab As Integer
		Dim Tabell() As typTab
		Dim Limits() As typValueTabDef
	End Structure
	''' <summary>
	''' Data type codes, passed as LTYPE to CheckValueSetup and as the second argument of
	''' cSetup.AddSetup. Only sINT, sBASE_TIM and sIP are checked there. Any other code makes
	''' CheckValueSetup return its default False and leave Text untouched.
	''' </summary>
	Public Const sINT As Integer = 0
	Public Const stxt As Integer = 1
	Public Const sINFO As Integer = 2
	Public Const sHOLE As Integer = 3

    Public Const sPGM_WIRE As Integer = 4
    Public Const sSP_FLOAT As Integer = 5

    Public Const sECODE As Integer = 6

    Public Const sBASE_TIM As Integer = 7
    Public Const sIP As Integer = 8
    ''' <summary>
    ''' Each InitTxtTables routine does ReDim Tabell(SET_TABS_MAX), giving slots 0 to 14, so table
    ''' numbers above 14 cannot be used. FLOWCONTROL at 13 is the highest one filled.
    ''' </summary>
    Public Const SET_TABS_MAX As Integer = 14
    ''' <summary>
    ''' Table numbers inside Tabs(TAB_SP).Tabell. Serial rows with data type 1 pass them as the
    ''' third AddSetup argument, either by name or as literals (1 YESNO, 6 PARITY, 7 BAUD, 8
    ''' STOPBITS, 9 WIRING).
    ''' </summary>
    Public Const SET_TXTTAB_YESNO As Integer = 1
    Public Const SET_TXTTAB_PARITY As Integer = 6
    Public Const SET_TXTTAB_BAUD As Integer = 7
    Public Const SET_TXTTAB_STOPBITS As Integer = 8
    Public Const SET_TXTTAB_WIRING As Integer = 9
    Public Const SET_TXTTAB_PROTOCOL As Integer = 10
    Public Const SET_TXTTAB_CHECKSUM As Integer = 11
    Public Const SET_TXTTAB_SIOXBAUDRATE As Integer = 12
    Public Const SET_TXTTAB_FLOWCONTROL As Integer = 13

    ''' <summary>
    ''' Indexes Tabs(TAB_MSET).Tabell. It has the same value as SET_TXTTAB_YESNO but lives in a
    ''' different group, so the two never collide.
    ''' </summary>
    Public Const SET_TXTTAB_MFUNC As Integer = 1

    ''' <summary>
    ''' Row identifiers passed as the fourth argument of the serial AddSetup calls, laid out as port
    ''' 1, port 2, port 3, then SIOX. The two master timeouts sit after the port 3 block at 53 and
    ''' 54.
    ''' </summary>
    Public Const SET_BAUDRATE1 As Integer = 31
    Public Const SET_DATABITS1 As Integer = 32
    Public Const SET_STOPBITS1 As Integer = 33
    Public Const SET_PARITY1 As Integer = 34
    Public Const SET_BAUDRATE2 As Integer = 35
    Public Const SET_DATABITS2 As Integer = 36
    Public Const SET_STOPBITS2 As Integer = 37
    Public Const SET_PARITY2 As Integer = 38
    Public Const SET_WIRING2 As Integer = 39
    Public Const SET_PROTOCOL2 As Integer = 40
    Public Const SET_NODENUMBER2 As Integer = 41
    Public Const SET_USEDASMASTER2 As Integer = 42
    Public Const SET_CHECKSUM2 As Integer = 43
    Public Const SET_BAUDRATE3 As Integer = 44
    Public Const SET_DATABITS3 As Integer = 45
    Public Const SET_STOPBITS3 As Integer = 46
    Public Const SET_PARITY3 As Integer = 47
    Public Const SET_WIRING3 As Integer = 48
    Public Const SET_PROTOCOL3 As Integer = 49
    Public Const SET_NODENUMBER3 As Integer = 50
    Public Const SET_USEDASMASTER3 As Integer = 51
    Public Const SET_CHECKSUM3 As Integer = 52
    Public Const SET_MASTERTIMEOUT2 As Integer = 53
    Public Const SET_MASTERTIMEOUT3 As Integer = 54
    Public Const SET_SIOXUSED As Integer = 55
    Public Const SET_SIOXBAUDRATE As Integer = 56
    Public Const SET_SIOXTERMINALUSED As Integer = 57
    Public Const SETUP_PAR_MASTERTIMEOUT3 As Short = 54
    Public Const SETUP_CAN_START As Short = 59
    Public Const SET_SP As Integer = 0
    Public Const NSP As Integer = 59
    ''' <summary>
    ''' Next free slot in sp.Setup for the private AddSetup. Each call advances it by one, and
    ''' nothing in this module resets it.
    ''' </summary>
    Dim Counter As Integer
    Public Setups As typSetups
    Public gSETUPVECT(10) As Integer
    Public Settings_SP(100) As Integer
    Dim sp As typSetups

    ''' <summary>
    ''' Indexes into Tabs. InitSetups sizes Tabs as 0 to SET_BAUDRATE1 - 1 (0 to 30), so 1 to 5 fit
    ''' and slot 0 is left unfilled here.
    ''' </summary>
    Public Const TAB_SP As Integer = 1
    Public Const TAB_CL As Integer = 2
    Public Const TAB_NET As Integer = 3
    Public Const TAB_IO As Integer = 4
    Public Const TAB_MSET As Integer = 5

    Public NrOfTabs As Integer
    Public Tabs() As typTabs
    Public TextString() As String

    '//-----------  Password File -----------------------------


    Public Const SP_FILE As Integer = 1536
    Public Const CL_FILE As Integer = 1538
    Public Const NET_FILE As Integer = 1621

    Public Const PAC_FILE As Integer = 1539

    Public Const PASSWORDFILE As Integer = 1570
    Public Const USERCONFILE As Integer = 1623
    Public Const PWCONFILE As Integer = 1624
    Public Const USERSLIPFILE As Integer = 1625
    Public Const PWSLIPFILE As Integer = 1626
    ''' <summary>
    ''' The decoders find a unit file under the key "R" &amp; FileNr, so file number 1632 would be
    ''' looked up as "R1632" in colFiles.
    ''' </summary>
    Public Const MODBUSTCPFILE As Integer = 1632
    Public Const UCONFFILE As Integer = 1633
    Public Const MODELLIST_FILE As Integer = 1792
    Public Const MODEL_VARFILE As Integer = 1793
    Public Const MODEL_REFFILE As Integer = 1794
    Public Const MODEL_OTHERFILE As Integer = 1795
    Public Const FIRMWARE_FILE As Integer = 2048

    '//----- M-SET -----
    Public Const NMSET_MAXQUERYS As Integer = 50
    ''' <summary>
    ''' One Modbus query slot. Host non-zero marks the slot as used in CreateEditStringMTCP, and ID
    ''' = 1 is written as "udp". After decoding, func can carry DataType * 256 added to the function
    ''' code.
    ''' </summary>
    Public Structure ds_mtcp_set_entry
        Dim Host As Byte
        Dim ID As Byte
        Dim func As Integer
        Dim DataType As Byte
        Dim PacNr As Byte
        Dim SigNr As Byte
        Dim Address As Integer
        Dim Nr As Short
        Dim time As Short
    End Structure

    ''' <summary>
    ''' The VBFixedArray attributes record the lengths (4, 8, 28 and 50 elements) but do not
    ''' allocate the arrays. Initialize must therefore run before any element is written, as
    ''' DecodeMODBUSTCP does.
    ''' </summary>
    Public Structure ds_mtcp_set
        Dim enable_master As Byte
        Dim enable_slave As Byte
        <VBFixedArray(3)> Dim SubNet() As Byte
        Dim port As Integer
        <VBFixedArray(7)> Dim StatusPac() As Byte
        Dim time As Integer
        Dim queryTimeUDP As Integer
        Dim TimeOutTimeUDP As Integer
        <VBFixedArray(27)> Dim Spare2() As Byte
        <VBFixedArray(NMSET_MAXQUERYS - 1)> Dim Entry() As ds_mtcp_set_entry

        ''' <summary>
        ''' Each ReDim creates a new zero-filled array and drops the old contents, so a decode that
        ''' follows always starts from zeros rather than from values left by an earlier file.
        ''' </summary>
        Public Sub Initialize()
            ReDim SubNet(3)
            ReDim StatusPac(7)
            ReDim Spare2(27)
            ReDim Entry(NMSET_MAXQUERYS - 1)
        End Sub
    End Structure

    ''' <summary>
    ''' Shared between the two Modbus routines: DecodeMODBUSTCP fills it and CreateEditStringMTCP
    ''' reads it. Building the edit string before any decode emits the structure's zero defaults, or
    ''' nothing where the arrays are still unallocated.
    ''' </summary>
    Public mtcp_set As ds_mtcp_set

    ''' <summary>
    ''' Builds the text form of mtcp_set. Every field is followed by Chr(13) alone, with no line
    ''' feed. The layout changes with GetModBusVersion: when it returns more than zero, two UDP
    ''' timing lines follow the time line, and each used entry gains a protocol line. Whatever reads
    ''' this block must expect the same version-dependent layout.
    ''' </summary>
    Function CreateEditStringMTCP() As String
        On Error Resume Next
        Dim str As String
        Dim i As Integer
        ' The block opens with the keyword "mset", and the two enable flags follow as "yes" for
        ' any non-zero byte and "no" for zero.
        str = "mset" & Chr(13)
        str = str & IIf(mtcp_set.enable_master <> 0, "yes", "no") & Chr(13)
        str = str & IIf(mtcp_set.enable_slave <> 0, "yes", "no") & Chr(13)
        str = str & mtcp_set.time & Chr(13)
        If GetModBusVersion() > 0 Then
            str = str & mtcp_set.queryTimeUDP & Chr(13)
            str = str & mtcp_set.TimeOutTimeUDP & Chr(13)
        End If

        ' Walks all 50 slots, matching NMSET_MAXQUERYS. An unused slot (Host 0) contributes only
        ' its "0" line. A used slot contributes six lines, or seven when the protocol line is
        ' added. For example, one used slot in version 0 gives 6 + 49 = 55 entry lines.
        For i = 1 To 50
            str = str & mtcp_set.Entry(i - 1).Host & Chr(13)
            If mtcp_set.Entry(i - 1).Host <> 0 Then
                If GetModBusVersion() > 0 Then
                    ' Only ID 1 is written as "udp". Every other ID value, including 0, is written
                    ' as "tcp".
                    If mtcp_set.Entry(i - 1).ID = 1 Then
                        str = str & "udp" & Chr(13)
                    Else
                        str = str & "tcp" & Chr(13)
                    End If
                End If
                ' func is written as the combined number built by DecodeMODBUSTCP. For example,
                ' function 3 with DataType 7 appears as 1795, the same value as the "03 Float2"
                ' choice in the MFUNC table.
                str = str & mtcp_set.Entry(i - 1).func & Chr(13)
                str = str & mtcp_set.Entry(i - 1).Address & Chr(13)
                str = str & mtcp_set.Entry(i - 1).Nr & Chr(13)
                str = str & mtcp_set.Entry(i - 1).PacNr & Chr(13)
                str = str & mtcp_set.Entry(i - 1).SigNr & Chr(13)
            End If
        Next i
        CreateEditStringMTCP = str
    End Function

	''' <summary>
	''' Writes one row at sp.Setup(Counter) and advances Counter. Errors are ignored, so an
	''' out-of-range Counter loses the row without any signal to the caller.
	''' </summary>
	Private Sub AddSetup(ByVal txt As Integer, ByVal DType As Integer, ByVal TableNr As Integer)
		On Error Resume Next
		sp.Setup(Counter).DataType = DType
		sp.Setup(Counter).Text = txt
		sp.Setup(Counter).Table = TableNr

		Counter = Counter + 1
	End Sub

	''' <summary>
	''' Validates one user-entered string against the limits of group SetupTab, limit index TabNr,
	''' according to data type LTYPE. It returns True when the value is acceptable. On rejection it
	''' returns False and puts a message in Text. Text is left unchanged on success and for
	''' unhandled types, so callers should read it only after a False result for sINT, sBASE_TIM or
	''' sIP.
	''' </summary>
	Public Function CheckValueSetup(ByVal SetupTab As Integer, ByVal TabNr As Integer, ByVal LTYPE As Integer, ByVal strValue As String, ByRef Text As String) As Boolean
        Dim cData As Integer
        Dim cText As String
        Dim Value As Object

        Dim Nr, i As Integer

        Dim Ip(3) As Integer
        ' Error trapping is switched on before the conversions, so a failed CInt sets Err instead
        ' of throwing. The integer branch relies on this when it tests Err.Number.
        On Error Resume Next
        Select Case LTYPE
            Case sINT, sBASE_TIM
                ' CInt accepts decimal text and rounds it, so "7.6" becomes 8 and is then checked
                ' against the range. Non-numeric text raises an error that the next test catches.
                cData = CInt(strValue)
                cText = "Value error. Range (" & CStr(Tabs(SetupTab).Limits(TabNr).lMin) & " - " & CStr(Tabs(SetupTab).Limits(TabNr).lmax) & ")"
                ' Example with Tabs(TAB_SP).Limits(1), which is 5 to 8: "9" fails the upper test
                ' and returns False with "Value error. Range (5 - 8)", while "5" passes both
                ' tests.
                If Err.Number <> 0 Or cData < Tabs(SetupTab).Limits(TabNr).lMin Then
                    CheckValueSetup = False
                    Text = cText
                ElseIf cData > Tabs(SetupTab).Limits(TabNr).lmax Then
                    CheckValueSetup = False
                    Text = cText
                Else
                    CheckValueSetup = True
                End If
            Case sIP
                cText = "Invalid IP-address."
                strValue = Trim(strValue)
                ' Split returns the parts between dots. UBound 3 means exactly four parts, so
                ' "10.0.0" (bound 2) and "10.0.0.1.5" (bound 4) are rejected before any part is
                ' converted.
                Value = Split(strValue, ".")
                Nr = UBound(Value)
                If Nr <> 3 Then
                    CheckValueSetup = False
                    Text = cText
                Else
                    ' Each octet is preset to -1. If CInt fails on an empty or non-numeric part,
                    ' the error is skipped and the assignment never happens, so -1 stays and trips
                    ' the below-zero test. "10..0.1" is rejected this way.
                    For i = 0 To 3
                        Ip(i) = -1
                    Next i
                    For i = 0 To 3
                        Ip(i) = CInt(Value(i))
                        If Ip(i) < 0 Or Ip(i) > 255 Then
                            CheckValueSetup = False
                            Text = cText
                            Exit Function
                        End If
                    Next i
                    CheckValueSetup = True
                End If
        End Select
	End Function

    ''' <summary>
    ''' Parses the unit's Modbus/TCP settings file into the shared mtcp_set. The file is fetched
    ''' from colFiles by key and copied to a byte array. The header fields, a 28-byte spare block
    ''' and 50 query entries are then read strictly in file order through a shared position
    ''' variable. Finally, each entry's DataType above 2 is folded into its func code.
    ''' </summary>
    Public Sub DecodeMODBUSTCP(ByRef ounit As cUnit, ByVal FileNr As Integer)
        Dim Bytes_Left, Nr_of_bytes, i As Integer
        Dim Rsp() As Byte
        Dim File As cFile

        ' The lookup runs before any error trap is set, so a failure inside Contains or Item
        ' reaches the caller. A missing key simply leaves File as Nothing and the routine returns.
        If ounit.colFiles.Contains("R" & FileNr) Then File = ounit.colFiles.Item("R" & FileNr)

        ' Resetting and then re-enabling Resume Next means that every later read error is skipped
        ' and decoding continues with the next field.
        On Error GoTo 0
        On Error Resume Next
        If File Is Nothing Then Exit Sub

        Rsp = VB6.CopyArray(File.ByteVect)
        ' The total length is passed to every reader as its bound, while Bytes_Left serves as the
        ' read position that all readers share.
        Nr_of_bytes = UBound(Rsp) + 1
        Bytes_Left = 1 'Position i byteArray

        ' Must come before the first array write, because the fixed-size fields are not allocated
        ' until Initialize runs.
        mtcp_set.Initialize()
        ' Each call reads the next field from the shared position, so the order of these calls is
        ' the file layout. Moving or removing one shifts every field after it.
        mtcp_set.enable_master = ssrvGetI1(Rsp, Bytes_Left, Nr_of_bytes)
        mtcp_set.enable_slave = ssrvGetI1(Rsp, Bytes_Left, Nr_of_bytes)
        mtcp_set.SubNet(0) = ssrvGetI1(Rsp, Bytes_Left, Nr_of_bytes)
        mtcp_set.SubNet(1) = ssrvGetI1(Rsp, Bytes_Left, Nr_of_bytes)
        mtcp_set.SubNet(2) = ssrvGetI1(Rsp, Bytes_Left, Nr_of_bytes)
        mtcp_set.SubNet(3) = ssrvGetI1(Rsp, Bytes_Left, Nr_of_bytes)
        mtcp_set.port = ssrvGetI4B(Rsp, Bytes_Left, Nr_of_bytes, 0)
        mtcp_set.StatusPac(0) = ssrvGetI1(Rsp, Bytes_Left, Nr_of_bytes)
        mtcp_set.StatusPac(1) = ssrvGetI1(Rsp, Bytes_Left, Nr_of_bytes)
        mtcp_set.StatusPac(2) = ssrvGetI1(Rsp, Bytes_Left, Nr_of_bytes)
        mtcp_set.StatusPac(3) = ssrvGetI1(Rsp, Bytes_Left, Nr_of_bytes)
        mtcp_set.StatusPac(4) = ssrvGetI1(Rsp, Bytes_Left, Nr_of_bytes)
        mtcp_set.StatusPac(5) = ssrvGetI1(Rsp, Bytes_Left, Nr_of_bytes)
        mtcp_set.StatusPac(6) = ssrvGetI1(Rsp, Bytes_Left, Nr_of_bytes)
        mtcp_set.StatusPac(7) = ssrvGetI1(Rsp, Bytes_Left, Nr_of_bytes)
        mtcp_set.time = ssrvGetI4B(Rsp, Bytes_Left, Nr_of_bytes, 0)


        ' The UDP timing fields are always read, whatever the ModBus version. CreateEditStringMTCP
        ' writes them only when GetModBusVersion returns more than zero.
        mtcp_set.queryTimeUDP = ssrvGetUI2B(Rsp, Bytes_Left, Nr_of_bytes, 0)
        mtcp_set.TimeOutTimeUDP = ssrvGetUI2B(Rsp, Bytes_Left, Nr_of_bytes, 0)

        ' The spare bytes are read even though nothing uses them, so that the position lands on
        ' the start of the entry table.
        For i = 0 To 27
            mtcp_set.Spare2(i) = ssrvGetI1(Rsp, Bytes_Left, Nr_of_bytes)
        Next i

        ' SET_PROTOCOL3 is 49, so the loop covers slots 0 to 49. That matches the Entry bound of
        ' NMSET_MAXQUERYS - 1.
        For i = 0 To SET_PROTOCOL3 Step 1
            mtcp_set.Entry(i).Host = ssrvGetI1(Rsp, Bytes_Left, Nr_of_bytes)
            mtcp_set.Entry(i).ID = ssrvGetI1(Rsp, Bytes_Left, Nr_of_bytes)
            mtcp_set.Entry(i).func = ssrvGetI1(Rsp, Bytes_Left, Nr_of_bytes)
            mtcp_set.Entry(i).DataType = ssrvGetI1(Rsp, Bytes_Left, Nr_of_bytes)
            mtcp_set.Entry(i).PacNr = ssrvGetI1(Rsp, Bytes_Left, Nr_of_bytes)
            mtcp_set.Entry(i).SigNr = ssrvGetI1(Rsp, Bytes_Left, Nr_of_bytes)
            mtcp_set.Entry(i).Address = ssrvGetUI2B(Rsp, Bytes_Left, Nr_of_bytes, 0)
            mtcp_set.Entry(i).Nr = ssrvGetI2B(Rsp, Bytes_Left, Nr_of_bytes, 0)
            mtcp_set.Entry(i).time = ssrvGetI2B(Rsp, Bytes_Left, Nr_of_bytes, 0)
            ' Codes 0 to 2 leave func as the plain function number. Larger DataType values are
            ' packed into the high byte. For example, func 16 with DataType 11 becomes 16 + 2816 =
            ' 2832, which is the "16 Float3" value in the MFUNC table, so GetTabText can name it.
            If mtcp_set.Entry(i).DataType > 2 Then
                mtcp_set.Entry(i).func = mtcp_set.Entry(i).func + mtcp_set.Entry(i).DataType * 256
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Fetches the unit's file by the "R" &amp; FileNr key in the same way as DecodeMODBUSTCP. It
    ''' then hands a copy of its bytes to the unit's oUconf object, which does all the parsing. A
    ''' missing file leaves oUconf unchanged.
    ''' </summary>
    Public Sub DecodeUCONF(ByRef ounit As cUnit, ByVal FileNr As Integer)
        Dim File As cFile
        Dim Rsp() As Byte
        If ounit.colFiles.Contains("R" & FileNr) Then File = ounit.colFiles.Item("R" & FileNr)
        On Error GoTo 0
        On Error Resume Next
        If File Is Nothing Then Exit Sub

        Rsp = VB6.CopyArray(File.ByteVect)
        ounit.oUconf.DecodeSetup(Rsp)
    End Sub

    ''' <summary>
    ''' Replaces the combo's items with the texts of table TabNr in group SetupType, in table order.
    ''' A table that was never filled has Nr 0, so the loop runs zero times and the combo ends up
    ''' empty.
    ''' </summary>
    Public Sub FillCombo(ByRef cmb As System.Windows.Forms.ComboBox, ByVal SetupType As Integer, ByVal TabNr As Integer)
        Dim Nr As Integer
        Dim i As Integer
        On Error Resume Next
        cmb.Items.Clear()
        Nr = Tabs(SetupType).Tabell(TabNr).Nr - 1
        For i = 0 To Nr
            cmb.Items.Add(Tabs(SetupType).Tabell(TabNr).Values(i).Text)
        Next i
    End Sub

    ''' <summary>
    ''' Like FillCombo, but each item is a VB6.ListBoxItem that also carries the table code. The
    ''' selection can then be stored directly: picking "9600" from the baud table yields 104.
    ''' </summary>
    Public Sub FillComboV(ByRef cmb As System.Windows.Forms.ComboBox, ByVal SetupType As Integer, ByVal TabNr As Integer)
        Dim Nr As Integer
        Dim i As Integer

        On Error Resume Next
        cmb.Items.Clear()
        Nr = Tabs(SetupType).Tabell(TabNr).Nr - 1
        For i = 0 To Nr
            cmb.Items.Add(New VB6.ListBoxItem(Tabs(SetupType).Tabell(TabNr).Values(i).Text, Tabs(SetupType).Tabell(TabNr).Values(i).Value))
        Next i
    End Sub

	''' <summary>
	''' Reverse lookup from a stored code to its text. It scans Values 0 to Nr - 1 and returns the
	''' first match. If nothing matches, or the table does not exist, the Object result stays
	''' Nothing. Example: group TAB_SP, table 7, value 104 gives "9600".
	''' </summary>
	Public Function GetTabText(ByVal SetupType As Integer, ByVal TabNr As Integer, ByVal Value As Integer) As Object
		Dim Nr As Integer
		Dim i As Integer

		On Error Resume Next
		With Tabs(SetupType).Tabell(TabNr)
			Nr = .Nr - 1
			For i = 0 To Nr
				If .Values(i).Value = Value Then
					GetTabText = .Values(i).Text
					Exit Function
				End If
			Next i
		End With
	End Function

	Public Function GetIoTabText(ByVal pos As Integer) As Object

    End Function

	''' <summary>
	''' Builds the "Serial Ports" group. Each row passes a caption index into TextString (460 is the
	''' port 1 baud rate caption), a data type of 0 for numbers or 1 for choice lists, a table or
	''' limit index in Tabs(TAB_SP), and a row identifier. For choice rows, the third argument is a
	''' Tabell number. For numeric rows, it lines up with a Limits entry; databits, for example,
	''' uses limit 1, which gives 5 to 8.
	''' </summary>
	Public Sub InitSerialSetup(ByRef ounit As cUnit)
        On Error Resume Next
        Dim oSetup As New cSetup
        With oSetup
            .AddSetup(460, 1, 7, SET_BAUDRATE1)
            .AddSetup(457, 0, 1, SET_DATABITS1)
            .AddSetup(458, 1, 8, SET_STOPBITS1)
            .AddSetup(461, 1, 6, SET_PARITY1)
            ' Port 1 flow control uses the literal identifier 58 and table 13 (XONXOFF, Hardware,
            ' None), rather than one of the SET_ constants.
            .AddSetup(617, 1, SET_TXTTAB_FLOWCONTROL, 58)
            .AddSetup(559, 1, 7, SET_BAUDRATE2)
            .AddSetup(560, 0, 1, SET_DATABITS2)
            .AddSetup(561, 1, 8, SET_STOPBITS2)
            .AddSetup(562, 1, 6, SET_PARITY2)
            .AddSetup(563, 1, 9, SET_WIRING2)
            .AddSetup(564, 1, SET_TXTTAB_PROTOCOL, SET_PROTOCOL2)
            ' Node numbers use limit index 2 of TAB_SP, so they accept 0 to 255. The master
            ' timeout rows below use limit 4, which accepts 0 to 60.
            .AddSetup(565, 0, 2, SET_NODENUMBER2)
            .AddSetup(566, 1, 1, SET_USEDASMASTER2)
            .AddSetup(567, 1, SET_TXTTAB_CHECKSUM, SET_CHECKSUM2)
            .AddSetup(581, 0, 4, SET_MASTERTIMEOUT2)
            .AddSetup(572, 1, 7, SET_BAUDRATE3)
            .AddSetup(573, 0, 1, SET_DATABITS3)
            .AddSetup(574, 1, 8, SET_STOPBITS3)
            .AddSetup(575, 1, 6, SET_PARITY3)
            .AddSetup(576, 1, 9, SET_WIRING3)
            .AddSetup(577, 1, SET_TXTTAB_PROTOCOL, SET_PROTOCOL3)
            .AddSetup(578, 0, 2, SET_NODENUMBER3)
            .AddSetup(579, 1, 1, SET_USEDASMASTER3)
            .AddSetup(580, 1, SET_TXTTAB_CHECKSUM, SET_CHECKSUM3)
            .AddSetup(582, 0, 4, SET_MASTERTIMEOUT3)
            .AddSetup(592, 1, 1, SET_SIOXUSED)
            .AddSetup(593, 1, SET_TXTTAB_SIOXBAUDRATE, SET_SIOXBAUDRATE)
            .AddSetup(616, 1, 1, SET_SIOXTERMINALUSED)
            ' The two CAN rows use identifiers 59 (SETUP_CAN_START) and 60, the captions 690 and
            ' 691 ("Max messages CAN OUT/IN"), and limit 2, which gives 0 to 255.
            .AddSetup(690, 0, 2, SETUP_CAN_START)
            .AddSetup(691, 0, 2, 60)
            ' SetupTab ties this group to Tabs(TAB_SP). That is the group whose tables and limits
            ' the row indices above refer to.
            .RefName = "Serial Ports"
            .Icon = "com"
            .SetupType = "ga"
            .SetupTab = TAB_SP
            ' The group is stored under the key "ga". A second call for the same unit hits a
            ' duplicate key, and the error is skipped, so the group added first stays in place.
            ounit.colSetups.Add(oSetup, "ga")
        End With
    End Sub

    ''' <summary>
    ''' Builds the "Network" group. Its rows refer to the tables and limits of Tabs(TAB_NET), and
    ''' the group is stored under its SetupType key "ia".
    ''' </summary>
    Public Sub InitIPSetup(ByRef ounit As cUnit)
        On Error Resume Next
        Dim oSetup As New cSetup
        With oSetup

            ' The three address rows use data type sIP. The IP branch of CheckValueSetup never
            ' reads a limit index, so the third argument plays no part in their validation there.
            .AddSetup(900, sIP, 7, 0)
            .AddSetup(901, sIP, 1, 4)
            .AddSetup(902, sIP, 8, 16)

            ' Enable slip is a choice row that uses table 0 of TAB_NET, the No/Yes list filled in
            ' InitTxtTablesNet.
            .AddSetup(621, 1, 0, 14)
            ' Limit index 2 of TAB_NET accepts 10 to 1000.
            .AddSetup(622, sINT, 2, 15) 'Timeout

            ' The two UDP port rows use limit 3, which accepts 0 to 65535. Unit nr uses limit 4,
            ' which accepts 1 to 20.
            .AddSetup(714, sINT, 3, 20)
            .AddSetup(715, sINT, 3, 21)
            .AddSetup(903, sINT, 4, 8)

            .RefName = "Network"
            .Icon = "net"
            .SetupType = "ia"
            .SetupTab = TAB_NET
            ounit.colSetups.Add(oSetup, .SetupType)
        End With
    End Sub

    ''' <summary>
    ''' Builds the "Clocks" group against Tabs(TAB_CL) and stores it under the key "ha". Its numeric
    ''' rows take their ranges from InitTxtTablesClock.
    ''' </summary>
    Public Sub InitClockSetup(ByRef ounit As cUnit)

        On Error Resume Next
        Dim oSetup As New cSetup
        With oSetup
            ' Base time has data type sBASE_TIM, which CheckValueSetup validates exactly like
            ' sINT. Limit index 0 of TAB_CL gives 1 to 10000.
            .AddSetup(176, sBASE_TIM, 0, 0)
            ' These two rows use identifiers 56 and 57, the same numbers as the SIOX constants
            ' named here. They share limit 6, which accepts 0 to 10000.
            .AddSetup(395, sINT, 6, SET_SIOXBAUDRATE)
            .AddSetup(396, sINT, 6, SET_SIOXTERMINALUSED)
            ' CPU load measure time uses limit 1 of TAB_CL, which accepts 0 to 1000.
            .AddSetup(177, sINT, 1, 1)

            .RefName = "Clocks"
            .Icon = "clocks"
            .SetupType = "ha"
            .SetupTab = TAB_CL
            ounit.colSetups.Add(oSetup, .SetupType)
        End With
    End Sub

    ''' <summary>
    ''' Sets up every lookup table. It must run before any combo is filled, any text is looked up or
    ''' any value is checked, because those routines index Tabs and TextString directly and swallow
    ''' the errors an unfilled array would cause.
    ''' </summary>
    Sub InitSetups()
        On Error Resume Next
        ' Creates Tabs with slots 0 to 30 and drops any earlier tables, so calling it again
        ' rebuilds everything from scratch.
        ReDim Tabs(SET_BAUDRATE1 - 1)
        ' The caption strings go in first, then one routine per group fills its own Tabs slot. The
        ' groups do not depend on each other, so their order among themselves does not matter.
        InitTextStrings()
        Call InitTxtTablesSetup()
        Call InitTxtTablesNet()
        Call InitTxtTablesClock()
        Call InitTxtTablesIOSetup()
        Call InitTxtTablesMSET()
    End Sub

    ''' <summary>
    ''' Fills the caption table. The AddSetup calls refer to its entries by index, so an index must
    ''' not be renumbered without updating those calls. Indices left unassigned, such as 692 to 713
    ''' and 904 to 1000, stay Nothing.
    ''' </summary>
    Sub InitTextStrings()
        On Error Resume Next
        ' Gives slots 0 to 1000, which is enough for the highest assigned index, 903.
        ReDim TextString(1000)
        TextString(0) = "Mon"
        TextString(1) = "Tue"
        TextString(2) = "Wed"
        TextString(3) = "Thu"
        TextString(4) = "Fri"
        TextString(5) = "Sat"
        TextString(6) = "Sun"
        TextString(7) = "Page"
        TextString(8) = "Week"
        ' VB string literals have no escape sequences, so "\n" and "\b" are stored as a backslash
        ' followed by a letter, two characters in all.
        TextString(9) = "\nPress <space> for more"
        TextString(10) = "date"
        TextString(11) = "new"
        TextString(12) = "old"
        TextString(13) = "delete"
        TextString(14) = "end"
        TextString(15) = "quit"
        TextString(16) = "list"
        TextString(17) = "print"
        TextString(18) = "deleted"
        TextString(19) = "Type:"
        TextString(20) = "d"
        TextString(21) = "i"
        TextString(22) = "v"
        TextString(23) = "\"
        TextString(24) = ">"
        TextString(25) = "<"
        TextString(26) = "c"
        TextString(27) = "unload"
        TextString(28) = "load"
        TextString(29) = "stop"
        TextString(30) = "run"
        TextString(31) = "init"
        TextString(32) = "step"
        TextString(33) = "save"
        TextString(34) = "Real in"
        TextString(35) = "l"
        TextString(36) = "Int. in"
        TextString(37) = "For more information, type list or print:"
        TextString(38) = "Log. in"
        TextString(39) = "Sorted modules:"
        TextString(40) = "Real par"
        TextString(41) = "Unsorted modules:"
        TextString(42) = "Int. par"
        TextString(43) = "pac"
        TextString(44) = "Log. par"
        TextString(45) = "Pac name:"
        TextString(46) = "Real out"
        TextString(47) = "Int. out"
        TextString(48) = "Log. out"
        TextString(49) = "Text par"
        TextString(50) = "Pac type:"
        TextString(51) = "connect"
        TextString(52) = "disconnect"
        TextString(53) = "graphic"
        TextString(54) = "text"
        TextString(55) = "\bdir"
        TextString(56) = "="
        TextString(57) = "Clock type:"
        TextString(58) = "Priority:"
        TextString(59) = "Version:"
        TextString(60) = "Size:"
        TextString(61) = "time_1"
        TextString(62) = "head"
        TextString(63) = "Program protection:"
        TextString(64) = "unprotected"
        TextString(65) = "soft_1"
        TextString(66) = "soft_2"
        TextString(67) = "soft_3"
        TextString(68) = "Mode:"
        TextString(69) = "\bstrtup"
        TextString(70) = "\bstart"
        TextString(71) = "Terminal mode:"
        TextString(72) = "Page length, printer:"
        TextString(73) = "Unit identity:"
        TextString(74) = "Semi graphical printer:"
        TextString(75) = "n"
        TextString(76) = "y"
        TextString(77) = "setup"
        TextString(78) = "edit"
        TextString(79) = "back"
        TextString(80) = "Maximum number of analog input channels:"
        TextString(81) = "Maximum number of analog output channels:"
        TextString(82) = "Maximum number of digital input channels:"
        TextString(83) = "Maximum number of digital output channels:"
        TextString(84) = "Maximum number of pulse counter channels:"
        TextString(85) = "iolist"
        TextString(86) = "ioprint"
        TextString(87) = "Rack:"
        TextString(88) = "Channel:"
        TextString(89) = "open"
        TextString(90) = "closed"
        TextString(91) = "Card:"
        TextString(92) = "working....."
        TextString(93) = "spac"
        TextString(94) = "slist"
        TextString(95) = "tpac"
        TextString(96) = "tlist"
        TextString(97) = "epac"
        TextString(98) = "elist"
        TextString(99) = "local"
        TextString(100) = "global"
        TextString(101) = "si1"
        TextString(102) = "so1"
        TextString(103) = "si2"
        TextString(104) = "so2"
        TextString(105) = "config"
        TextString(106) = "Media:"
        TextString(107) = "Number of reals:"
        TextString(108) = "Number of integers:"
        TextString(109) = "Number of logicals:"
        TextString(110) = "Number of characters:"
        TextString(111) = "Number of pac's:"
        TextString(112) = "Number of lists:"
        TextString(113) = "Size of local pac area ( bytes ):"
        TextString(114) = "Serial communication #1 used:"
        TextString(115) = "Serial communication #2 used:"
        TextString(116) = "soft_4"
        TextString(117) = "soft_5"
        TextString(118) = "soft_6"
        TextString(119) = "soft_7"
        TextString(120) = "soft_8"
        TextString(121) = "pulse_1"
        TextString(122) = "pulse_2"
        TextString(123) = "pulse_3"
        TextString(124) = "pulse_4"
        TextString(125) = "pulse_5"
        TextString(126) = "pulse_6"
        TextString(127) = "Memory areas usage:"
        TextString(128) = "Pc program"
        TextString(129) = "Global communication memory:"
        TextString(130) = "Local communication memory:"
        TextString(131) = "Local battery backedup memory:"
        TextString(132) = "Serial in memory"
        TextString(133) = "Serial out memory"
        TextString(134) = ":"
        TextString(135) = "Pac definition source memory:"
        TextString(136) = "Locally defined memory:"
        TextString(137) = "code:"
        TextString(138) = "data:"
        TextString(139) = "source:"
        TextString(140) = "bytes out of"
        TextString(141) = "space"
        TextString(142) = "\bmem"
        TextString(143) = "Free source memory:"
        TextString(144) = "Free rwm:"
        TextString(145) = "help"
        TextString(146) = "?????"
        TextString(147) = "\bioinit"
        TextString(148) = "Masters cluster number:"
        TextString(149) = "Master #1 node number:"
        TextString(150) = "active:"
        TextString(151) = "checksum:"
        TextString(152) = "plain text:"
        TextString(153) = "report all:"
        TextString(154) = "Slave #1 cluster number:"
        TextString(155) = "node number:"
        TextString(156) = "Master #2 node number:"
        TextString(157) = "active:"
        TextString(158) = "checksum:"
        TextString(159) = "plain text:"
        TextString(160) = "report all:"
        TextString(161) = "Slave #2 cluster number:"
        TextString(162) = "node number:"
        ' Month abbreviations sit at 163 to 174, apart from the weekday names at 0 to 6.
        TextString(163) = "Jan"
        TextString(164) = "Feb"
        TextString(165) = "Mar"
        TextString(166) = "Apr"
        TextString(167) = "May"
        TextString(168) = "Jun"
        TextString(169) = "Jul"
        TextString(170) = "Aug"
        TextString(171) = "Sep"
        TextString(172) = "Oct"
        TextString(173) = "Nov"
        TextString(174) = "Dec"
        TextString(175) = "dir"
        TextString(176) = "Base time in ms ( clock type time_1 ):"
        TextString(177) = "Cpu load measure time (s):"
        TextString(178) = "\bgo"
        TextString(179) = "cpu-load"
        TextString(180) = "Free capacity:"
        TextString(181) = "Priority level"
        TextString(182) = "Task"
        TextString(183) = "load:"
        TextString(184) = "pulse_7"
        TextString(185) = "pulse_8"
        TextString(186) = "pulse_9"
        TextString(187) = "clconf"
        TextString(188) = "prdir"
        TextString(189) = "Pulse count clock:"
        TextString(190) = "Number of pulses to count:"
        TextString(191) = "Number of base times for timeout:"
        TextString(192) = "Mode (internal, external, position or\next.trigg ):"
        TextString(193) = "internal"
        TextString(194) = "external"
        TextString(195) = "Number of reals in datapac 0:"
        TextString(196) = "Number of integers in datapac 0:"
        TextString(197) = "Number of logicals in datapac 0:"
        TextString(198) = "Number of characters in datapac 0:"
        TextString(199) = "stopped"
        TextString(200) = "running"
        TextString(201) = "unloaded"
        TextString(202) = "copy"
        TextString(203) = "copied to"
        TextString(204) = "\bmove"
        TextString(205) = "in"
        TextString(206) = "out"
        TextString(207) = "verify"
        TextString(208) = "verification of"
        TextString(209) = "bytes completed"
        TextString(210) = "yes"
        TextString(211) = "no"
        TextString(212) = "command aborted"
        TextString(213) = "command"
        TextString(214) = "dump"
        TextString(215) = "message id's:"
        TextString(216) = "\billegal_cmd"
        TextString(217) = "queue"
        TextString(218) = "param"
        TextString(219) = "sdump"
        TextString(220) = "sload"
        TextString(221) = "\bstatus"
        TextString(222) = "50"
        TextString(223) = "75"
        TextString(224) = "110"
        TextString(225) = "150"
        TextString(226) = "300"
        TextString(227) = "600"
        TextString(228) = "1200"
        TextString(229) = "2400"
        TextString(230) = "4800"
        TextString(231) = "Terminal baud rate:"
        TextString(232) = "Printer baud rate:"
        TextString(233) = "fdump"
        TextString(234) = "fload"
        TextString(235) = "Enter new file no. or <cr> only, if last file:"
        ' This message begins with Chr(7), the ASCII bell control character, placed before the
        ' text.
        TextString(236) = Chr(7) & "Old programs and/or setup's will be overwritten\nand system cold started, continue?"
        TextString(237) = "datapac"
        TextString(238) = "dlog"
        TextString(239) = "version"
        TextString(240) = "undefined"
        TextString(241) = "output"
        TextString(242) = "keyboard"
        TextString(243) = "screenware"
        TextString(244) = "vollmer"
        TextString(245) = "Communication port 3 mode:"
        TextString(246) = "Communication port 4 mode:"
        TextString(247) = "Communication port 5 mode:"
        TextString(248) = "Communication port 6 mode:"
        TextString(249) = "Definition of key"
        TextString(250) = "Decimal ASCII code:"
        TextString(251) = "Definition of key\220\055CR\nDecimal ASCII code:"
        TextString(252) = "Definition of key\220\055BS\nDecimal ASCII code:"
        TextString(253) = "Definition of key\220\055DEL\nDecimal ASCII code:"
        TextString(254) = "Definition of input channel"
        TextString(255) = "Key definition for keyboard on port"
        TextString(256) = "WARNING: I/O boards must be restrapped according to iolist command"
        TextString(257) = "siox"
        TextString(258) = "Output channel to keyboard"
        TextString(259) = "si3"
        TextString(260) = "so3"
        TextString(261) = "si4"
        TextString(262) = "so4"
        TextString(263) = "si5"
        TextString(264) = "so5"
        TextString(265) = "si6"
        TextString(266) = "so6"
        TextString(267) = "Definition of key\220\055-\nDecimal ASCII code:"
        TextString(268) = "Definition of key\220\055.\nDecimal ASCII code:"
        TextString(269) = "\bkeyboard"
        TextString(270) = "op10"
        TextString(271) = "Keyboard on siox"
        TextString(272) = "\bsiox"
        TextString(273) = "Communication port 7 mode:"
        TextString(274) = "Communication port 8 mode:"
        TextString(275) = "Communication port 9 mode:"
        TextString(276) = "Communication port 10 mode:"
        TextString(277) = "Communication port 11 mode:"
        TextString(278) = "Communication port 12 mode:"
        TextString(279) = "Communication port 13 mode:"
        TextString(280) = "Communication port 14 mode:"
        TextString(281) = "si7"
        TextString(282) = "so7"
        TextString(283) = "si8"
        TextString(284) = "so8"
        TextString(285) = "si9"
        TextString(286) = "so9"
        TextString(287) = "si10"
        TextString(288) = "so10"
        TextString(289) = "si11"
        TextString(290) = "so11"
        TextString(291) = "si12"
        TextString(292) = "so12"
        TextString(293) = "si13"
        TextString(294) = "so13"
        TextString(295) = "si14"
        TextString(296) = "so14"
        TextString(297) = "Communication port 3 baud rate:"
        TextString(298) = "Communication port 4 baud rate:"
        TextString(299) = "Communication port 5 baud rate:"
        TextString(300) = "Communication port 6 baud rate:"
        TextString(301) = "Communication port 7 baud rate:"
        TextString(302) = "Communication port 8 baud rate:"
        TextString(303) = "Communication port 9 baud rate:"
        TextString(304) = "Communication port 10 baud rate:"
        TextString(305) = "Communication port 11 baud rate:"
        TextString(306) = "Communication port 12 baud rate:"
        TextString(307) = "Communication port 13 baud rate:"
        TextString(308) = "Communication port 14 baud rate:"
        TextString(309) = "9600"
        TextString(310) = "19200"
        TextString(311) = "38400"
        TextString(312) = "57600"
        TextString(313) = "115200"
        TextString(314) = "excom"
        TextString(315) = "inp"
        TextString(316) = "out"
        TextString(317) = "in_out"
        TextString(318) = "set"
        TextString(319) = "sto"
        TextString(320) = "zer"
        TextString(321) = "cnt"
        TextString(322) = "-cnt"
        TextString(323) = "trb"
        TextString(324) = "tr+"
        TextString(325) = "tr-"
        TextString(326) = "step"
        TextString(327) = "stop"
        TextString(328) = "and"
        TextString(329) = "or"
        TextString(330) = "xor"
        TextString(331) = "ceq"
        TextString(332) = "cgt"
        TextString(333) = "position"
        TextString(334) = "log"
        TextString(335) = "logrun"
        TextString(336) = "logstop"
        TextString(337) = "loglist"
        TextString(338) = "logsetup"
        TextString(339) = "Signal type (r,i,l)"
        TextString(340) = "Log wire \n(Pgm:Block:Module.Out[.Exp] or - if not used)"
        TextString(341) = "Log setup"
        TextString(342) = "Buffer type (ring,fix)"
        TextString(343) = "Enable wire \n(Pgm:Block:Module.Out[.Exp] or - if not used)"
        TextString(344) = "Stop after (-before) logs (0 if not used)"
        TextString(345) = "Print last log on COM-port \n(1,2 or - if not used)"
        TextString(346) = "Time between prints (s)"
        TextString(347) = "Log rack (1-4 or - if not used)"
        TextString(348) = "Log output channel"
        TextString(349) = "Analog log max"
        TextString(350) = "Analog log min"
        TextString(351) = "r"
        TextString(352) = "i"
        TextString(353) = "l"
        TextString(354) = "ring"
        TextString(355) = "fix"
        TextString(356) = "-"
        TextString(357) = "1"
        TextString(358) = "2"
        TextString(359) = "3"
        TextString(360) = "4"
        TextString(361) = "Excom definition on port"
        TextString(362) = "Network number:"
        TextString(363) = "Node number:"
        TextString(364) = "Other end's network number:"
        TextString(365) = "Other end's node number:"

        TextString(366) = "Used only as slave:"
        TextString(367) = "Checksum in messages:"
        TextString(368) = "Plain text in messages:"
        TextString(369) = "Fix id in messages:"
        TextString(370) = "Clock tick"
        TextString(371) = "Log value"
        TextString(372) = "alphaview"
        TextString(373) = "input"
        TextString(374) = "New media:"
        TextString(375) = "Pac definition"
        TextString(376) = "Overwrite module? ( yes/no ):"
        TextString(377) = "New type:"
        TextString(378) = "b"
        TextString(379) = "abort"
        TextString(380) = "unsorted"
        TextString(381) = "blocked"
        TextString(382) = "user"
        TextString(383) = "Action (-, blocked or user)\non error code (group [nr]):"
        TextString(384) = "errsetup"
        TextString(385) = "Error group:"
        TextString(386) = "error nr:"
        TextString(387) = "error location:"
        TextString(388) = "protected"
        TextString(389) = "password"
        TextString(390) = ""
        TextString(391) = "\bedit_ok"
        TextString(392) = ""
        TextString(393) = "Password:"
        TextString(394) = "New password:"
        TextString(395) = "Number of base times for clock type time_2:"
        TextString(396) = "Number of base times ( or number of 50ms if base time > 60 ms )\nfor alive update:"
        TextString(397) = "time_2"
        TextString(398) = "none"
        TextString(399) = "even"
        TextString(400) = "odd"
        TextString(401) = "Parity on terminal and printer ports:"
        TextString(402) = "Program:"
        TextString(403) = "block:"
        TextString(404) = "module:"
        TextString(405) = "plist"
        TextString(406) = "pprint"
        TextString(407) = "melsec"
        TextString(408) = "ext.trigg"
        TextString(409) = "clear"
        TextString(410) = "Filesystem will be cleared and system restarted ?"
        TextString(411) = "find"
        TextString(412) = "pulse_10"
        TextString(413) = "pulse_11"
        TextString(414) = "pulse_12"
        TextString(415) = "pulse_13"
        TextString(416) = "pulse_14"
        TextString(417) = "pulse_15"
        TextString(418) = "pulse_16"
        TextString(419) = "pulse_17"
        TextString(420) = "pulse_18"
        TextString(421) = "pulse_19"
        TextString(422) = "pulse_20"
        TextString(423) = "pulse_21"
        TextString(424) = "pulse_22"
        TextString(425) = "pulse_23"
        TextString(426) = "pulse_24"
        TextString(427) = "pulse_25"
        TextString(428) = "pulse_26"
        TextString(429) = "pulse_27"
        TextString(430) = "pulse_28"
        TextString(431) = "pulse_29"
        TextString(432) = "pulse_30"
        TextString(433) = "pulse_31"
        TextString(434) = "pulse_32"
        TextString(435) = "pulse_33"
        TextString(436) = "pulse_34"
        TextString(437) = "pulse_35"
        TextString(438) = "pulse_36"
        TextString(439) = "pulse_37"
        TextString(440) = "pulse_38"
        TextString(441) = "pulse_39"
        TextString(442) = "pulse_40"
        TextString(443) = "pulse_41"
        TextString(444) = "pulse_42"
        TextString(445) = "pulse_43"
        TextString(446) = "pulse_44"
        TextString(447) = "pulse_45"
        TextString(448) = "pulse_46"
        TextString(449) = "pulse_47"
        TextString(450) = "pulse_48"
        TextString(451) = "modbus"

        TextString(452) = "Modbus definition on port"
        TextString(453) = "Address:"
        TextString(454) = "Used only as slave:"
        TextString(455) = "text"
        TextString(456) = "iofind"
        ' Captions 457 to 461 label the port 1 databits, stopbits, baud rate and parity rows in
        ' InitSerialSetup. Entry 459, "1.5", sits between them.
        TextString(457) = "Communication port 1 databits:"
        TextString(458) = "Communication port 1 stopbits:"
        TextString(459) = "1.5"
        TextString(460) = "Communication port 1 baud rate:"
        TextString(461) = "Communication port 1 parity:"
        TextString(462) = "backup"
        TextString(463) = "Erasing flash memory"
        TextString(464) = "Programming flash memory"
        TextString(465) = "restore"
        TextString(466) = "Filesystem will be restored and system restarted ?"
        TextString(467) = "Current boot source:"
        TextString(468) = "New boot source (flash, battery):"
        TextString(469) = "flash"
        TextString(470) = "battery"
        TextString(471) = "bsetup"
        TextString(472) = "AI channel 1-2 type:"
        TextString(473) = "AI channel 3-4 type:"
        TextString(474) = "AI channel 5-6 type:"
        TextString(475) = "AI channel 7-8 type:"
        TextString(476) = "AI channel 9-10 type:"
        TextString(477) = "AI channel 11-12 type:"
        TextString(478) = "AI channel 13-14 type:"
        TextString(479) = "AI channel 15-16 type:"
        TextString(480) = "AI signal 1 active:"
        TextString(481) = "AI signal 1 max/min:"
        TextString(482) = "AI signal 1 NTC used:"
        TextString(483) = "AI signal 1 mode:"
        TextString(484) = "AI signal 1 filter time:"
        TextString(485) = "AI signal 2 active:"
        TextString(486) = "AI signal 2 max/min:"
        TextString(487) = "AI signal 2 NTC used:"
        TextString(488) = "AI signal 2 mode:"
        TextString(489) = "AI signal 2 filter time:"
        TextString(490) = "TC signal 1 active:"
        TextString(491) = "TC signal 1 max/min:"
        TextString(492) = "TC signal 1 filter time:"
        TextString(493) = "TC signal 2 active:"
        TextString(494) = "TC signal 2 max/min:"
        TextString(495) = "TC signal 2 filter time:"
        TextString(496) = "PT100 active:"
        TextString(497) = "PT100 max/min:"
        TextString(498) = "PT100 filter time:"
        TextString(499) = "Peak active:"
        TextString(500) = "Peak max/min:"
        TextString(501) = "Peak filter time:"
        TextString(502) = "AO signal 1 active:"
        TextString(503) = "AO signal 1 mode:"
        TextString(504) = "AO signal 2 active:"
        TextString(505) = "AO signal 2 mode:"
        TextString(506) = "AO signal 3 active:"
        TextString(507) = "AO signal 3 mode:"
        TextString(508) = "AO signal 4 active:"
        TextString(509) = "AO signal 4 mode:"
        TextString(510) = "AO signal 5 active:"
        TextString(511) = "AO signal 5 mode:"
        TextString(512) = "AO signal 6 active:"
        TextString(513) = "AO signal 6 mode:"
        TextString(514) = "DI signal 1 debounce:"
        TextString(515) = "DI signal 2 debounce:"
        TextString(516) = "DI signal 3 debounce:"
        TextString(517) = "DI signal 4 debounce:"
        TextString(518) = "DI signal 5 debounce:"
        TextString(519) = "DI signal 6 debounce:"
        TextString(520) = "DI signal 7 debounce:"
        TextString(521) = "DI signal 8 debounce:"
        TextString(522) = "DI signal 9 debounce:"
        TextString(523) = "DI signal 10 debounce:"
        TextString(524) = "DI signal 11 debounce:"
        TextString(525) = "DI signal 12 debounce:"
        TextString(526) = "DI signal 13 debounce:"
        TextString(527) = "DI signal 14 debounce:"
        TextString(528) = "DI signal 15 debounce:"
        TextString(529) = "DI signal 16 debounce:"
        TextString(530) = "DO signal 14 PWM:"
        TextString(531) = "DO signal 14 pulselength start:"
        TextString(532) = "DO signal 14 pulselength max:"
        TextString(533) = "DO signal 15 PWM:"
        TextString(534) = "DO signal 15 pulselength start:"
        TextString(535) = "DO signal 15 pulselength max:"
        TextString(536) = "DO signal 16 PWM:"
        TextString(537) = "DO signal 16 pulselength start:"
        TextString(538) = "DO signal 16 pulselength max:"
        TextString(539) = "current"
        TextString(540) = "voltage"
        TextString(541) = "single ended"
        TextString(542) = "differential"

        TextString(543) = "enabled"
        TextString(544) = "disabled"
        TextString(545) = "iosetup"
        TextString(546) = "ai"
        TextString(547) = "tc"
        TextString(548) = "pt"
        TextString(549) = "pk"
        TextString(550) = "di"
        TextString(551) = "ao"
        TextString(552) = "do"
        TextString(553) = "Card:"
        TextString(554) = "Pulse_1 used:"
        TextString(555) = "Pulse_2 used:"
        TextString(556) = "pc"
        TextString(557) = "Pulse_1 clock active:"
        TextString(558) = "Pulse_2 clock active:"
        ' Captions 559 to 567 and 572 to 582 label the port 2 and port 3 rows registered in
        ' InitSerialSetup.
        TextString(559) = "Communication port 2 baud rate"
        TextString(560) = "Communication port 2 databits"
        TextString(561) = "Communication port 2 stopbits"
        TextString(562) = "Communication port 2 parity"
        TextString(563) = "Communication port 2 wiring"
        TextString(564) = "Communication port 2 protocol"
        TextString(565) = "Communication port 2 node number"
        TextString(566) = "Communication port 2 used as master"
        TextString(567) = "Communication port 2 checksum"
        TextString(568) = "binary"
        TextString(569) = "crc"
        TextString(570) = "485"
        TextString(571) = "Card used"
        TextString(572) = "Communication port 3 baud rate"
        TextString(573) = "Communication port 3 databits"
        TextString(574) = "Communication port 3 stopbits"
        TextString(575) = "Communication port 3 parity"
        TextString(576) = "Communication port 3 wiring"
        TextString(577) = "Communication port 3 protocol"
        TextString(578) = "Communication port 3 node number"
        TextString(579) = "Communication port 3 used as master"
        TextString(580) = "Communication port 3 checksum"
        TextString(581) = "Communication port 2 master time out"
        TextString(582) = "Communication port 3 master time out"
        TextString(583) = "IP adress 1"
        TextString(584) = "IP adress 2"
        TextString(585) = "IP adress 3"
        TextString(586) = "IP adress 4 and unit number"
        TextString(587) = "Net mask 1"
        TextString(588) = "Net mask 2"
        TextString(589) = "Net mask 3"
        TextString(590) = "Net mask 4"
        TextString(591) = "ipconfig"
        TextString(592) = "Siox used"
        TextString(593) = "Siox baudrate"
        TextString(594) = "Eth addr 1"
        TextString(595) = "Eth addr 2"
        TextString(596) = "Eth addr 3"
        TextString(597) = "Eth addr 4"
        TextString(598) = "Eth addr 5"
        TextString(599) = "Eth addr 6"
        TextString(600) = "Adress"
        TextString(601) = "Module type"
        TextString(602) = "AI Active until channel"
        TextString(603) = "AO Active until channel"
        TextString(604) = "Number of digital inputs"
        TextString(605) = "s45"
        TextString(606) = "s27"
        TextString(607) = "s48"
        TextString(608) = "s49"
        TextString(609) = "s12"
        TextString(610) = "0"
        TextString(611) = "16"
        TextString(612) = "32"
        TextString(613) = "48"
        TextString(614) = "64"
        TextString(615) = "sioxsetup"
        TextString(616) = "siox terminal used"
        TextString(617) = "Communication port 1 flow control:"
        TextString(618) = "hardware"
        TextString(619) = "xonxoff"
        TextString(620) = "slip"
        TextString(621) = "Enable slip"
        TextString(622) = "Slip timeout (s)"
        TextString(623) = "User:"
        TextString(624) = "New user:"
        TextString(625) = "useradmin"

        TextString(626) = "userslip"
        TextString(627) = "Wrong username"
        TextString(628) = "Wrong password"
        TextString(629) = "Old user:"
        TextString(630) = "Old password:"
        TextString(631) = "Gateway IP 1"
        TextString(632) = "Gateway IP 2"
        TextString(633) = "Gateway IP 3"
        TextString(634) = "Gateway IP 4"
        TextString(635) = "Pos 1 filter time"
        TextString(636) = "Pos 2 filter time"
        TextString(637) = "pos"
        TextString(638) = "Pos 3 filter time"
        TextString(639) = "Pos 4 filter time"
        TextString(640) = "Card type"
        TextString(641) = "scc"
        TextString(642) = "kx3"
        TextString(643) = "Max messages can out"
        TextString(644) = "Max messages can in"

        TextString(645) = "AO signal 7 active:"
        TextString(646) = "AO signal 7 mode:"
        TextString(647) = "AO signal 8 active:"
        TextString(648) = "AO signal 8 mode:"
        TextString(649) = "AO signal 9 active:"
        TextString(650) = "AO signal 9 mode:"
        TextString(651) = "AO signal 10 active:"
        TextString(652) = "AO signal 10 mode:"
        TextString(653) = "AO signal 11 active:"
        TextString(654) = "AO signal 11 mode:"
        TextString(655) = "AO signal 12 active:"
        TextString(656) = "AO signal 12 mode:"

        TextString(657) = "AI channel 17-18 type:"
        TextString(658) = "AI channel 19-20 type:"
        TextString(659) = "AI channel 21-22 type:"
        TextString(660) = "AI channel 23-24 type:"
        TextString(661) = "AI channel 25-26 type:"
        TextString(662) = "AI channel 27-28 type:"
        TextString(663) = "AI channel 29-30 type:"
        TextString(664) = "AI channel 31-32 type:"

        TextString(665) = "DO channel 1 pulse:"
        TextString(666) = "DO channel 2 pulse:"
        TextString(667) = "DO channel 3 pulse:"
        TextString(668) = "DO channel 4 pulse:"
        TextString(669) = "DO channel 5 pulse:"
        TextString(670) = "DO channel 6 pulse:"
        TextString(671) = "DO channel 7 pulse:"
        TextString(672) = "DO channel 8 pulse:"
        TextString(673) = "DO channel 9 pulse:"
        TextString(674) = "DO channel 10 pulse:"
        TextString(675) = "DO channel 11 pulse:"
        TextString(676) = "DO channel 12 pulse:"
        TextString(677) = "DO channel 13 pulse:"
        TextString(678) = "DO channel 14 pulse:"
        TextString(679) = "DO channel 15 pulse:"
        TextString(680) = "DO channel 16 pulse:"
        TextString(681) = "DO channel 17 pulse:"
        TextString(682) = "DO channel 18 pulse:"
        TextString(683) = "DO channel 19 pulse:"
        TextString(684) = "DO channel 20 pulse:"

        TextString(685) = "eclear"
        TextString(686) = "eshow"
        TextString(687) = "Unit type:"
        TextString(688) = "xc01"
        TextString(689) = "xc03"
        TextString(690) = "Max messages CAN OUT"
        ' Captions 690 and 691 label the two CAN rows with identifiers 59 and 60.
        TextString(691) = "Max messages CAN IN"
        ' Add Ethernet
        TextString(714) = "UDP Listen port"
        TextString(715) = "UDP Logging port"

        ' Captions 900 to 903 label the address, netmask, gateway and unit number rows in
        ' InitIPSetup.
        TextString(900) = "IP Address"
        TextString(901) = "Netmask"
        TextString(902) = "Gateway"
        TextString(903) = "Unit nr"

    End Sub

    ''' <summary>
    ''' Fills Tabs(TAB_SP): Tabell with slots 0 to 14, of which only the named table numbers are
    ''' populated, and Limits with slots 0 to 30. Tables left unset keep Nr 0.
    ''' </summary>
    Private Sub InitTxtTablesSetup()
        On Error Resume Next
        Tabs(TAB_SP).Nr = SET_TABS_MAX
        ReDim Tabs(TAB_SP).Tabell(Tabs(TAB_SP).Nr)
        ReDim Tabs(TAB_SP).Limits(SET_BAUDRATE1 - 1)
        With Tabs(TAB_SP)
            ' Limit indices used by the serial rows: 1 is databits (5 to 8), 2 is node number and
            ' CAN counts (0 to 255), and 4 is master timeout (0 to 60).
            .Limits(sINT).lmax = 100
            .Limits(sINT).lMin = 10
            .Limits(1).lmax = 8
            .Limits(1).lMin = 5
            .Limits(2).lmax = 255
            .Limits(2).lMin = 0
            .Limits(3).lmax = 10
            .Limits(3).lMin = 1
            .Limits(4).lmax = 60
            .Limits(4).lMin = 0
        End With
        ' In every table, Nr is set first and Values is then sized to Nr - 1. This keeps the array
        ' bound equal to the count that the readers loop over.
        With Tabs(TAB_SP).Tabell(SET_TXTTAB_YESNO)
            .Nr = 2
            ReDim .Values(.Nr - 1)
            .Values(0).Text = "No"
            .Values(0).Value = 0
            .Values(1).Text = "Yes"
            .Values(1).Value = 1
        End With
        With Tabs(TAB_SP).Tabell(SET_TXTTAB_PARITY)
            .Nr = 3
            ReDim .Values(.Nr - 1)
            .Values(0).Text = "None"
            .Values(0).Value = 0
            .Values(1).Text = "Even"
            .Values(1).Value = 1
            .Values(2).Text = "Odd"
            .Values(2).Value = 2
        End With
        ' The combo shows the baud rate text, while the stored setting is the Value code.
        ' FillComboV and GetTabText translate between the two.
        With Tabs(TAB_SP).Tabell(SET_TXTTAB_BAUD)
            .Nr = 8
            ReDim .Values(.Nr - 1)
            .Values(0).Text = "1200"
            .Values(0).Value = 833
            .Values(1).Text = "2400"
            .Values(1).Value = 417
            .Values(2).Text = "4800"
            .Values(2).Value = 208
            .Values(3).Text = "9600"
            .Values(3).Value = 104
            .Values(4).Text = "19200"
            .Values(4).Value = 52
            .Values(5).Text = "38400"
            .Values(5).Value = 26
            .Values(6).Text = "57600"
            .Values(6).Value = 17
            .Values(7).Text = "115200"
            .Values(7).Value = 9
        End With
        With Tabs(TAB_SP).Tabell(SET_TXTTAB_STOPBITS)
            .Nr = 3
            ReDim .Values(.Nr - 1)
            .Values(0).Text = "1"
            .Values(0).Value = 0
            .Values(1).Text = "1.5"
            .Values(1).Value = 1
            .Values(2).Text = "2"
            .Values(2).Value = 2
        End With
        With Tabs(TAB_SP).Tabell(SET_TXTTAB_WIRING)
            .Nr = 1
            ReDim .Values(.Nr - 1)
            .Values(0).Text = "485"
            .Values(0).Value = 0
        End With
        With Tabs(TAB_SP).Tabell(SET_TXTTAB_PROTOCOL)
            .Nr = 1
            ReDim .Values(.Nr - 1)
            .Values(0).Text = "Binary"
            .Values(0).Value = 0
        End With

        With Tabs(TAB_SP).Tabell(SET_TXTTAB_CHECKSUM)
            .Nr = 1
            ReDim .Values(.Nr - 1)
            .Values(0).Text = "CRC"
            .Values(0).Value = 0
        End With

        ' The SIOX baud list uses its own codes (7, 8, 9), separate from the port baud table.
        With Tabs(TAB_SP).Tabell(SET_TXTTAB_SIOXBAUDRATE)
            .Nr = 3
            ReDim .Values(.Nr - 1)
            .Values(0).Text = "4800"
            .Values(0).Value = 7
            .Values(1).Text = "9600"
            .Values(1).Value = 8
            .Values(2).Text = "19200"
            .Values(2).Value = 9
        End With
        With Tabs(TAB_SP).Tabell(SET_TXTTAB_FLOWCONTROL)
            .Nr = 3
            ReDim .Values(.Nr - 1)
            .Values(0).Text = "XONXOFF"
            .Values(0).Value = 0
            .Values(1).Text = "Hardware"
            .Values(1).Value = 1
            .Values(2).Text = "None"
            .Values(2).Value = 2
        End With
    End Sub

    ''' <summary>
    ''' Fills Tabs(TAB_NET) with five numeric ranges and one No/Yes list. The limit indices match
    ''' those given in InitIPSetup.
    ''' </summary>
    Private Sub InitTxtTablesNet()

        On Error Resume Next
        Tabs(TAB_NET).Nr = SET_TABS_MAX
        ReDim Tabs(TAB_NET).Tabell(Tabs(TAB_NET).Nr)
        ReDim Tabs(TAB_NET).Limits(SET_BAUDRATE1 - 1)

        With Tabs(TAB_NET)
            .Limits(0).lmax = 255
            .Limits(0).lMin = 0
            .Limits(1).lmax = 255
            .Limits(1).lMin = 1
            .Limits(2).lmax = 1000  'SP_TO
            .Limits(2).lMin = 10
            .Limits(3).lmax = 65535 'Sn_PORT[0]
            .Limits(3).lMin = 0
            .Limits(4).lmax = 20  'NB_CONNECT s41
            .Limits(4).lMin = 1
        End With

        ' Table 0 is the No/Yes list used by the Enable slip row.
        With Tabs(TAB_NET).Tabell(0)
            .Nr = 2
            ReDim .Values(.Nr - 1)
            .Values(0).Text = "No"
            .Values(0).Value = 0
            .Values(1).Text = "Yes"
            .Values(1).Value = 1
        End With
    End Sub

    ''' <summary>
    ''' Fills Tabs(TAB_MSET) with five numeric ranges and the Modbus function list.
    ''' </summary>
    Private Sub InitTxtTablesMSET()

        On Error Resume Next
        Tabs(TAB_MSET).Nr = SET_TABS_MAX
        ReDim Tabs(TAB_MSET).Tabell(Tabs(TAB_MSET).Nr)
        ReDim Tabs(TAB_MSET).Limits(SET_BAUDRATE1 - 1)

        With Tabs(TAB_MSET)
            .Limits(0).lmax = 255
            .Limits(0).lMin = 0
            .Limits(1).lmax = 65535
            .Limits(1).lMin = 0
            .Limits(2).lmax = 2000
            .Limits(2).lMin = 1
            .Limits(3).lmax = 255
            .Limits(3).lMin = 1
            .Limits(4).lmax = 32000
            .Limits(4).lMin = 50
        End With

        ' Each choice Value is the function number plus 256 times a data type of 3, 7, 11 or 15.
        ' This is the same packing that DecodeMODBUSTCP applies when DataType is above 2. For
        ' example, "04 Float4" is 4 + 3840 = 3844, so a decoded func finds its text here.
        With Tabs(TAB_MSET).Tabell(SET_TXTTAB_MFUNC)
            .Nr = 21
            ReDim .Values(.Nr - 1)
            .Values(0).Text = "00"
            .Values(0).Value = 0
            .Values(1).Text = "01"
            .Values(1).Value = 1
            .Values(2).Text = "02"
            .Values(2).Value = 2
            .Values(3).Text = "03"
            .Values(3).Value = 3
            .Values(4).Text = "03 Float1"
            .Values(4).Value = 3 + 256 * 3
            .Values(5).Text = "03 Float2"
            .Values(5).Value = 3 + 256 * 7
            .Values(6).Text = "03 Float3"
            .Values(6).Value = 3 + 256 * 11
            .Values(7).Text = "03 Float4"
            .Values(7).Value = 3 + 256 * 15
            .Values(8).Text = "04"
            .Values(8).Value = 4
            .Values(9).Text = "04 Float1"
            .Values(9).Value = 4 + 256 * 3
            .Values(10).Text = "04 Float2"
            .Values(10).Value = 4 + 256 * 7
            .Values(11).Text = "04 Float3"
            .Values(11).Value = 4 + 256 * 11
            .Values(12).Text = "04 Float4"
            .Values(12).Value = 4 + 256 * 15
            .Values(13).Text = "05"
            .Values(13).Value = 5
            .Values(14).Text = "06"
            .Values(14).Value = 6
            .Values(15).Text = "15"
            .Values(15).Value = 15
            .Values(16).Text = "16"
            .Values(16).Value = 16
            .Values(17).Text = "16 Float1"
            .Values(17).Value = 16 + 256 * 3
            .Values(18).Text = "16 Float2"
            .Values(18).Value = 16 + 256 * 7
            .Values(19).Text = "16 Float3"
            .Values(19).Value = 16 + 256 * 11
            .Values(20).Text = "16 Float4"
            .Values(20).Value = 16 + 256 * 15
        End With
    End Sub

    ''' <summary>
    ''' Fills Tabs(TAB_CL) with limit indices 0 to 6 and no choice tables. InitClockSetup uses
    ''' indices 0, 1 and 6.
    ''' </summary>
    Private Sub InitTxtTablesClock()
        On Error Resume Next
        Tabs(TAB_CL).Nr = SET_TABS_MAX
        ReDim Tabs(TAB_CL).Tabell(Tabs(TAB_CL).Nr)
        ReDim Tabs(TAB_CL).Limits(SET_BAUDRATE1 - 1)

        With Tabs(TAB_CL)
            .Limits(sINT).lmax = 10000
            .Limits(sINT).lMin = 1
            .Limits(1).lmax = 1000
            .Limits(1).lMin = 0
            .Limits(2).lmax = 65535
            .Limits(2).lMin = 0
            .Limits(3).lmax = 65535
            .Limits(3).lMin = 0
            .Limits(4).lmax = 4
            .Limits(4).lMin = 1
            .Limits(5).lmax = 9
            .Limits(5).lMin = 1
            .Limits(6).lmax = 10000
            .Limits(6).lMin = 0
        End With
    End Sub

    Function setupGetValue(ByVal ID As Integer) As Integer

    End Function
End Module
