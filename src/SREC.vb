' Reads and writes Motorola S-record text and turns the decoded bytes into program, block, module
' and setup objects. DecodeSRECFile passes each line through DecodeSrec. Whenever an S0 header
' names a file number, it collects the following data bytes into a cFile kept under "R" plus that
' number. DecodeSrecordData then walks program files and fills cProgram objects, and
' DecodeSortingOrder later links their modules through the keys it created. The writers pair
' CreateSRECORDHead with repeated CreateSrecordLine calls and close with a fixed S8 line. Option
' Compare Text makes the = and Select Case string comparisons here case-insensitive.
Option Compare Text
Module SREC
    ''' <summary>
    ''' One parsed record from a program byte stream. mnext, typ and ID come from header bytes 1, 2
    ''' and 3, and Size_Renamed from bytes 4 and 5 through GetUShort. ModuleData holds the whole
    ''' record, header included.
    ''' </summary>
    Public Structure typMod
        Dim ModuleName As String 'not used for srecord only for the display
        Dim mnext As Byte
        Dim typ As Byte
        Dim ID As Byte
        Dim Size_Renamed As Integer
        Dim ModuleData() As Byte
    End Structure
    ''' <summary>
    ''' One control record with the module records that follow it. Nr is raised before each module
    ''' is stored, so Modules(0) stays empty and the first module sits at index 1.
    ''' </summary>
    Public Structure typControl
        'made in main unit
        Dim Control As typMod 'first module afte S0 always for a control
        Dim Nr As Integer
        Dim Modules() As typMod
    End Structure
    ''' <summary>
    ''' The decoders in this module fill only Nr and Controls of this structure. As with typControl,
    ''' Nr is raised before each store, so Controls(0) stays empty.
    ''' </summary>
    Public Structure Program
        ' for what for x version
        Dim code As Byte
        Dim version As Byte
        Dim Size_Renamed As Integer
        Dim Mode As Byte
        Dim prior As Byte
        Dim cltype As Byte
        Dim [type] As Byte
        'list of help contact type with controls. Used in the big machine.
        Dim Nr As Integer
        Dim Controls() As typControl
    End Structure
    Public Structure typLastDumpData
        Dim NrOfBytes As Integer
        Dim b() As Byte
    End Structure
    Public Const MODS_PER_PAGE = 8
    ''' <summary>
    ''' The decoders take their collection as a parameter also named Programs, which hides this
    ''' module-level field inside them.
    ''' </summary>
    Public Programs As Collection 'to put the submodules sorted
    ''' <summary>
    ''' DecodeSRECFile resets this to a single element at every S0 header. DecodeProgramBackup
    ''' declares its own local of the same name.
    ''' </summary>
    Public mBytes() As Integer
    ''' <summary>
    ''' Indexed by a record's type byte to get the name stored for a module or block; 1001 slots
    ''' cover every Byte value.
    ''' </summary>
    Public SigStr(1000) As String
    Public Const FROMMOTOROLA As Integer = 1
    Public Const FROMINTEL As Integer = 2
    ''' <summary>
    ''' Line kinds DecodeSrec reports through LTYPE. HEAD is for S0, DATA for S1 to S3 and END for
    ''' S7 to S9. TOTALEND is for a line starting with END, and NOTHING covers S5, short lines,
    ''' lines not starting with S and unknown types.
    ''' </summary>
    Public Const SRTYPEHEAD As Integer = 1
    Public Const SRTYPEDATA As Integer = 2
    Public Const SRTYPEEND As Integer = 3
    Public Const SRTYPETOTALEND As Integer = 4
    Public Const SRTYPENOTHING As Integer = 5

    ''' <summary>
    ''' Decodes the whole file into a local collection, then builds programs only from files
    ''' numbered 1 to 255. Files with other numbers, such as those the setup decoders look for, are
    ''' not passed back to the caller.
    ''' </summary>
    Public Sub DecodeFile(ByVal FileName As String, ByRef colPrograms As Collection, ByVal DoErase As Boolean)
        On Error Resume Next

        Dim strline As String = ""

        Dim colFiles As Collection
        colFiles = New Collection

        Dim oFile As cFile

        ' With a non-empty FileName, DecodeSRECFile reads that file directly instead of writing a
        ' temporary one, and DoErase deletes it afterwards.
        DecodeSRECFile(strline, colFiles, FileName, 0, DoErase)
        For Each oFile In colFiles
            If oFile.FileNr > 0 And oFile.FileNr < 256 Then
                DecodeSrecordData(oFile.ByteVect, oFile.FileNr, colPrograms)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Pads to two digits so each byte takes exactly two hex characters in a record. For example,
    ''' 10 gives "A" and then "0A", while 255 gives "FF".
    ''' </summary>
    Public Function ByteToHex(ByVal b As Byte) As String

        On Error Resume Next
        ByteToHex = Hex$(b)
        If Len(ByteToHex) < 2 Then
            ByteToHex = "0" & ByteToHex
        End If
    End Function
    ''' <summary>
    ''' The S-record checksum is the one's complement of the low byte of the sum over b(lStart) to
    ''' b(lEnd) inclusive. For example, bytes 03 01 02 sum to 6 and give &amp;HF9. Callers include
    ''' the count byte and the address but not the checksum slot.
    ''' </summary>
    Public Function CalcCheckSumSR(ByRef b() As Byte, lStart As Integer, lEnd As Integer) As Byte
        On Error Resume Next
        Dim l As Integer
        Dim i As Integer
        For i = lStart To lEnd
            l = l + b(i)
        Next
        ' Masking before the XOR keeps the value in 0..255, so the conversion to Byte cannot
        ' overflow however many bytes were summed.
        l = (l And &HFF)
        l = l Xor &HFF
        CalcCheckSumSR = CType(l, Byte)

    End Function
    ''' <summary>
    ''' Reads four bytes from b(Counter) as a big-endian value and advances Counter by 4. On a
    ''' little-endian host the reversal into lTempBte lets BitConverter see the most significant
    ''' byte first, so 00 00 01 02 gives 258.
    ''' </summary>
    Public Function ConvertToLong(ByRef b() As Byte, ByRef Counter As Integer) As Integer
        Dim lTempBte(3) As Byte
        Dim Lval As Integer
        On Error Resume Next
        lTempBte(3) = b(Counter)
        lTempBte(2) = b(1 + Counter)
        lTempBte(1) = b(2 + Counter)
        lTempBte(0) = b(3 + Counter)

        Lval = BitConverter.ToInt32(lTempBte, 0)

        Counter = Counter + 4
        ConvertToLong = Lval

    End Function
    ''' <summary>
    ''' Reads exactly sLen bytes and always advances Counter by sLen, but stops appending at the
    ''' first zero byte. A zero-padded field therefore yields just its text, trimmed of surrounding
    ''' spaces.
    ''' </summary>
    Public Function ConvertToString(ByRef b() As Byte, ByRef Counter As Integer, sLen As Integer) As String
        On Error Resume Next
        Dim l As String
        Dim i As Integer
        Dim ISEND As Boolean
        For i = 1 To sLen
            If b(Counter) = 0 Then
                ISEND = True
            End If
            If ISEND = False Then
                l = l & Chr(b(Counter))
            End If
            Counter = Counter + 1
        Next
        l = Trim(l)
        ConvertToString = l
    End Function
    ''' <summary>
    ''' Reads two bytes as a big-endian unsigned value and advances Counter by 2. For example, 01 02
    ''' gives 1*256+2 = 258; the Integer result holds the full 0..65535 range.
    ''' </summary>
    Public Function ConvertToUShort(ByRef b() As Byte, ByRef Counter As Integer) As Integer
        On Error Resume Next
        Dim HiByte As Byte
        Dim tempUShort As Integer
        HiByte = b(Counter)
        tempUShort = HiByte * 256
        Counter = Counter + 1
        HiByte = b(Counter)
        tempUShort = HiByte + tempUShort
        Counter = Counter + 1
        ConvertToUShort = tempUShort
    End Function

    Public Sub CreatePages()


    End Sub
    ''' <summary>
    ''' Builds an S0 line whose two data bytes are the file number, high byte first, which
    ''' DecodeSRECFile reads back as byteVect(0)*256+byteVect(1). For FileNr 258 it writes count 03,
    ''' data 01 02 and checksum &amp;HF9, giving "S0030102F9". Only the low 16 bits of FileNr are
    ''' kept.
    ''' </summary>
    Public Sub CreateSRECORDHead(ByVal FileNr As Integer, ByRef strData As String)
        Dim Str As String
        Dim lVal As Integer
        Dim tempval As Integer
        Dim bData(3) As Byte
        On Error Resume Next
        lVal = &HFF00
        tempval = FileNr And lVal
        ' The masked value is a multiple of 256, so the division is exact and the result fits a
        ' byte.
        tempval = tempval / 256
        ' Count 3 covers the two number bytes and the checksum. DecodeSrec copies the bytes
        ' between count and checksum back out for S0, so the two sides agree without an address
        ' field.
        bData(0) = 3
        bData(1) = CByte(tempval)
        lVal = &HFF
        tempval = FileNr And lVal
        bData(2) = CByte(tempval)
        bData(3) = CalcCheckSumSR(bData, 0, 2)
        Str = "S0"
        Dim i As Integer
        For i = 0 To 3
            Str = Str & ByteToHex(bData(i))
        Next
        strData = Str
    End Sub
    ''' <summary>
    ''' Emits one S2 line for up to 32 bytes of b starting at Counter, advancing Counter past them
    ''' and Address by 32. It returns "" once Counter passes UBound(b) or b is empty, which is how
    ''' every caller ends its loop.
    ''' </summary>
    Public Function CreateSrecordLine(ByRef b() As Byte, ByRef Address As Integer, ByRef Counter As Integer, Optional ByVal UseOddByte As Boolean = False) As String
        Dim Limit As Integer
        Dim bData(40) As Byte
        Dim NrOfBytes As Integer
        Dim bCheckSum As Byte
        Dim strData As String
        Dim i As Integer
        Dim tempBytes(3) As Byte
        Dim doUseOddByte As Boolean
        On Error Resume Next
        If UseOddByte = True Then
            doUseOddByte = True
        Else
            doUseOddByte = False
        End If
        CreateSrecordLine = ""
        ' If b is Nothing, UBound raises, On Error Resume Next skips the assignment and Limit
        ' keeps -1, so the function returns "".
        Limit = -1
        Limit = UBound(b)
        If Limit < 0 Then
            Exit Function
        End If
        If Counter > Limit Then
            Exit Function
        End If
        ' S2 carries a 24-bit address. On a little-endian host GetBytes gives the low byte first,
        ' so tempBytes(2), (1) and (0) place the address high byte first. For example, &H100000
        ' becomes 10 00 00, and bits above 24 are dropped.
        tempBytes = BitConverter.GetBytes(Address)
        bData(1) = tempBytes(2)
        bData(2) = tempBytes(1)
        bData(3) = tempBytes(0)

        ' Data occupy bData(4) onward; at most 32 bytes are taken, so the last index used is 35
        ' and bData(40) has room.
        Do While Counter <= Limit And NrOfBytes < 32
            bData(NrOfBytes + 4) = b(Counter)
            NrOfBytes = NrOfBytes + 1
            Counter = Counter + 1
        Loop
        'on Bytes zahl aufgehen
        If doUseOddByte = False Then
            ' Unless odd lengths are allowed, an odd count is padded to even with the zero already
            ' in the next bData slot. For example, 31 bytes become 32 with a trailing 00.
            If NrOfBytes And 1 Then
                NrOfBytes = NrOfBytes + 1
            End If
        End If
        ' The 4 added bytes are the three address bytes and the checksum. So 32 data bytes give a
        ' count of 36 (&H24) and a 76-character line starting "S224".
        NrOfBytes = NrOfBytes + 4
        bData(0) = NrOfBytes  'including address and checksum byte
        ' The checksum covers bData(0) to bData(NrOfBytes-1), that is the count, address and data,
        ' which is the same span DecodeSrec checks.
        bCheckSum = CalcCheckSumSR(bData, 0, NrOfBytes - 1)
        'creating SREC String 
        strData = "S2"
        For i = 0 To NrOfBytes - 1
            strData = strData & ByteToHex(bData(i))
        Next
        'checksum
        strData = strData & ByteToHex(bCheckSum)
        ' Address always advances by a full 32, even on a short last line, so addresses match byte
        ' offsets only while every earlier line was full.
        Address = Address + 32
        CreateSrecordLine = strData
    End Function
    ''' <summary>
    ''' Appends a complete S-record text for b to strd: the S0 header, S2 lines starting at address
    ''' &amp;H100000 and the fixed S8 line. Each line ends in CR, followed by LF when IncludeLF is
    ''' set.
    ''' </summary>
    Public Sub CreateSrecords(ByRef b() As Byte, ByRef strd As String, ByVal FileNr As Integer, ByVal StartAddress As Integer, ByVal IncludeCrLast As Boolean, ByVal IncludeLF As Boolean)
        Dim str As String
        Dim Counter As Integer
        Dim Address As Integer
        On Error Resume Next
        Address = 1048576
        Dim cS As String
        If IncludeLF Then
            cS = Chr(10)
        Else
            cS = ""
        End If
        CreateSRECORDHead(FileNr, str)
        str = str & Chr(13) & cS
        strd = strd & str
        ' Starts at index 1, as the program decoders do, so b(0) is not written.
        Counter = 1
        ' str still holds the header, so the loop body runs at least once. It stops when
        ' CreateSrecordLine returns "" after the last byte.
        Do While str <> ""
            str = ""
            str = CreateSrecordLine(b, Address, Counter, False)
            If str <> "" Then
                str = str & Chr(13) & cS
                strd = strd & str
            End If
        Loop
        ' DecodeSrec reads this fixed line back as an S8 end record, and SrecUploadBatt searches
        ' for it to find the end of a dump.
        str = "S804000000FB" & Chr(13) & cS
        strd = strd & str
    End Sub
    Public Sub DecodeConnections()
    End Sub
    ''' <summary>
    ''' Parses one line and returns 0 when it is accepted, 3 when its length disagrees with its
    ''' count byte, and 5 on a checksum mismatch. On success b holds only the bytes between address
    ''' and checksum, Address holds the record address and LTYPE the line kind. Counter is not
    ''' touched.
    ''' </summary>
    Public Function DecodeSrec(ByVal str1 As String, ByRef b() As Byte, ByRef Address As Integer, ByRef Counter As Integer, ByRef LTYPE As Integer) As Integer
        Dim strLTYPE As String
        Dim NrOfBytes As Integer
        Dim strbyteHex As String
        Dim ByteHex As Integer
        Dim bCheckSum2 As Byte
        Dim bCheckSum As Byte
        On Error Resume Next
        NrOfBytes = Len(str1)
        ' Lines shorter than three characters, such as blank lines, count as nothing rather than
        ' as errors, so every reader skips them.
        If NrOfBytes < 3 Then
            LTYPE = SRTYPENOTHING
            Return 0
        End If
        strLTYPE = Mid(str1, 1, 3)
        ' A line beginning END marks the end of the whole transfer. SendSrecordsFile appends one
        ' after the records, and SrecUpload cuts the text there.
        If strLTYPE = "END" Then
            LTYPE = SRTYPETOTALEND
            Return 0
        End If
        strLTYPE = Mid(str1, 1, 1)
        If strLTYPE <> "S" Then
            LTYPE = SRTYPENOTHING
            Return 0
        End If
        strLTYPE = Mid(str1, 1, 2)
        strbyteHex = Mid(str1, 3, 2)
        strbyteHex = UCase(strbyteHex)
        ByteHex = HexToDec(strbyteHex)
        ' The line must be exactly "S", the type digit, two count characters and two characters
        ' per counted byte. For example, "S0030102F9" has count 3 and length 3*2+4 = 10.
        If (ByteHex * 2) + 4 <> NrOfBytes Then
            Return 3 ' wrong length
        End If
        ' bData gets count+1 elements: the count byte itself at index 0, then the address, data
        ' and checksum.
        Dim bData(ByteHex) As Byte
        ByteHex = 0
        ' Walks the character pairs from the count field to the end. For "S0030102F9" it fills 03
        ' 01 02 F9 and leaves ByteHex at 4.
        For i As Integer = 3 To NrOfBytes Step 2
            bData(ByteHex) = HexToByte(Mid(str1, i, 2))
            ByteHex = ByteHex + 1
        Next
        ' Index ByteHex-1 is the checksum byte, and the sum runs over everything before it. In the
        ' example, F9 is compared with the computed F9.
        bCheckSum2 = CalcCheckSumSR(bData, 0, ByteHex - 2)
        bCheckSum = bData(ByteHex - 1)
        If bCheckSum <> bCheckSum2 Then
            'error in checksum
            Return 5 'errorinf in creating checksum
        End If
        Dim ilimit As Integer
        Dim iEndLimit As Integer
        'Decodeline

        Select Case UCase(strLTYPE)
            Case "S0"
                Address = 0
                ' S0 has no address field here, so the payload starts right after the count byte.
                ' The example yields b = {01, 02}, the file number written by CreateSRECORDHead.
                ilimit = 1 ' begin by 1
                iEndLimit = ByteHex - 2
                NrOfBytes = (iEndLimit - ilimit) + 1
                ByteHex = 0
                ReDim b(NrOfBytes - 1)
                ByteHex = 0
                For i As Integer = ilimit To iEndLimit
                    b(ByteHex) = bData(i)
                    ByteHex = ByteHex + 1
                Next
                LTYPE = SRTYPEHEAD
            Case "S1" 'LTYPEMEM16
                ' S1, S2 and S3 carry 2, 3 and 4 address bytes. Their payload therefore starts at
                ' bData index 3, 4 and 5, and the address is read from the 4, 6 or 8 characters
                ' after the count.
                Address = HexToDec(Mid(str1, 5, 4))
                ilimit = 3
                iEndLimit = ByteHex - 2
                NrOfBytes = (iEndLimit - ilimit) + 1
                ByteHex = 0
                ReDim b(NrOfBytes - 1)
                For i As Integer = ilimit To iEndLimit
                    b(ByteHex) = bData(i)
                    ByteHex = ByteHex + 1
                Next
                LTYPE = SRTYPEDATA
            Case "S2"
                Address = HexToDec(Mid(str1, 5, 6))
                ilimit = 4
                iEndLimit = ByteHex - 2
                NrOfBytes = (iEndLimit - ilimit) + 1
                ByteHex = 0
                ReDim b(NrOfBytes - 1)
                For i As Integer = ilimit To iEndLimit
                    b(ByteHex) = bData(i)
                    ByteHex = ByteHex + 1
                Next
                LTYPE = SRTYPEDATA
            Case "S3"
                Address = HexToDec(Mid(str1, 5, 8))
                ilimit = 5
                iEndLimit = ByteHex - 2
                NrOfBytes = (iEndLimit - ilimit) + 1
                ByteHex = 0
                ReDim b(NrOfBytes - 1)
                For i As Integer = ilimit To iEndLimit
                    b(ByteHex) = bData(i)
                    ByteHex = ByteHex + 1
                Next
                LTYPE = SRTYPEDATA
            Case "S5"
                LTYPE = SRTYPENOTHING
            Case "S7"
                Address = HexToDec(Mid(str1, 5, 8))
                ' End records carry no payload. b is cut to one element so callers don't see the
                ' previous line's data.
                ReDim b(0)
                LTYPE = SRTYPEEND
            Case "S8"
                Address = HexToDec(Mid(str1, 5, 6))
                LTYPE = SRTYPEEND
                ReDim b(0)
            Case "S9"
                Address = HexToDec(Mid(str1, 5, 4))
                LTYPE = SRTYPEEND
                ReDim b(0)
            Case Else
                LTYPE = SRTYPENOTHING
                DecodeSrec = 100
        End Select
        'to be covered
        Return 0
    End Function
    Public Sub DecodeSrecMem(ByVal DataString As String, Optional ByRef h As Object = Nothing)
    End Sub
    ''' <summary>
    ''' Reads S-record text, from FileName or from str3 when FileName is empty, into cFile objects
    ''' in colFiles keyed "R" plus the number in each S0 header. Data lines append in arrival order
    ''' and their addresses are ignored. Rejected lines are skipped, and LastFileNumber returns the
    ''' number of the last header seen.
    ''' </summary>
    Public Sub DecodeSRECFile(ByRef str3 As String, ByRef colFiles As Collection, ByVal FileName As String, ByRef LastFileNumber As Integer, ByVal doErase As Boolean)
        On Error Resume Next
        LastFileNumber = 0
        Dim strline As String
        Dim lVal As Integer
        Dim LTYPE As Integer
        Dim i As Integer
        Dim byteVect() As Byte
        Dim nFILENR As Short

        'no file default case from serial interface

        If FileName = "" Then
            ' Text that arrives without a file is first written to a temporary file, so the same
            ' line reader serves both sources. With doErase that temporary file is deleted at the
            ' end.
            nFILENR = CShort(FreeFile())
            FileName = System.IO.Path.GetTempFileName
            FileOpen(nFILENR, FileName, OpenMode.Output)
            PrintLine(nFILENR, str3)
            FileClose(nFILENR)
        End If
        Dim OutTime As Boolean = True
        nFILENR = CShort(FreeFile())
        FileOpen(nFILENR, FileName, OpenMode.Input)

        Dim NrOfBytes2 As Integer
        Dim RetVal As Integer
        Dim Address As Integer
        Dim Counter As Integer
        Dim oFile As cFile = Nothing
        oFile = New cFile
        Dim LTYPECounter As Integer

        ' Stops at end of file or at an END line. S7 to S9 end records don't stop the loop, so one
        ' text can hold many files, each opened by its own S0.
        Do While Not (EOF(nFILENR)) And OutTime
            strline = LineInput(nFILENR)
            RetVal = DecodeSrec(strline, byteVect, Address, Counter, LTYPE)
            ' Forcing NOTHING keeps a rejected line's bytes out of every file, and one bad line
            ' does not abort the rest of the text.
            If RetVal <> 0 Then LTYPE = SRTYPENOTHING
            Select Case LTYPE

                Case SRTYPEHEAD
                    oFile = Nothing
                    oFile = New cFile
                    oFile.StartAddress = Address
                    ' The two S0 payload bytes give the number, high byte first. For example, 01
                    ' 02 gives 258, which is keyed as "R258".
                    lVal = byteVect(0) * 256 + byteVect(1)
                    LastFileNumber = lVal
                    LTYPECounter = lVal
                    oFile.FileNr = lVal
                    ReDim mBytes(0)
                    oFile = Nothing
                    ' A number seen again reuses its cFile and resets NrOfBytes to 0. The newer
                    ' transfer then overwrites the older content instead of adding a duplicate
                    ' key.
                    If colFiles.Contains("R" & lVal) = False Then
                        oFile = New cFile
                        oFile.FileNr = lVal
                        colFiles.Add(oFile, "R" & lVal)
                    Else
                        oFile = colFiles("R" & lVal)
                        oFile.NrOfBytes = 0
                    End If
                    ' Clearing Decoded makes DecodeSRecords2 parse this file again on its next
                    ' pass.
                    oFile.Decoded = False
                Case SRTYPEDATA
                    Dim nVal As Integer
                    ' Bytes go to positions NrOfBytes+1 onward, so cFile content is 1-based. Data
                    ' lines before any S0 go into the unkeyed cFile made at the start and never
                    ' reach colFiles.
                    NrOfBytes2 = UBound(byteVect) + 1
                    nVal = oFile.NrOfBytes
                    oFile.NrOfBytes = oFile.NrOfBytes + NrOfBytes2
                    For i = 0 To NrOfBytes2 - 1
                        nVal = nVal + 1
                        oFile(nVal) = byteVect(i)
                    Next
                Case SRTYPEEND
                Case SRTYPETOTALEND
                    OutTime = False
                Case SRTYPENOTHING
            End Select

        Loop
        ' ReclaimMem is called only on the file that was current when the loop ended.
        If Not oFile Is Nothing Then
            oFile.ReclaimMem()
        End If

        FileClose(nFILENR)
        If doErase Then Kill(FileName)
    End Sub
    ''' <summary>
    ''' Reads one S-record file into a fresh oFile, appending data records in order without regard
    ''' to headers or addresses. It returns False at the first line DecodeSrec rejects, leaving
    ''' oFile with the bytes read so far.
    ''' </summary>
    Public Function DecodeSrecDump(ByVal FileName As String, ByRef oFile As cFile) As Boolean
        On Error Resume Next
        Dim strline As String
        Dim nFILENR As Short

        nFILENR = CShort(FreeFile())
        DecodeSrecDump = True
        Dim OutTime As Boolean = True
        nFILENR = CShort(FreeFile())
        FileOpen(nFILENR, FileName, OpenMode.Input)
        oFile = New cFile
        Dim i As Integer
        Dim RetVal As Integer
        Dim NrOfBytes2 As Integer
        Dim byteVect() As Byte
        Dim LTYPE As Integer
        Dim Address As Integer
        Dim Counter As Integer

        ' Unlike DecodeSRECFile, one bad line aborts the whole read here.
        Do While Not (EOF(nFILENR)) And OutTime
            strline = LineInput(nFILENR)
            RetVal = DecodeSrec(strline, byteVect, Address, Counter, LTYPE)
            If RetVal <> 0 Then
                DecodeSrecDump = False : FileClose(nFILENR) : Exit Function
            End If
            Select Case LTYPE

                Case SRTYPEHEAD
                Case SRTYPEDATA
                    Dim nVal As Integer
                    NrOfBytes2 = UBound(byteVect) + 1
                    nVal = oFile.NrOfBytes
                    oFile.NrOfBytes = oFile.NrOfBytes + NrOfBytes2
                    For i = 0 To NrOfBytes2 - 1
                        nVal = nVal + 1
                        oFile(nVal) = byteVect(i)
                    Next
                Case SRTYPEEND
                Case SRTYPETOTALEND
                    OutTime = False
                Case SRTYPENOTHING
            End Select

        Loop

        FileClose(nFILENR)
    End Function
    ''' <summary>
    ''' Works like DecodeSrecDump, but each data record is placed at its address minus startaddress
    ''' inside a buffer preset to sizebuffer bytes, so record order in the file doesn't matter. With
    ''' startaddress &amp;H100000, a record at &amp;H100020 is written from offset 32.
    ''' </summary>
    Public Function DecodeSrecDumpAddr(ByVal FileName As String, ByRef oFile As cFile, ByVal sizebuffer As Long, ByVal startaddress As Long) As Boolean
        On Error Resume Next
        Dim strline As String
        Dim nFILENR As Short

        nFILENR = CShort(FreeFile())
        DecodeSrecDumpAddr = True
        Dim OutTime As Boolean = True
        nFILENR = CShort(FreeFile())
        FileOpen(nFILENR, FileName, OpenMode.Input)
        oFile = New cFile
        oFile.NrOfBytes = sizebuffer
        Dim i As Integer
        Dim RetVal As Integer
        Dim NrOfBytes2 As Integer
        Dim byteVect() As Byte
        Dim LTYPE As Integer
        Dim Address As Integer
        Dim Counter As Integer
        Dim nVal As Long
        Dim addout As Integer
        Dim addoutr As Long
        Dim ExportVect() As Byte

        Do While Not (EOF(nFILENR)) And OutTime
            strline = LineInput(nFILENR)
            addoutr = Address
            RetVal = DecodeSrec(strline, byteVect, Address, Counter, LTYPE)
            If RetVal <> 0 Then
                DecodeSrecDumpAddr = False : FileClose(nFILENR) : Exit Function
            End If
            Select Case LTYPE

                Case SRTYPEHEAD
                Case SRTYPEDATA
                    NrOfBytes2 = UBound(byteVect) + 1
                    nVal += NrOfBytes2
                    addout = CInt(Address - startaddress)
                    For i = 0 To NrOfBytes2 - 1
                        oFile(addout) = byteVect(i)
                        addout += 1
                    Next
                Case SRTYPEEND
                Case SRTYPETOTALEND
                    OutTime = False
                Case SRTYPENOTHING
            End Select
        Loop
        ExportVect = oFile.ByteVect
        FileClose(nFILENR)
    End Function
    ''' <summary>
    ''' Returns the 1-based number of the first line DecodeSrec rejects, or 0 when all lines up to
    ''' END or end of file pass. Lines that are merely not S-records are not faults, since
    ''' DecodeSrec returns 0 for them.
    ''' </summary>
    Public Function CheckSrecFileCHS(ByVal FileName As String) As Integer
        On Error Resume Next


        CheckSrecFileCHS = 0
        Dim strline As String
        Dim nFILENR As Short


        ' returns the nr of faulty line
        Dim OutTime As Boolean = True
        nFILENR = CShort(FreeFile())
        FileOpen(nFILENR, FileName, OpenMode.Input)

        Dim RetVal As Integer
        Dim byteVect() As Byte
        Dim Address As Integer
        Dim Counter As Integer
        Dim LTYPE As Integer
        Dim LTYPECounter As Integer

        Do While Not (EOF(nFILENR)) And OutTime
            ' Counted before the read, so the value equals the number of the line just read.
            LTYPECounter += 1
            strline = LineInput(nFILENR)
            RetVal = DecodeSrec(strline, byteVect, Address, Counter, LTYPE)
            If RetVal <> 0 Then
                CheckSrecFileCHS = LTYPECounter : FileClose(nFILENR) : Exit Function
            End If
            If LTYPE = SRTYPETOTALEND Then
                OutTime = False
            End If
        Loop

        FileClose(nFILENR)

    End Function
    ''' <summary>
    ''' Builds or refreshes the cProgram keyed "pa" plus progNr from a program byte stream. Records
    ''' are chosen by the low seven bits of their first byte: 87 opens a block, 86 adds a module to
    ''' the latest block, and 107 sets program properties. 105 and 106 are copied through, and any
    ''' other byte is skipped one at a time. Blocks are stored under "b1" plus ID and modules under
    ''' "ma" plus ID, keys that DecodeSortingOrder later looks up.
    ''' </summary>
    Public Sub DecodeSrecordData(ByRef b() As Byte, ByVal progNr As Integer, ByRef Programs As Collection)
        On Error Resume Next
        Dim number As Integer
        Dim cprog As Program
        Dim Counter As Integer
        Dim i2 As Integer
        Dim i As Integer
        Dim PosCounter As Integer
        Dim addLevel As Integer
        Dim current As Integer

        Dim ProgCounter As Integer
        Dim curProg As cProgram
        If Programs.Count > 0 Then
            If Programs.Contains("pa" & CStr(progNr)) Then
                curProg = Programs.Item("pa" & CStr(progNr))
            End If
        End If
        If curProg Is Nothing Then
            curProg = New cProgram
            Programs.Add(curProg, "pa" & CStr(progNr))
        Else
            ' An existing program keeps its object, description and properties, but loses all old
            ' blocks before the stream is decoded again.
            curProg.Blocks = Nothing
            curProg.Blocks = New Collection
        End If
        If curProg.Description = "" Then
            curProg.Description = "Program " & CStr(progNr)
        End If
        curProg.nr = progNr
        curProg.Updated = True
        Dim mCurMod As cModule
        Dim newmodule As cModule
        ' Index 0 is skipped, matching the 1-based vectors DecodeSRECFile fills. The loop runs
        ' while Counter < UBound(b), so the last byte is never taken as a record start.
        Counter = 1
        ProgCounter = -1
        Do While Counter < UBound(b)
            PosCounter = Counter

            ' Masking with &H7F ignores the top bit, so &HD7 and &H57 both select 87.
            Select Case b(Counter) And &H7F
                Case 106
                    current = 2
                    ProgCounter += 1
                    ' Copies the fixed header size held in WProps.WProp(current) and advances
                    ' Counter past it. These buffers are shared module-wide, so each case reads
                    ' its fields right after filling them.
                    For i = 0 To WProps.WProp(current).Size_Renamed - 1
                        WProps.WProp(current).b(i) = b(Counter)
                        Counter = Counter + 1
                    Next
                Case 105
                    ProgCounter -= 1
                    current = 2
                    For i = 0 To WProps.WProp(current).Size_Renamed - 1
                        WProps.WProp(current).b(i) = b(Counter)
                        Counter = Counter + 1
                    Next
                Case 107
                    current = 3
                    For i = 0 To WProps.WProp(current).Size_Renamed - 1
                        WProps.WProp(current).b(i) = b(Counter)
                        Counter = Counter + 1
                    Next
                    ' Header bytes 1 to 7 give the version, a two-byte size, mode, priority, clock
                    ' type and protection type. The three text fields come from the lookup
                    ' helpers.
                    curProg.version = WProps.WProp(current).b(1)
                    curProg.Size_Renamed = GetUShort(WProps.WProp(current).b(2), WProps.WProp(current).b(3))
                    curProg.Mode = WProps.WProp(current).b(4)
                    curProg.prior = WProps.WProp(current).b(5)
                    curProg.cltype = WProps.WProp(current).b(6)
                    curProg.cltype_text = GetProgramClock(curProg.cltype)
                    curProg.ptype = WProps.WProp(current).b(7)
                    curProg.Ptype_text = GetProgramProtected(curProg.ptype)
                    curProg.MODE_TEXT = GetProgramMode(curProg.Mode)

                Case 86
                    current = 1
                    For i = 0 To WProps.WProp(current).Size_Renamed - 1
                        WProps.WProp(current).b(i) = b(Counter)
                        Counter = Counter + 1
                    Next
                    ' ModuleFits rejects a record whose size is below its header size or that
                    ' would run past UBound(b). That ends the whole walk, so later records in the
                    ' stream are not decoded.
                    If Not ModuleFits(b, PosCounter, GetUShort(WProps.WProp(current).b(4), WProps.WProp(current).b(5)), WProps.WProp(current).Size_Renamed) Then Exit Do
                    ' An 86 attaches to the most recent 87: its data goes under
                    ' cprog.Controls(cprog.Nr) and its cModule into mCurMod.Modules. A stream must
                    ' therefore open a block before its modules.
                    With cprog.Controls(cprog.Nr)
                        .Nr = .Nr + 1
                        ReDim Preserve .Modules(.Nr)
                        .Modules(.Nr).ID = WProps.WProp(current).b(3)
                        .Modules(.Nr).mnext = WProps.WProp(current).b(1)
                        .Modules(.Nr).Size_Renamed = GetUShort(WProps.WProp(current).b(4), WProps.WProp(current).b(5))
                        .Modules(.Nr).typ = WProps.WProp(current).b(2)
                        ReDim cprog.Controls(cprog.Nr).Modules(cprog.Controls(cprog.Nr).Nr).ModuleData(.Modules(.Nr).Size_Renamed - 1)
                        ' Copying restarts at PosCounter, so ModuleData holds the full record with
                        ' its header. Counter then jumps to PosCounter plus the size; for example,
                        ' size 20 at position 10 moves Counter to 30.
                        Counter = PosCounter - 1
                        For i2 = 0 To .Modules(.Nr).Size_Renamed - 1
                            Counter = Counter + 1
                            .Modules(.Nr).ModuleData(i2) = b(Counter)
                        Next

                        Counter = PosCounter + .Modules(.Nr).Size_Renamed
                        .Modules(.Nr).ModuleName = SigStr(.Modules(.Nr).typ)
                        newmodule = Nothing
                        newmodule = New cModule
                        newmodule.IsBlock = False
                        newmodule.ModID = .Modules(.Nr).ID
                        newmodule.ModName = .Modules(.Nr).ModuleName
                        newmodule.ModType = .Modules(.Nr).typ
                        newmodule.Size_Renamed = .Modules(.Nr).Size_Renamed
                        newmodule.BlockID = mCurMod.BlockID
                        newmodule.ProgID = progNr
                        GetModDef(newmodule)
                        ' A repeated module ID within one block collides on its key. Under On
                        ' Error Resume Next the Add fails silently and the earlier module stays in
                        ' the collection.
                        mCurMod.Modules.Add(newmodule, "ma" & CStr(newmodule.ModID))
                        DecodeModule(cprog.Controls(cprog.Nr).Modules(cprog.Controls(cprog.Nr).Nr).ModuleData, newmodule)
                        newmodule.SetByteString(cprog.Controls(cprog.Nr).Modules(cprog.Controls(cprog.Nr).Nr).ModuleData)

                    End With

                Case 87

                    current = 1
                    For i = 0 To WProps.WProp(current).Size_Renamed - 1
                        WProps.WProp(current).b(i) = b(Counter)
                        Counter = Counter + 1
                    Next
                    If Not ModuleFits(b, PosCounter, GetUShort(WProps.WProp(current).b(4), WProps.WProp(current).b(5)), WProps.WProp(current).Size_Renamed) Then Exit Do

                    ' cprog is a fresh local on each call, so the control arrays exist only during
                    ' this walk; the lasting result is the cModule tree under curProg.
                    cprog.Nr += 1
                    ReDim Preserve cprog.Controls(cprog.Nr)

                    cprog.Controls(cprog.Nr).Control.ID = WProps.WProp(current).b(3)
                    cprog.Controls(cprog.Nr).Control.mnext = WProps.WProp(current).b(1)

                    cprog.Controls(cprog.Nr).Control.Size_Renamed = GetUShort(WProps.WProp(current).b(4), WProps.WProp(current).b(5))
                    cprog.Controls(cprog.Nr).Control.typ = WProps.WProp(current).b(2)

                    cprog.Controls(cprog.Nr).Control.ModuleName = SigStr(cprog.Controls(cprog.Nr).Control.typ)

                    ReDim cprog.Controls(cprog.Nr).Control.ModuleData(cprog.Controls(cprog.Nr).Control.Size_Renamed - 1)

                    Counter = PosCounter - 1

                    For i2 = 0 To cprog.Controls(cprog.Nr).Control.Size_Renamed - 1 ' decode it before
                        Counter = Counter + 1
                        cprog.Controls(cprog.Nr).Control.ModuleData(i2) = b(Counter)
                    Next
                    Counter = PosCounter + cprog.Controls(cprog.Nr).Control.Size_Renamed

                    mCurMod = Nothing
                    mCurMod = New cModule
                    mCurMod.IsBlock = True
                    mCurMod.Modules = New Collection
                    mCurMod.ModID = cprog.Controls(cprog.Nr).Control.ID
                    mCurMod.BlockID = mCurMod.ModID
                    mCurMod.ProgID = progNr
                    number = mCurMod.ModID
                    mCurMod.ModName = cprog.Controls(cprog.Nr).Control.ModuleName
                    mCurMod.ModType = cprog.Controls(cprog.Nr).Control.typ
                    mCurMod.Size_Renamed = cprog.Controls(cprog.Nr).Control.Size_Renamed
                    GetModDef(mCurMod)
                    ' A second block whose ID is already in Blocks collides the same way and is
                    ' not stored, but later 86 records still attach to it through mCurMod.
                    curProg.Blocks.Add(mCurMod, "b1" & CStr(mCurMod.ModID))
                    DecodeModule(cprog.Controls(cprog.Nr).Control.ModuleData, mCurMod)
                    current = 1
                ' 110 advances one byte, the same as an unknown value.
                Case 110
                    Counter = Counter + 1

                Case Else
                    Counter = Counter + 1
            End Select

            If addLevel < ProgCounter Then
                addLevel = ProgCounter
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Example: PosCounter 10, ModSize 20 and UBound(b) 29 fits, because 10+20-1 = 29. ModSize 21
    ''' does not fit, and neither does any size smaller than the header copied for the record.
    ''' </summary>
    Private Function ModuleFits(ByRef b() As Byte, ByVal PosCounter As Integer, ByVal ModSize As Integer, ByVal HeadSize As Integer) As Boolean
        Return ModSize >= HeadSize AndAlso PosCounter + ModSize - 1 <= UBound(b)
    End Function
    ''' <summary>
    ''' Uses the same record layouts, masks, keys and size checks as DecodeSrecordData, step for
    ''' step, on a byte vector the caller supplies. A change to either walk needs the same change in
    ''' the other.
    ''' </summary>
    Public Sub DecodeByteData(ByRef b() As Byte, ByVal progNr As Integer, ByRef Programs As Collection)
        On Error Resume Next
        Dim number As Integer
        Dim cprog As Program
        Dim Counter As Integer
        Dim i2 As Integer
        Dim i As Integer
        Dim PosCounter As Integer
        Dim addLevel As Integer
        Dim current As Integer

        Dim ProgCounter As Integer
        Dim curProg As cProgram
        If Programs.Count > 0 Then
            If Programs.Contains("pa" & CStr(progNr)) Then
                curProg = Programs.Item("pa" & CStr(progNr))
            End If
        End If
        If curProg Is Nothing Then
            curProg = New cProgram
            Programs.Add(curProg, "pa" & CStr(progNr))
        Else
            curProg.Blocks = Nothing
            curProg.Blocks = New Collection
        End If
        If curProg.Description = "" Then
            curProg.Description = "Program " & CStr(progNr)
        End If
        curProg.nr = progNr
        curProg.Updated = True
        Dim mCurMod As cModule
        Dim newmodule As cModule
        Counter = 1
        ProgCounter = -1
        Do While Counter < UBound(b)
            PosCounter = Counter

            Select Case b(Counter) And &H7F
                Case 106
                    current = 2
                    ProgCounter += 1
                    For i = 0 To WProps.WProp(current).Size_Renamed - 1
                        WProps.WProp(current).b(i) = b(Counter)
                        Counter = Counter + 1
                    Next
                Case 105
                    ProgCounter -= 1
                    current = 2
                    For i = 0 To WProps.WProp(current).Size_Renamed - 1
                        WProps.WProp(current).b(i) = b(Counter)
                        Counter = Counter + 1
                    Next
                Case 107
                    current = 3
                    For i = 0 To WProps.WProp(current).Size_Renamed - 1
                        WProps.WProp(current).b(i) = b(Counter)
                        Counter = Counter + 1
                    Next
                    curProg.version = WProps.WProp(current).b(1)
                    curProg.Size_Renamed = GetUShort(WProps.WProp(current).b(2), WProps.WProp(current).b(3))
                    curProg.Mode = WProps.WProp(current).b(4)
                    curProg.prior = WProps.WProp(current).b(5)
                    curProg.cltype = WProps.WProp(current).b(6)
                    curProg.cltype_text = GetProgramClock(curProg.cltype)
                    curProg.ptype = WProps.WProp(current).b(7)
                    curProg.Ptype_text = GetProgramProtected(curProg.ptype)
                    curProg.MODE_TEXT = GetProgramMode(curProg.Mode)
                Case 86
                    current = 1
                    For i = 0 To WProps.WProp(current).Size_Renamed - 1
                        WProps.WProp(current).b(i) = b(Counter)
                        Counter = Counter + 1
                    Next
                    If Not ModuleFits(b, PosCounter, GetUShort(WProps.WProp(current).b(4), WProps.WProp(current).b(5)), WProps.WProp(current).Size_Renamed) Then Exit Do
                    With cprog.Controls(cprog.Nr)
                        .Nr = .Nr + 1
                        ReDim Preserve .Modules(.Nr)
                        .Modules(.Nr).ID = WProps.WProp(current).b(3)
                        .Modules(.Nr).mnext = WProps.WProp(current).b(1)
                        .Modules(.Nr).Size_Renamed = GetUShort(WProps.WProp(current).b(4), WProps.WProp(current).b(5))
                        .Modules(.Nr).typ = WProps.WProp(current).b(2)
                        ReDim cprog.Controls(cprog.Nr).Modules(cprog.Controls(cprog.Nr).Nr).ModuleData(.Modules(.Nr).Size_Renamed - 1)
                        Counter = PosCounter - 1
                        For i2 = 0 To .Modules(.Nr).Size_Renamed - 1
                            Counter = Counter + 1
                            .Modules(.Nr).ModuleData(i2) = b(Counter)
                        Next

                        Counter = PosCounter + .Modules(.Nr).Size_Renamed
                        .Modules(.Nr).ModuleName = SigStr(.Modules(.Nr).typ)
                        newmodule = Nothing
                        newmodule = New cModule
                        newmodule.IsBlock = False
                        newmodule.ModID = .Modules(.Nr).ID
                        newmodule.ModName = .Modules(.Nr).ModuleName
                        newmodule.ModType = .Modules(.Nr).typ
                        newmodule.Size_Renamed = .Modules(.Nr).Size_Renamed
                        newmodule.BlockID = mCurMod.BlockID
                        newmodule.ProgID = progNr
                        GetModDef(newmodule)
                        mCurMod.Modules.Add(newmodule, "ma" & CStr(newmodule.ModID))
                        DecodeModule(cprog.Controls(cprog.Nr).Modules(cprog.Controls(cprog.Nr).Nr).ModuleData, newmodule)
                        newmodule.SetByteString(cprog.Controls(cprog.Nr).Modules(cprog.Controls(cprog.Nr).Nr).ModuleData)
                    End With

                Case 87
                    current = 1
                    For i = 0 To WProps.WProp(current).Size_Renamed - 1
                        WProps.WProp(current).b(i) = b(Counter)
                        Counter = Counter + 1
                    Next
                    If Not ModuleFits(b, PosCounter, GetUShort(WProps.WProp(current).b(4), WProps.WProp(current).b(5)), WProps.WProp(current).Size_Renamed) Then Exit Do
                    cprog.Nr += 1
                    ReDim Preserve cprog.Controls(cprog.Nr)
                    cprog.Controls(cprog.Nr).Control.ID = WProps.WProp(current).b(3)
                    cprog.Controls(cprog.Nr).Control.mnext = WProps.WProp(current).b(1)

                    cprog.Controls(cprog.Nr).Control.Size_Renamed = GetUShort(WProps.WProp(current).b(4), WProps.WProp(current).b(5))
                    cprog.Controls(cprog.Nr).Control.typ = WProps.WProp(current).b(2)
                    cprog.Controls(cprog.Nr).Control.ModuleName = SigStr(cprog.Controls(cprog.Nr).Control.typ)
                    ReDim cprog.Controls(cprog.Nr).Control.ModuleData(cprog.Controls(cprog.Nr).Control.Size_Renamed - 1)

                    Counter = PosCounter - 1

                    For i2 = 0 To cprog.Controls(cprog.Nr).Control.Size_Renamed - 1 ' decode it before
                        Counter = Counter + 1
                        cprog.Controls(cprog.Nr).Control.ModuleData(i2) = b(Counter)
                    Next
                    Counter = PosCounter + cprog.Controls(cprog.Nr).Control.Size_Renamed

                    mCurMod = Nothing
                    mCurMod = New cModule
                    mCurMod.IsBlock = True
                    mCurMod.Modules = New Collection
                    mCurMod.ModID = cprog.Controls(cprog.Nr).Control.ID
                    mCurMod.BlockID = mCurMod.ModID
                    mCurMod.ProgID = progNr
                    number = mCurMod.ModID
                    mCurMod.ModName = cprog.Controls(cprog.Nr).Control.ModuleName
                    mCurMod.ModType = cprog.Controls(cprog.Nr).Control.typ
                    mCurMod.Size_Renamed = cprog.Controls(cprog.Nr).Control.Size_Renamed
                    GetModDef(mCurMod)
                    ' The "b1" key and the "ma" keys added to each block's Modules are what
                    ' DecodeSortingOrder uses to find these objects again.
                    curProg.Blocks.Add(mCurMod, "b1" & CStr(mCurMod.ModID))
                    DecodeModule(cprog.Controls(cprog.Nr).Control.ModuleData, mCurMod)
                    current = 1
                Case 110
                    Counter = Counter + 1

                Case Else
                    Counter = Counter + 1
            End Select

            If addLevel < ProgCounter Then
                addLevel = ProgCounter
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Reads the next-module links for a program that has already been decoded. Unlike the decoders
    ''' above, this walk starts at index 0 and reads sizes with Conv2USHORT in the given ByteOrder.
    ''' A header's size counts the header, so the next record starts cSize bytes after this one.
    ''' </summary>
    Public Sub DecodeSortingOrder(ByRef b() As Byte, ByRef mProg As cProgram, ByVal ByteOrder As Integer)
        Dim Counter As Integer
        Dim i As Integer
        Dim cSize As Integer
        Dim PosCounter As Integer
        Dim addLevel As Integer
        Dim current As Integer
        Dim ProgCounter As Integer
        Dim nextcode As Byte
        Dim nextmodule As Byte
        Dim curMod As cModule
        Dim curBlock As cModule
        On Error Resume Next
        Counter = 0
        ProgCounter = -1
        ' Must run after the program's blocks exist. It looks blocks up in mProg.Blocks by "b1"
        ' plus ID and modules by "ma" plus ID inside the latest block.
        Do While Counter < UBound(b)
            PosCounter = Counter

            Select Case b(Counter) And &H7F
                ' 105, 106 and 107 only advance past their fixed headers; this walk takes nothing
                ' from them.
                Case 106
                    current = 2
                    ProgCounter += 1
                    For i = 0 To WProps.WProp(current).Size_Renamed - 1
                        WProps.WProp(current).b(i) = b(Counter)
                        Counter = Counter + 1
                    Next
                Case 105
                    ProgCounter -= 1
                    current = 2
                    For i = 0 To WProps.WProp(current).Size_Renamed - 1
                        WProps.WProp(current).b(i) = b(Counter)
                        Counter = Counter + 1
                    Next
                Case 107
                    current = 3
                    For i = 0 To WProps.WProp(current).Size_Renamed - 1
                        WProps.WProp(current).b(i) = b(Counter)
                        Counter = Counter + 1
                    Next

                Case 86
                    current = 1
                    For i = 0 To WProps.WProp(current).Size_Renamed - 1
                        WProps.WProp(current).b(i) = b(Counter)
                        Counter = Counter + 1
                    Next
                    nextmodule = WProps.WProp(current).b(3)
                    nextcode = WProps.WProp(current).b(1)
                    cSize = Conv2USHORT(WProps.WProp(current).b(4), WProps.WProp(current).b(5), ByteOrder)
                    ' A module record seen before any block is skipped, since curBlock is still
                    ' Nothing.
                    If Not curBlock Is Nothing Then
                        ' Clearing first matters. A missing key raises inside the lookup, On Error
                        ' Resume Next skips the assignment and curMod stays Nothing, so the test
                        ' below ignores unknown IDs.
                        curMod = Nothing
                        curMod = CType(curBlock.Modules("ma" & CStr(nextmodule)), cModule)
                        If Not curMod Is Nothing Then
                            curMod.NextMo = nextcode
                        End If
                    End If
                    Counter = PosCounter + cSize
                Case 87
                    current = 1
                    For i = 0 To WProps.WProp(current).Size_Renamed - 1
                        WProps.WProp(current).b(i) = b(Counter)
                        Counter = Counter + 1
                    Next

                    nextmodule = WProps.WProp(current).b(3)
                    nextcode = WProps.WProp(current).b(1)
                    cSize = Conv2USHORT(WProps.WProp(current).b(4), WProps.WProp(current).b(5), ByteOrder)
                    Counter = PosCounter + cSize
                    ' Cleared for the same reason as curMod. curBlock then stays set for the 86
                    ' records that follow until the next 87.
                    curBlock = Nothing
                    curBlock = CType(mProg.Blocks("b1" & CStr(nextmodule)), cModule)
                    If Not curBlock Is Nothing Then
                        curBlock.NextMo = nextcode
                    End If

                ' There is no 110 case here. It falls through to this branch and advances one
                ' byte, just as in the decoders.
                Case Else
                    Counter = Counter + 1
            End Select

            If addLevel < ProgCounter Then
                addLevel = ProgCounter
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Fills the setup chosen by FileNr from that file's bytes, read as big-endian 32-bit words.
    ''' Numbers 1536, 1538 and 1621 map to setups "ga", "ha" and "ia", and 1616 to 1620 map to "ja"
    ''' plus the number. A file missing from ounit.colFiles leaves everything unchanged.
    ''' </summary>
    Public Sub DecodeSrecordSetup(ByRef ounit As cUnit, ByVal FileNr As Integer)
        Dim i As Integer
        Dim bData(3) As Byte
        Dim retval As Integer
        Dim lCounter As Integer
        On Error Resume Next
        ' change to 1006 for later sipm version
        Dim setupvalues() As Integer
        Dim hSetup As cSetup
        Dim mRF As cFile
        If ounit.colFiles.Contains("R" & FileNr) Then
            mRF = ounit.colFiles("R" & CStr(FileNr))
        Else
            Exit Sub
        End If
        ' From here errors are raised, so a missing setup key, or more words than setupvalues
        ' holds, stops the call instead of being skipped.
        On Error GoTo 0
        ' 1001 slots hold the words of up to 4004 bytes; slots not filled stay 0.
        ReDim setupvalues(1000)

        Select Case FileNr
            Case 1536, 1538, 1621
                ' Reads mRF from index 1 in steps of 4. For example, bytes 00 00 01 02 give 258 in
                ' setupvalues(0).
                For i = 1 To mRF.NrOfBytes Step 4
                    bData(3) = mRF(0 + i)
                    bData(2) = mRF(1 + i)
                    bData(1) = mRF(2 + i)
                    bData(0) = mRF(3 + i)
                    retval = BitConverter.ToInt32(bData, 0)
                    setupvalues(lCounter) = retval
                    lCounter += 1
                Next
        End Select
        Select Case FileNr
            Case 1536

                ' Each setup must already exist in ounit.colSetups under its key, or the lookup
                ' raises.
                hSetup = CType(ounit.colSetups("ga"), cSetup)
            Case 1538
                hSetup = CType(ounit.colSetups("ha"), cSetup)
            Case 1621
                hSetup = CType(ounit.colSetups("ia"), cSetup)
            Case 1616, 1617, 1618, 1619, 1620
                hSetup = CType(ounit.colSetups("ja" & CStr(FileNr)), cSetup)
        End Select
        hSetup.ValueVect = Compatibility.VB6.Support.CopyArray(setupvalues)
    End Sub
    ''' <summary>
    ''' Uses the same word decoding as DecodeSrecordSetup, for the I/O card keyed "ja" plus FileNr.
    ''' Any file number is accepted, and a missing file returns without change.
    ''' </summary>
    Public Sub DecodeIOSetupFile(ByRef ounit As cUnit, ByVal FileNr As Integer)
        Dim i As Integer
        Dim bData(3) As Byte
        Dim retval As Integer
        Dim lCounter As Integer
        On Error Resume Next
        ' change to 1006 for later sipm version
        Dim setupvalues() As Integer
        Dim hCard As cIOCard
        Dim mRF As cFile

        If ounit.colFiles.Contains("R" & FileNr) Then
            mRF = ounit.colFiles("R" & CStr(FileNr))
        End If
        On Error GoTo 0
        ' mRF stays Nothing when the key is absent, because the suppressed error skipped the
        ' assignment.
        If mRF Is Nothing Then Exit Sub
        ReDim setupvalues(1000)
        For i = 1 To mRF.NrOfBytes Step 4
            bData(3) = mRF(0 + i)
            bData(2) = mRF(1 + i)
            bData(1) = mRF(2 + i)
            bData(0) = mRF(3 + i)
            retval = BitConverter.ToInt32(bData, 0)
            setupvalues(lCounter) = retval
            lCounter += 1
        Next
        ' A missing card key raises here, since errors are no longer suppressed.
        hCard = CType(ounit.colIoCards("ja" & CStr(FileNr)), cIOCard)
        hCard.ValueVect = Compatibility.VB6.Support.CopyArray(setupvalues)

    End Sub
    ''' <summary>
    ''' Uses the same word decoding, written to ounit.Siox whatever the value of FileNr.
    ''' </summary>
    Public Sub DecodeSIOXSetupFile(ByRef ounit As cUnit, ByVal FileNr As Integer)
        Dim i As Integer
        Dim bData(3) As Byte
        Dim retval As Integer
        Dim lCounter As Integer
        On Error Resume Next
        ' change to 1006 for later sipm version
        Dim setupvalues() As Integer
        Dim hCard As cSIOX
        Dim mRF As cFile

        mRF = ounit.colFiles("R" & CStr(FileNr))
        On Error GoTo 0
        ReDim setupvalues(1000)
        For i = 1 To mRF.NrOfBytes Step 4
            bData(3) = mRF(0 + i)
            bData(2) = mRF(1 + i)
            bData(1) = mRF(2 + i)
            bData(0) = mRF(3 + i)
            retval = BitConverter.ToInt32(bData, 0)
            setupvalues(lCounter) = retval
            lCounter += 1
        Next
        hCard = ounit.Siox
        hCard.ValueVect = Compatibility.VB6.Support.CopyArray(setupvalues)
    End Sub
    ''' <summary>
    ''' Reads the file as a zero-terminated character string and stores it in the SystemData field
    ''' chosen by FileNr. A missing file stores an empty string and so clears that field. Numbers
    ''' other than the five listed change nothing.
    ''' </summary>
    Public Sub DecodeSystemSetupFile(ByRef ounit As cUnit, ByVal FileNr As Integer)
        Dim strConvert As String
        strConvert = ""
        Dim mRF As cFile
        Dim i As Integer
        If ounit.colFiles.Contains("R" & FileNr) = False Then
            strConvert = ""
        Else
            mRF = ounit.colFiles("R" & CStr(FileNr))


            ' Each byte becomes one character through Chr, read from index 1. The first zero byte
            ' ends the text even if more bytes follow.
            For i = 1 To mRF.NrOfBytes
                If mRF(i) = &H0 Then
                    Exit For
                End If
                strConvert = strConvert & Chr(CInt(mRF(i)))
            Next
        End If


        Select Case FileNr
            Case 1570
                ounit.SystemData.Password = strConvert
            Case 1623
                ounit.SystemData.UserCon = strConvert
            Case 1624
                ounit.SystemData.PWCon = strConvert
            Case 1625
                ounit.SystemData.UserSlip = strConvert
            Case 1626

                ounit.SystemData.PWSlip = strConvert

        End Select
    End Sub

    ''' <summary>
    ''' Decodes program files 1 to 255 that are not yet marked Decoded. Since DecodeSRECFile clears
    ''' the mark on every new S0, only files received or refreshed since the last pass are rebuilt.
    ''' </summary>
    Public Sub DecodeSRecords2(ByRef u As cUnit)
        On Error Resume Next
        Dim mFile As cFile
        For Each mFile In u.colFiles
            If mFile.FileNr > 0 And mFile.FileNr < 256 And mFile.Decoded = False Then
                DecodeSrecordData(mFile.ByteVect, mFile.FileNr, u.Programs)
                mFile.Decoded = True
            End If
        Next
    End Sub
    ''' <summary>
    ''' Looks up a saved file for progNr in GlobalFileSave.Files and decodes it into u.Programs. It
    ''' returns 0 with p2 set to the program on success, 2 if the saved bytes are empty, and 1 if no
    ''' saved file matches. The first match ends the search.
    ''' </summary>
    Public Function DecodeProgramBackup(ByRef u As cUnit, ByVal progNr As Integer, ByRef p2 As cProgram) As Integer
        Dim i As Integer
        DecodeProgramBackup = 1
        On Error Resume Next
        Dim mBytes() As Byte
        Dim nrbytes As Integer
        ' Saved entries are scanned from index 1 to Nr.
        For i = 1 To GlobalFileSave.Files.Nr
            If GlobalFileSave.Files.FileData(i).FileNr = progNr Then
                mBytes = GlobalFileSave.Files.FileData(i).b
                nrbytes = UBound(mBytes) + 1
                If nrbytes < 1 Then
                    DecodeProgramBackup = 2
                    Exit For
                End If
                DecodeSrecordData(mBytes, progNr, u.Programs)
                p2 = Nothing
                p2 = CType(u.Programs("pa" & CStr(progNr)), cProgram)
                DecodeProgramBackup = 0
                Exit For
            End If
        Next
    End Function
    Public Function GetProgramFromSRecord(ByVal progNr As Integer) As cProgram
        'for cycle selecting certain cycles dowload
    End Function
    ''' <summary>
    ''' Val parses the text after the &amp;H prefix; for example, "1A" gives 26. DecodeSrec uses
    ''' this for count and address fields of two to eight hex characters.
    ''' </summary>
    Public Function HexToDec(ByRef HexValue As String) As Integer
        On Error Resume Next

        HexToDec = CInt(Val("&H" & HexValue))
    End Function
    ''' <summary>
    ''' Same conversion as HexToDec, used on single two-character pairs, so valid hex gives results
    ''' in 0..255.
    ''' </summary>
    Public Function HexToByte(ByRef HexValue As String) As Integer
        On Error Resume Next


        ' Rende HexValue il valore decimale equivalente.
        HexToByte = CInt(Val("&H" & HexValue))
    End Function
    ''' <summary>
    ''' Cuts the S-record text out of d, from the first "S003" to the END marker, and stores it with
    ''' timestamps in GlobalFileSave.SrecDump before CreateFiles and SaveFIle run. "S003" is how
    ''' every header from CreateSRECORDHead begins.
    ''' </summary>
    Sub SrecUpload(ByRef d As String)
        On Error Resume Next
        Dim li As Integer
        Dim lx As Integer
        Dim str1 As String
        li = InStr(1, d, "S003", CompareMethod.Text)
        lx = InStr(1, d, "END", CompareMethod.Text)
        ' The length lx-li+4 keeps END and one character after it. For example, li = 1 and lx =
        ' 101 take characters 1 to 104.
        str1 = Mid(d, li, lx - li + 4)
        ' FirstBackup is set only for the first dump, while LastUpdated and LastChanged change on
        ' every call.
        If Not (GlobalFileSave.SrecDump.Exists) Then
            GlobalFileSave.SrecDump.Exists = True
            GlobalFileSave.SrecDump.FirstBackup = Now
        End If
        GlobalFileSave.SrecDump.str1 = str1
        GlobalFileSave.SrecDump.LastUpdated = Now
        GlobalFileSave.SrecDump.LastChanged = Now
        CreateFiles(True)
        SaveFIle("", True)
    End Sub
    ''' <summary>
    ''' Makes the same cut for the battery dump, ending at the fixed S8 line instead of END and
    ''' storing into GlobalFileSave.BattDump. No files are written here.
    ''' </summary>
    Sub SrecUploadBatt(ByRef d As String)
        On Error Resume Next
        Dim li As Integer
        Dim lx As Integer
        Dim str1 As String
        li = InStr(1, d, "S003", CompareMethod.Text)
        lx = InStr(1, d, "S804000000FB", CompareMethod.Text)
        ' The +13 covers the 12-character S8 line and one character after it.
        str1 = Mid(d, li, lx - li + 13)
        If Not (GlobalFileSave.BattDump.Exists) Then
            GlobalFileSave.BattDump.Exists = True
            GlobalFileSave.BattDump.FirstBackup = Now
        End If
        GlobalFileSave.BattDump.str1 = str1
        GlobalFileSave.BattDump.LastUpdated = Now
        GlobalFileSave.BattDump.LastChanged = Now
    End Sub
    ''' <summary>
    ''' Reads sFileName to its end in CHUNK_SIZE pieces without keeping the data. ReadBytes returns
    ''' an empty array at end of stream, which ends the loop.
    ''' </summary>
    Sub rBytes(ByVal sFileName As String, ByVal CHUNK_SIZE As Int32)
        Using r As New IO.FileStream( _
            sFileName, IO.FileMode.Open, IO.FileAccess.Read)

            Using r2 As New IO.BinaryReader( _
                r, New System.Text.ASCIIEncoding)

                Dim buffer(CHUNK_SIZE) As Byte
                buffer = r2.ReadBytes(CHUNK_SIZE)
                While buffer.Length > 0
                    buffer = r2.ReadBytes(CHUNK_SIZE)
                End While
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Streams the binary file sFileName into S-record text in sFileNameW: an S0 header for FileNr,
    ''' S2 lines from address &amp;H100000, then the fixed S8 line. Each line ends in CR, optionally
    ''' followed by LF. A missing source returns without writing, and an existing target is deleted
    ''' first so CreateNew succeeds.
    ''' </summary>
    Sub CreateSrecordsFile(ByVal sFileName As String, ByVal sFileNameW As String, ByVal FileNr As Integer, ByVal StartAddress As Integer, ByVal IncludeCrLast As Boolean, ByVal IncludeLF As Boolean, ByVal CHUNK_SIZE As Int32)
        Dim str As String
        Dim Counter As Integer
        Dim Address As Integer
        Dim encodingASCII As System.Text.Encoding = System.Text.Encoding.ASCII
        Dim byteBlock() As Byte
        Dim bCont As Boolean
        On Error Resume Next
        ' With &H100000 as the start, the first line's address field reads 100000 and the next
        ' reads 100020.
        Address = 1048576
        Dim cS As String
        Dim compleString As String
        If IncludeLF Then
            cS = Chr(10)
        Else
            cS = ""
        End If
        CreateSRECORDHead(FileNr, str)
        str = str & Chr(13) & cS
        compleString &= str
        If Dir(sFileName) = "" Then Exit Sub
        If Dir(sFileNameW) <> "" Then Kill(sFileNameW)
        Using fileW As New IO.FileStream( _
            sFileNameW, IO.FileMode.CreateNew, IO.FileAccess.Write)

            Using r As New IO.FileStream( _
                sFileName, IO.FileMode.Open, IO.FileAccess.Read)

                Using r2 As New IO.BinaryReader( _
                    r, New System.Text.ASCIIEncoding)
                    Using writer As New IO.BinaryWriter(fileW, New System.Text.ASCIIEncoding)

                        writer.Write(encodingASCII.GetBytes(str))
                        bCont = True
                        While bCont
                            ' Counter restarts at 0 for every chunk while Address carries on.
                            ' Addresses therefore follow file offsets only when CHUNK_SIZE is a
                            ' multiple of 32.
                            Counter = 0
                            ReDim byteBlock(CHUNK_SIZE - 1)
                            byteBlock = r2.ReadBytes(CHUNK_SIZE)
                            If byteBlock.Length > 0 Then
                                ' BinaryReader.ReadBytes returns fewer bytes than asked only at
                                ' end of stream. So only the last chunk can be short, and only its
                                ' last line can be padded to even length.
                                If byteBlock.Length <> CHUNK_SIZE Then
                                    ReDim Preserve byteBlock(byteBlock.Length - 1)
                                End If
                                ' Any non-empty value enters the loop. It ends when
                                ' CreateSrecordLine returns "" after the chunk's last byte.
                                str = "D"
                                Do While str <> ""
                                    str = CreateSrecordLine(byteBlock, Address, Counter, False)
                                    If str <> "" Then
                                        str = str & Chr(13) & cS
                                        'for real file
                                        writer.Write(encodingASCII.GetBytes(str))
                                    Else
                                        str = ""
                                    End If

                                Loop
                            Else
                                bCont = False
                            End If
                        End While
                        'here sheuld s804000000FB
                        str = "S804000000FB" & Chr(13) & cS
                        'for real file
                        writer.Write(encodingASCII.GetBytes(str))
                        compleString &= str
                    End Using
                End Using
            End Using
        End Using

    End Sub
    ''' <summary>
    ''' Works like CreateSrecordsFile, except that the S0 header is written only when IncludeHeader
    ''' is True. Without it strd stays "", and the first write adds nothing to the file.
    ''' </summary>
    Sub CreateSrecordsFileAbs(ByVal sFileName As String, ByVal sFileNameW As String, ByVal FileNr As Integer, ByVal StartAddress As Integer, ByVal IncludeCrLast As Boolean, ByVal IncludeLF As Boolean, ByVal CHUNK_SIZE As Int32, ByVal IncludeHeader As Boolean)
        Dim Counter As Integer
        Dim Address As Integer
        Dim encodingASCII As System.Text.Encoding = System.Text.Encoding.ASCII
        Dim byteBlock() As Byte
        Dim bCont As Boolean
        On Error Resume Next
        Dim compleString As String = ""
        Dim cS As String
        Dim strd As String = ""
        Address = 1048576
        If IncludeLF Then
            cS = Chr(10)
        Else
            cS = ""
        End If
        If IncludeHeader Then
            CreateSRECORDHead(FileNr, strd)
            strd = strd & Chr(13) & cS
            compleString &= strd
        End If
        If Dir(sFileName) = "" Then Exit Sub
        If Dir(sFileNameW) <> "" Then Kill(sFileNameW)
        Using fileW As New IO.FileStream( _
            sFileNameW, IO.FileMode.CreateNew, IO.FileAccess.Write)

            Using r As New IO.FileStream( _
                sFileName, IO.FileMode.Open, IO.FileAccess.Read)

                Using r2 As New IO.BinaryReader( _
                    r, New System.Text.ASCIIEncoding)
                    Using writer As New IO.BinaryWriter(fileW, New System.Text.ASCIIEncoding)

                        writer.Write(encodingASCII.GetBytes(strd))
                        bCont = True
                        While bCont
                            Counter = 0
                            ReDim byteBlock(CHUNK_SIZE - 1)
                            byteBlock = r2.ReadBytes(CHUNK_SIZE)
                            If byteBlock.Length > 0 Then
                                If byteBlock.Length <> CHUNK_SIZE Then
                                    ReDim Preserve byteBlock(byteBlock.Length - 1)
                                End If
                                strd = "D"
                                Do While strd <> ""
                                    strd = CreateSrecordLine(byteBlock, Address, Counter, False)
                                    If strd <> "" Then
                                        strd = strd & Chr(13) & cS
                                        'for real file
                                        writer.Write(encodingASCII.GetBytes(strd))
                                    Else
                                        strd = ""
                                    End If

                                Loop
                            Else
                                bCont = False
                            End If
                        End While
                        'here sheuld s804000000FB
                        strd = "S804000000FB" & Chr(13) & cS
                        'for real file
                        writer.Write(encodingASCII.GetBytes(strd))
                        compleString &= strd
                    End Using
                End Using
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Reads the S-record file sfilename whole, appends an END line and runs commands 39 (with
    ''' snr), 59 and 38 (with the text) over t in that order. The first nonzero result is returned
    ''' at once and later commands are skipped; otherwise the result of 38 is returned.
    ''' </summary>
    Function SendSrecordsFile(ByVal sfilename As String, ByVal t As TelnetConnection, ByVal owner As Form, ByVal snr As Integer) As Integer
        Dim i As Integer
        Dim lFileSize As Integer
        Dim nFILENR As Integer

        lFileSize = CInt(FileLen(sfilename))
        ' The whole file is read by one FileGet into an array sized from FileLen, then turned into
        ' text as ASCII.
        Dim bytarr(lFileSize - 1) As Byte
        Dim s As String
        nFILENR = FreeFile()
        FileOpen(nFILENR, sfilename, OpenMode.Binary)
        FileGet(nFILENR, bytarr)
        FileClose(nFILENR)
        s = System.Text.Encoding.ASCII.GetString(bytarr)
        ' END is the marker that DecodeSrec reports as the end of the whole transfer and that
        ' SrecUpload cuts at.
        s &= "END" & vbCrLf
        i = ExecuteCommand(39, t, owner, snr, "", Nothing, Nothing, Nothing, Nothing)
        If i <> 0 Then
            SendSrecordsFile = i
            Exit Function
        End If
        i = ExecuteCommand(59, t, owner, 0, "", Nothing, Nothing, Nothing, Nothing)
        If i <> 0 Then
            SendSrecordsFile = i
            Exit Function
        End If
        i = ExecuteCommand(38, t, owner, 0, s, Nothing, Nothing, Nothing, Nothing)
        SendSrecordsFile = i
    End Function
End Module
