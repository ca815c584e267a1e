' Decodes signal package ("pac") definitions and values from byte images built from S-record data,
' and moves their tag names and descriptions to and from tab-separated text files. DecodePacFile
' reads a configuration block and one definition record per pac into Conf, Head and Sdef, and
' builds a cPac for each in the unit's colPacs. DecodeBArea and DecodeBAreafILE read a header and
' a pac directory into gSIG_AREA, then call DecodePacArea, which decodes each pac's static block
' and list entries and writes a text dump. The module-level structures are shared and overwritten
' by each decode, so the directory must be filled before DecodePacArea runs. Option Compare Text
' makes every string comparison and Select Case in the module case-insensitive.
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility.VB6

Module modPACS
    ''' <summary>
    ''' DecodePacImport accepts pac names of 1 to this many characters, and the directory entries
    ''' read by DecodeBArea use a name field of this width.
    ''' </summary>
    Public Const SNAME_LEN = 8
    ''' <summary>
    ''' Pac type codes as stored in the typed byte of a definition record. GetPacType turns only the
    ''' SPAC and SLIST codes into text.
    ''' </summary>
    Public Const PACTYPE_SPAC = 17
    Public Const PACTYPE_TPAC = 18
    Public Const PACTYPE_EPAC = 20
    Public Const PACTYPE_SLIST = 33
    Public Const PACTYPE_TLIST = 34
    Public Const PACTYPE_ELIST = 36
    ''' <summary>
    ''' Module type codes that GetPacInfo selects on. The two list kinds read a fourth count input
    ''' into PNT, and the two single-pac kinds set PNT to 0.
    ''' </summary>
    Public Const MODID_RSPAC = 52
    Public Const MODID_RSLIST = 73
    Public Const MODID_SLIST = 72
    Public Const MODID_SPAC = 53

    ''' <summary>
    ''' GetMediaName maps codes 0 to 7 to "G", 8 to "L" and 37 to "B". GetMediaNR maps the letters
    ''' back, so every global code comes back as 0.
    ''' </summary>
    Public Const MEDIA_GLOBAL = 0
    Public Const MEDIA_MAXGLOBAL = 7
    Public Const MEDIA_LOCAL = 8
    Public Const MEDIA_BATT_MEDIA = 37


    Public PacReferenceType As Integer
    ''' <summary>
    ''' Filled in file order by DecodePacFile. Only local_size is passed on, into the unit's
    ''' LocalMemSize.
    ''' </summary>
    Public Conf As s_def_conf
    Public Head As s_def_head
    ''' <summary>
    ''' Indexed from 1 to NrOfPacs by DecodePacFile. Element 0 is left unused.
    ''' </summary>
    Public Sdef() As S_DEF
    Public NrOfPacs As Integer

    ''' <summary>
    ''' One directory entry as read by DecodeBArea. sig_ptr is an absolute address, and
    ''' DecodePacArea subtracts the area's start address from it to index the byte vector.
    ''' </summary>
    Public Structure PAC_HEAD
        Dim sig_ptr As Integer ' start of signal data
        Dim siglen As Integer ' signal length
        Dim sname As String ' signal name
        Dim Data As sig_pac
    End Structure

    ''' <summary>
    ''' pacs is indexed from 1 to n_pac, and only n_pac drives the decoding loops. n_def and the two
    ''' version values are stored but not used for layout.
    ''' </summary>
    Public Structure SIG_AREA
        Dim n_pac As Integer
        Dim n_def As Integer
        Dim def_ver As Short
        Dim def_ver_old As Short
        Dim pacs() As PAC_HEAD
    End Structure

    ''' <summary>
    ''' One definition record in the order DecodePacFile reads it: a 9-byte name, then typed, Media,
    ''' four counts for the static pac (suffix 0), four counts for each list entry, a pad byte, then
    ''' n_pacs and n_lists.
    ''' </summary>
    Public Structure S_DEF
        Dim sname As String
        Dim typed As Byte
        Dim Media As Byte
        Dim n_reals0 As Byte
        Dim n_ints0 As Byte
        Dim n_logs0 As Byte
        Dim n_chars0 As Byte
        Dim n_reals As Byte
        Dim n_ints As Byte
        Dim n_logs As Byte
        Dim n_chars As Byte
        Dim pad As Byte
        Dim n_pacs As Integer
        Dim n_lists As Integer
    End Structure

    Public Structure gsig_pac
        Dim pac_nr As Integer
        Dim n_dpac As Integer
        Dim r_ptr0 As Byte
        Dim i_ptr0 As Byte
        Dim l_ptr0 As Byte
        Dim c_ptr0 As Byte
        Dim r_ptr As Byte
        Dim i_ptr As Byte
        Dim l_ptr As Byte
        Dim c_ptr As Byte
    End Structure

    Public Structure s_def_conf
        Dim local_size As Integer
        Dim s1_enable As Integer
        Dim s2_enable As Integer
        Dim m_net_nr As Integer
        Dim m1_node_nr As Integer
        Dim master1_flag As Integer
        Dim chs1_flag As Integer
        Dim plain1_flag As Integer
        Dim report1_flag As Integer
        Dim id_count1_flag As Integer
        Dim s1_net_nr As Integer
        Dim s1_node_nr As Integer
        Dim m2_node_nr As Integer
        Dim master2_flag As Integer
        Dim chs2_flag As Integer
        Dim plain2_flag As Integer
        Dim report2_flag As Integer
        Dim id_count2_flag As Integer
        Dim s2_net_nr As Integer
        Dim s2_node_nr As Integer
    End Structure

    Public Structure s_def_head
        Dim n_pac As Integer
    End Structure

    ''' <summary>
    ''' The four *_ptr0 bytes and four *_ptr bytes are used as element counts, for the static block
    ''' and for each list entry respectively. Pac0 holds the static values and pac(1..n_dpac) holds
    ''' the list entries.
    ''' </summary>
    Public Structure sig_pac
        Dim pac_nr As Integer
        Dim n_dpac As Integer
        Dim r_ptr0 As Byte
        Dim i_ptr0 As Byte
        Dim l_ptr0 As Byte
        Dim c_ptr0 As Byte
        Dim r_ptr As Byte
        Dim i_ptr As Byte
        Dim l_ptr As Byte
        Dim c_ptr As Byte
        Dim Pac0 As typDpac
        Dim pac() As typDpac
    End Structure

    ''' <summary>
    ''' Each array is indexed from 1 to its count with element 0 unused. Character signals have no
    ''' array; their bytes are only skipped when GetPacSize gives the block length.
    ''' </summary>
    Public Structure typDpac
        Dim d_ver As Short
        Dim d_verOld As Short
        Dim r() As Single
        Dim i() As Short
        Dim l() As Boolean
    End Structure

    ''' <summary>
    ''' Written by DecodeBArea or DecodeBAreafILE and read by DecodePacArea.
    ''' </summary>
    Public gSIG_AREA As SIG_AREA

    ''' <summary>
    ''' Counts the unit's pacs whose media letter matches and sizes a directory as 8 header bytes
    ''' plus 16 bytes per pac. For CType 3 it returns an "sdump" command line whose final hex
    ''' argument is the last address of that directory counted from a fixed base; for other CType
    ''' values no text is assigned.
    ''' </summary>
    Public Function CreatePacInfoString(ByRef ounit As cUnit, ByVal Media As String, ByVal [CType] As Integer) As String
        On Error Resume Next
        Dim opack As cPac, nr, TotalLen, PacEnd As Integer
        Dim StartAddr As Integer
        For Each opack In ounit.colPacs
            If UCase(opack.Media) = UCase(Media) Then nr = nr + 1
        Next
        ' Example: three matching pacs give 8 + 16 * 3 = 56 bytes.
        TotalLen = 8 + 16 * nr

        If [CType] = 3 Then
            StartAddr = 8746368 + TotalLen
            CreatePacInfoString = "sdump 1 857580 " & Hex$(StartAddr - 1) & vbCr
        End If
    End Function

    ''' <summary>
    ''' Parses whitespace-separated text values for one data type ("R", "L" or "I") of one pac into
    ''' a cPac. PacNr 0 uses the static counts and any other number uses the list counts. It returns
    ''' 1 when there are too few tokens and 0 otherwise.
    ''' </summary>
    Public Function DecodeDataPac(ByRef o As cPac, ByVal PacNr As Integer, ByVal DataType As String, ByVal dString As String, ByVal StartString As String) As Integer

        On Error Resume Next
        Dim Counter, ElementNr, NrOfElements, lVal As Integer, sVal As String
        Dim vect() As String, v As Object, rv() As Single, iv() As Short, lv() As Boolean
        Select Case UCase(DataType)
            Case "R"
                If PacNr = 0 Then NrOfElements = o.N_R0 Else NrOfElements = o.N_R
            Case "L"
                If PacNr = 0 Then NrOfElements = o.N_L0 Else NrOfElements = o.N_L
            Case "I"
                If PacNr = 0 Then NrOfElements = o.N_I0 Else NrOfElements = o.N_I
        End Select

        ReDim vect(NrOfElements)
        ' The start marker, minus its last character, is replaced by a space wherever it appears,
        ' so it never becomes a value.
        StartString = Mid(StartString, 1, Len(StartString) - 1)
        dString = Replace(dString, StartString, " ", 1, -1, CompareMethod.Text)
        dString = Replace(dString, vbCr, " ", 1, -1, CompareMethod.Text)
        dString = Replace(dString, vbLf, " ", 1, -1, CompareMethod.Text)
        ' Splitting on a single space leaves empty tokens wherever spaces repeat. The collecting
        ' loop below skips them.
        v = Split(dString, " ", -1, CompareMethod.Text)

        ' This test counts the raw tokens, empty ones included, and needs at least NrOfElements +
        ' 2 of them. Example: with 4 elements, fewer than 6 tokens returns 1 before anything is
        ' stored.
        If NrOfElements > UBound(v) - 1 Then
            DecodeDataPac = 1 : Exit Function
        End If

        ' Copies the first NrOfElements non-empty, trimmed tokens into vect(1..), which matches
        ' the 1-based arrays the SetDataVect methods receive.
        For Counter = 0 To UBound(v)

            sVal = Trim(v(Counter))
            If sVal = "" Then Continue For
            ElementNr = ElementNr + 1
            vect(ElementNr) = sVal
            If ElementNr = NrOfElements Then Exit For
        Next

        Select Case UCase(DataType)
            Case "R"
                ReDim rv(NrOfElements)
                For Counter = 1 To NrOfElements
                    ' Val reads the leading number of the token and gives 0 when there is none.
                    rv(Counter) = Val(vect(Counter))
                Next
                o.SetDataVectR(rv)
            Case "L"
                ReDim lv(NrOfElements)
                For Counter = 1 To NrOfElements
                    ' Only the value 1 becomes True, and any other integer becomes False. If CInt
                    ' fails, Resume Next skips the assignment, so lVal keeps the previous
                    ' element's value.
                    lVal = CInt(vect(Counter))
                    If lVal = 1 Then lv(Counter) = True Else lv(Counter) = False
                Next
                o.SetDataVectL(lv)
            Case "I"
                ReDim iv(NrOfElements)
                For Counter = 1 To NrOfElements
                    ' An out-of-range or non-numeric token raises an error that Resume Next
                    ' swallows, which leaves that element at 0.
                    iv(Counter) = CShort(vect(Counter))
                Next
                o.SetDataVectI(iv)
        End Select
    End Function

    ''' <summary>
    ''' Decodes every pac listed in gSIG_AREA from b, a 1-based byte image whose first byte lies at
    ''' StartAddress. Each block is read as two version shorts, then reals, integers and logical
    ''' bits. The next block start is taken from GetPacSize rather than from how far reading
    ''' advanced, which skips character bytes and padding.
    ''' </summary>
    Public Sub DecodePacArea(ByRef b() As Byte, ByVal StartAddress As Integer)
        On Error Resume Next
        Dim k, k0, NrPac, l, Counter As Integer, BytePtr, VectPtr As Integer, BitPos As Byte
        Dim Value As Short, FilNr As Short
        Dim n1 As Integer
        Dim sline As String
        With gSIG_AREA
            For n1 = 1 To .n_pac

                ' Example: sig_ptr = StartAddress + 100 gives BytePtr 101, because byte 1 of b is
                ' at StartAddress.
                BytePtr = CInt(.pacs(n1).sig_ptr) - CInt(StartAddress) + 1

                With .pacs(n1).Data
                    ' SREC.ConvertToUShort is relied on to advance BytePtr, since the count bytes
                    ' below are read from BytePtr with no step in between.
                    .pac_nr = SREC.ConvertToUShort(b, BytePtr)
                    .n_dpac = SREC.ConvertToUShort(b, BytePtr)

                    ' Eight single-byte counts follow: four for the static block, then four that
                    ' apply to every list entry.
                    .r_ptr0 = b(BytePtr) ' number of reals
                    BytePtr = BytePtr + 1
                    .i_ptr0 = b(BytePtr) ' number of integers
                    BytePtr = BytePtr + 1
                    .l_ptr0 = b(BytePtr) ' number of logicals
                    BytePtr = BytePtr + 1
                    .c_ptr0 = b(BytePtr) ' number of characters
                    BytePtr = BytePtr + 1

                    .r_ptr = b(BytePtr) ' number of reals
                    BytePtr = BytePtr + 1
                    .i_ptr = b(BytePtr) ' number of integers
                    BytePtr = BytePtr + 1
                    .l_ptr = b(BytePtr) ' number of logicals
                    BytePtr = BytePtr + 1
                    .c_ptr = b(BytePtr) ' number of characters
                    BytePtr = BytePtr + 1

                    ' k0 marks the start of the static block so that the jump after it can be
                    ' measured from here.
                    k0 = BytePtr
                    .Pac0.d_ver = conv2pcShort(b(BytePtr), b(BytePtr + 1))
                    BytePtr = BytePtr + 2
                    .Pac0.d_verOld = conv2pcShort(b(BytePtr), b(BytePtr + 1))
                    BytePtr = BytePtr + 2

                    ReDim .pac(.n_dpac)

                    ReDim .Pac0.r(.r_ptr0)
                    ReDim .Pac0.i(.i_ptr0)
                    ReDim .Pac0.l(.l_ptr0)
                    For Counter = 1 To .r_ptr0
                        ' Each real takes 4 bytes, converted by Conv2R4.
                        .Pac0.r(Counter) = SRECCONST.Conv2R4(b(BytePtr), b(BytePtr + 1), b(BytePtr + 2), b(BytePtr + 3), 0)
                        BytePtr = BytePtr + 4
                    Next
                    For Counter = 1 To .i_ptr0
                        .Pac0.i(Counter) = conv2pcShort(b(BytePtr), b(BytePtr + 1))
                        BytePtr = BytePtr + 2
                    Next

                    ' logical signals
                    BitPos = &H80 '128
                    ' Logical bits are read most significant bit first. Example: 10 logicals use
                    ' bits 7 to 0 of one byte and bits 7 and 6 of the next.
                    For Counter = 1 To .l_ptr0
                        If (BitPos And b(BytePtr)) <> 0 Then
                            .Pac0.l(Counter) = True
                        Else
                            .Pac0.l(Counter) = False
                        End If
                        ' BitPos / 2 is a floating-point result stored back into a Byte. 1 / 2 =
                        ' 0.5 rounds to 0 under banker's rounding, which triggers the step to the
                        ' next byte.
                        BitPos = BitPos / 2
                        If BitPos = 0 Then
                            BytePtr = BytePtr + 1
                            BitPos = &H80
                        End If
                    Next  ' next increment is at end

                    ' Example: 2 reals, 1 integer, 10 logicals, no characters and 3 list entries
                    ' give 8 + 2 + 2 + 0 + 4 + 2 = 18, so the first list entry starts 18 bytes
                    ' after k0.
                    BytePtr = k0 + GetPacSize(True, gSIG_AREA.pacs(n1).Data)

                    '*************************************************************************
                    '* dynamic signals 
                    '*************************************************************************
                    For k = 1 To .n_dpac
                        ' Each list entry uses the same layout with the list counts, and its
                        ' length comes from GetPacSize(False) without the static block's extra 2
                        ' bytes.
                        k0 = BytePtr

                        .pac(k).d_ver = conv2pcShort(b(BytePtr), b(BytePtr + 1))
                        BytePtr = BytePtr + 2
                        .pac(k).d_verOld = conv2pcShort(b(BytePtr), b(BytePtr + 1))
                        BytePtr = BytePtr + 2


                        ReDim .pac(k).r(.r_ptr)
                        ReDim .pac(k).i(.i_ptr)
                        ReDim .pac(k).l(.l_ptr)
                        For Counter = 1 To .r_ptr
                            .pac(k).r(Counter) = SRECCONST.Conv2R4(b(BytePtr), b(BytePtr + 1), b(BytePtr + 2), b(BytePtr + 3), 0)
                            BytePtr = BytePtr + 4
                        Next
                        For Counter = 1 To .i_ptr
                            .pac(k).i(Counter) = conv2pcShort(b(BytePtr), b(BytePtr + 1))
                            BytePtr = BytePtr + 2
                        Next

                        ' logical signals
                        BitPos = &H80 '128
                        For Counter = 1 To .l_ptr
                            If (BitPos And b(BytePtr)) <> 0 Then
                                .pac(k).l(Counter) = True
                            Else
                                .pac(k).l(Counter) = False
                            End If
                            BitPos = BitPos / 2
                            If BitPos = 0 Then
                                BytePtr = BytePtr + 1
                                BitPos = &H80
                            End If
                        Next  ' next increment is at end
                        BytePtr = k0 + GetPacSize(False, gSIG_AREA.pacs(n1).Data)
                    Next

                End With
            Next
        End With

        Dim Nl, DataType As Integer, PacNr As Integer, s As String

        ' After decoding, writes a tab-separated dump of every pac to bdump.txt in AppSettingsPath
        ' and replaces any earlier file.
        FilNr = FreeFile()


        FileOpen(FilNr, AppSettingsPath & "\bdump.txt", OpenMode.Output)

        With gSIG_AREA
            For n1 = 1 To .n_pac
                PrintLine(FilNr, "***********************************")

                sline = .pacs(n1).sname


                With .pacs(n1).Data
                    ' A pac with no list entries is labelled "Pac", and any other is labelled
                    ' "List" with its entry count.
                    If .n_dpac = 0 Then
                        s = "Pac: " & sline
                        PrintLine(FilNr, s)
                    Else
                        s = "List: " & sline & " NrofPacs:" & .n_dpac
                        PrintLine(FilNr, s)
                    End If

                    s = "NR0:" & .r_ptr0 & " NI0: " & .i_ptr0 & " NL0: " & .l_ptr0 & " NT0: " & .c_ptr0
                    PrintLine(FilNr, s)
                    If .n_dpac <> 0 Then
                        s = "NR:" & .r_ptr & " NI: " & .i_ptr & " NL: " & .l_ptr & " NT: " & .c_ptr
                        PrintLine(FilNr, s)
                    End If
                    PrintLine(FilNr, s)

                    ' Column headings R1.., I1.., L1.. for the static block's values.
                    s = "Pac NR" & vbTab & "Version" & vbTab
                    For Nl = 1 To .r_ptr0
                        s = s & "R" & Nl & vbTab
                    Next
                    For Nl = 1 To .i_ptr0
                        s = s & "I" & Nl & vbTab
                    Next
                    For Nl = 1 To .l_ptr0
                        s = s & "L" & Nl & vbTab
                    Next
                    PrintLine(FilNr, s)

                    s = ""
                    ' The static block is written as pac number 0 with its d_ver. d_verOld is not
                    ' written.
                    s = "0" & vbTab & .Pac0.d_ver & vbTab
                    For Nl = 1 To .r_ptr0
                        s = s & .Pac0.r(Nl) & vbTab
                    Next
                    For Nl = 1 To .i_ptr0
                        s = s & .Pac0.i(Nl) & vbTab
                    Next
                    For Nl = 1 To .l_ptr0
                        s = s & .Pac0.l(Nl) & vbTab
                    Next
                    PrintLine(FilNr, s)
                    PrintLine(FilNr, "")

                    ' Headings for list entries, written even when n_dpac is 0.
                    s = "Pac NR" & vbTab & "Version" & vbTab
                    For Nl = 1 To .r_ptr
                        s = s & "R" & Nl & vbTab
                    Next
                    For Nl = 1 To .i_ptr
                        s = s & "I" & Nl & vbTab
                    Next
                    For Nl = 1 To .l_ptr
                        s = s & "L" & Nl & vbTab
                    Next
                    PrintLine(FilNr, s)


                    '*************************************************************************
                    '* dynamic signals 
                    '*************************************************************************
                    For PacNr = 1 To .n_dpac
                        ' One row per list entry, numbered from 1.
                        s = PacNr & vbTab & .pac(PacNr).d_ver & vbTab
                        For Nl = 1 To .r_ptr
                            s = s & .pac(PacNr).r(Nl) & vbTab
                        Next
                        For Nl = 1 To .i_ptr
                            s = s & .pac(PacNr).i(Nl) & vbTab
                        Next
                        For Nl = 1 To .l_ptr
                            s = s & .pac(PacNr).l(Nl) & vbTab
                        Next
                        PrintLine(FilNr, s)

                    Next
                    PrintLine(FilNr, "")
                End With
            Next

        End With

        FileClose(FilNr)
        Exit Sub

    End Sub


    ''' <summary>
    ''' Rebuilds ounit.colPacs from the unit's file keyed "R" &amp; FileNr. It reads the
    ''' configuration values into Conf, the pac count into Head, then one definition record per pac
    ''' into Sdef, and makes one cPac from each record.
    ''' </summary>
    Public Sub DecodePacFile(ByRef ounit As cUnit, ByVal FileNr As Integer)

        Dim sh As Byte() = New Byte(3) {}
        Dim b As Byte(), k As Single
        Dim Counter, i As Integer, oPac As cPac
        On Error Resume Next
        ' The collection is replaced before the file lookup, so a missing file leaves the unit
        ' with an empty collection.
        ounit.colPacs = Nothing
        ounit.colPacs = New Collection
        On Error Resume Next
        Dim oFile As cFile
        If ounit.colFiles.Contains("R" & FileNr) Then oFile = ounit.colFiles("R" & FileNr)
        On Error GoTo 0
        On Error Resume Next
        If oFile Is Nothing Then Exit Sub
        ounit.PacFileUpdated = True
        b = CopyArray(oFile.ByteVect)
        ' i is a 1-based read cursor that the SREC conversion calls advance, while the single-byte
        ' reads below step it by hand.
        i = 1

        With Conf
            ' Twenty values are read in this fixed order, and the order must match the file layout
            ' for the records after them to line up.
            .local_size = SREC.ConvertToLong(b, i)
            .s1_enable = SREC.ConvertToLong(b, i)
            .s2_enable = SREC.ConvertToLong(b, i)
            .m_net_nr = SREC.ConvertToLong(b, i)
            .m1_node_nr = SREC.ConvertToLong(b, i)
            .master1_flag = SREC.ConvertToLong(b, i)
            .chs1_flag = SREC.ConvertToLong(b, i)
            .plain1_flag = SREC.ConvertToLong(b, i)
            .report1_flag = SREC.ConvertToLong(b, i)
            .id_count1_flag = SREC.ConvertToLong(b, i)
            .s1_net_nr = SREC.ConvertToLong(b, i)
            .s1_node_nr = SREC.ConvertToLong(b, i)
            .m2_node_nr = SREC.ConvertToLong(b, i)
            .master2_flag = SREC.ConvertToLong(b, i)
            .chs2_flag = SREC.ConvertToLong(b, i)
            .plain2_flag = SREC.ConvertToLong(b, i)
            .report2_flag = SREC.ConvertToLong(b, i)
            .id_count2_flag = SREC.ConvertToLong(b, i)
            .s2_net_nr = SREC.ConvertToLong(b, i)
            .s2_node_nr = SREC.ConvertToLong(b, i)
        End With
        With Head
            .n_pac = SREC.ConvertToUShort(b, i)
        End With
        Dim pac As sig_pac
        NrOfPacs = Head.n_pac
        ReDim Sdef(NrOfPacs)
        For Counter = 1 To NrOfPacs
            With Sdef(Counter)
                ' The definition name field is 9 bytes wide, while the directory names read in
                ' DecodeBArea are 8.
                .sname = SREC.ConvertToString(b, i, 9)
                .typed = b(i)
                i = i + 1
                .Media = b(i)
                i = i + 1
                .n_reals0 = b(i)
                i = i + 1
                .n_ints0 = b(i)
                i = i + 1
                .n_logs0 = b(i)
                i = i + 1
                .n_chars0 = b(i)
                i = i + 1
                .n_reals = b(i)
                i = i + 1
                .n_ints = b(i)
                i = i + 1
                .n_logs = b(i)
                i = i + 1
                .n_chars = b(i)
                i = i + 1

                ' Read only to move i past the pad byte.
                .pad = b(i)
                i = i + 1

                .n_pacs = SREC.ConvertToUShort(b, i)
                .n_lists = SREC.ConvertToUShort(b, i)
                oPac = Nothing
                oPac = New cPac

                oPac.Media = GetMediaName(.Media)
                oPac.PacName = .sname
                ' Only the SPAC and SLIST type codes produce text.
                oPac.PacType = GetPacType(.typed)
                oPac.NrOfPacs = .n_pacs

                oPac.N_R = .n_reals
                oPac.N_I = .n_ints
                oPac.N_L = .n_logs
                oPac.N_T = .n_chars

                oPac.N_R0 = .n_reals0
                oPac.N_I0 = .n_ints0
                oPac.N_L0 = .n_logs0
                oPac.N_T0 = .n_chars0

                ' Example: media code 8 and name "ABC" give the key "L_ABC". A second pac with the
                ' same key makes Add raise an error, which Resume Next swallows, so that pac is
                ' not added.
                oPac.RefName = oPac.Media & "_" & oPac.PacName
                ounit.colPacs.Add(oPac, oPac.RefName)
            End With
        Next
        ounit.LocalMemSize = Conf.local_size
    End Sub

    ''' <summary>
    ''' Writes the dump text to bar.tmp because SREC.DecodeSrecDump takes a file path. On success it
    ''' passes the text to SrecUploadBatt, reads the area header and directory into gSIG_AREA, then
    ''' decodes the pacs.
    ''' </summary>
    Public Sub DecodeBArea(ByRef str1 As String)
        On Error Resume Next
        Dim Counter, rec As Integer
        Dim oFile As cFile
        Dim ByteVect() As Byte
        Dim FilNr As Integer = FreeFile()

        FileOpen(FilNr, AppSettingsPath & "\bar.tmp", OpenMode.Output)
        PrintLine(FilNr, str1)

        FileClose(FilNr)

        Dim i As Integer = 1
        Dim b As Boolean = SREC.DecodeSrecDump(AppSettingsPath & "\bar.tmp", oFile)
        If b = False Then
            MsgBox("Error in upload.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        SREC.SrecUploadBatt(str1)

        ByteVect = CopyArray(oFile.ByteVect)
        With gSIG_AREA
            ' The header is four 2-byte values, 8 bytes in all, which matches the 8 added in
            ' CreatePacInfoString.
            .n_def = conv2pcUShort(ByteVect(i), ByteVect(i + 1))
            i = i + 2
            .n_pac = conv2pcUShort(ByteVect(i), ByteVect(i + 1))
            i = i + 2
            .def_ver = conv2pcShort(ByteVect(i), ByteVect(i + 1))
            i = i + 2
            .def_ver_old = conv2pcShort(ByteVect(i), ByteVect(i + 1))
            i = i + 2
            ' pacs is indexed from 1 so that it lines up with the loops in DecodePacArea.
            ReDim .pacs(.n_pac)
            For Counter = 1 To .n_pac
                .pacs(Counter).sig_ptr = SREC.ConvertToLong(ByteVect, i)
                .pacs(Counter).siglen = SREC.ConvertToLong(ByteVect, i)
                .pacs(Counter).sname = SREC.ConvertToString(ByteVect, i, 8)
            Next
            ' 1024 * 1024 * 1.25 = 1310720 is the address of ByteVect(1). Example: sig_ptr 1310800
            ' becomes BytePtr 81.
            DecodePacArea(ByteVect, 1024 * 1024 * 1.25)
        End With
    End Sub

    ''' <summary>
    ''' Parses an existing S-record file the same way as DecodeBArea, without writing bar.tmp or
    ''' calling SrecUploadBatt.
    ''' </summary>
    Public Sub DecodeBAreafILE(ByRef strFile As String)

        On Error Resume Next
        Dim Counter As Integer, oFile As cFile, ByteVect() As Byte
        Dim FilNr As String = FreeFile()

        Dim i As Integer = 1
        Dim b As Boolean = SREC.DecodeSrecDump(strFile, oFile)
        If b = False Then
            MsgBox("Error in upload.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ByteVect = CopyArray(oFile.ByteVect)
        With gSIG_AREA
            .n_def = conv2pcUShort(ByteVect(i), ByteVect(i + 1))
            i = i + 2
            .n_pac = conv2pcUShort(ByteVect(i), ByteVect(i + 1))
            i = i + 2
            .def_ver = conv2pcShort(ByteVect(i), ByteVect(i + 1))
            i = i + 2
            .def_ver_old = conv2pcShort(ByteVect(i), ByteVect(i + 1))
            i = i + 2
            ReDim .pacs(.n_pac)
            For Counter = 1 To .n_pac
                .pacs(Counter).sig_ptr = SREC.ConvertToLong(ByteVect, i)
                .pacs(Counter).siglen = SREC.ConvertToLong(ByteVect, i)
                .pacs(Counter).sname = SREC.ConvertToString(ByteVect, i, 8)
            Next
            DecodePacArea(ByteVect, 1024 * 1024 * 1.25)
        End With
    End Sub


    ''' <summary>
    ''' Applies one tab-separated import line of exactly seven fields: media, pac name, pac number,
    ''' signal number, data type, tag name and description. Counter grows only when the line passes
    ''' every check and at least one setter is called.
    ''' </summary>
    Public Sub DecodePacImport(ByVal s1 As String, ByRef Counter As Integer)
        On Error Resume Next

        If s1 = "" Then Exit Sub
        Dim vect As Object
        vect = Split(s1, vbTab, -1, CompareMethod.Text)
        Dim v, j As Integer
        v = UBound(vect) + 1

        ' The export's heading line also has seven fields but is dropped by the media check below,
        ' and its blank second line leaves through the empty-string test.
        If v <> 7 Then Exit Sub
        Dim s2 As String = UCase(Trim(vect(0)))
        If s2 <> "G" And s2 <> "L" And s2 <> "B" Then Exit Sub
        Dim media As String = s2
        s2 = ""
        s2 = Trim(vect(1))
        If Len(s2) < 1 Or Len(s2) > 8 Then Exit Sub
        Dim Pacname As String = s2
        s2 = ""

        ' A blank or non-numeric pac number becomes -1, which means none was given.
        If Not Integer.TryParse(vect(2), v) Then v = -1
        If v > 255 Or v < -1 Then Exit Sub
        Dim PacNr As Integer = v

        If Not Integer.TryParse(vect(3), v) Then v = -1
        ' Signal numbers start at 1, so 0 is rejected. A blank value becomes -1.
        If v > 255 Or v < -1 Or v = 0 Then Exit Sub
        Dim SigNr As Integer = v

        Dim DataType As Integer = -1

        s2 = ""
        s2 = UCase(Trim(vect(4)))
        ' Codes 1 real, 2 integer, 3 logical and 4 text match the codes ExportPacDefintions passes
        ' to GetDataTypeText. "B" here means logical, not the media letter. An empty field gives
        ' 0, and an unknown word rejects the line.
        Select Case s2
            Case "R", "REAL", "FLOAT"
                DataType = 1
            Case "I", "INT", "INTEGER"
                DataType = 2
            Case "L", "BOOL", "LOGICAL", "B"
                DataType = 3
            Case "T", "TEXT", "STRING"
                DataType = 4
            Case ""
                DataType = 0
        End Select

        If DataType = -1 Then Exit Sub
        s2 = ""

        s2 = Trim(vect(5))
        Dim tagname As String = s2
        s2 = ""
        s2 = Trim(vect(6))
        Dim Desc As String = s2
        s2 = ""

        If tagname = "" And Desc = "" Then Exit Sub
        ' A signal number with no pac number is rejected.
        If PacNr = -1 And SigNr > -1 Then Exit Sub
        ' Rows for a whole pac, or for one pac number, are stored with data type -1. This matches
        ' the -1 that ExportPacDefintions uses when it reads those rows back.
        If PacNr = -1 Or SigNr = -1 Then DataType = -1


        If tagname <> "" Then modDraw.SetPacTagName(media, Pacname, DataType, PacNr, SigNr, tagname)
        If Desc <> "" Then modDraw.SetPacDescription(media, Pacname, DataType, PacNr, SigNr, Desc)
        Counter = Counter + 1
    End Sub

    ''' <summary>
    ''' Example: 3 gives "G", 37 gives "B" and 9 gives "NN9".
    ''' </summary>
    Public Function GetMediaName(ByVal Media As Integer) As String
        On Error Resume Next
        If Media >= MEDIA_GLOBAL And Media <= MEDIA_MAXGLOBAL Then
            GetMediaName = "G"
        ElseIf Media = MEDIA_LOCAL Then
            GetMediaName = "L"
        ElseIf Media = MEDIA_BATT_MEDIA Then
            GetMediaName = "B"
        Else
            GetMediaName = "NN" & Media
        End If
    End Function
    ''' <summary>
    ''' Any letter other than G, L or B returns 0, the same value as "G".
    ''' </summary>
    Public Function GetMediaNR(ByVal Media As String) As Byte
        On Error Resume Next
        Select Case Media
            Case "G"
                Return MEDIA_GLOBAL
            Case "L"
                Return MEDIA_LOCAL
            Case "B"
                Return MEDIA_BATT_MEDIA
        End Select
    End Function

    ''' <summary>
    ''' Resolves a wire to a value. A FixType of 1 returns the wire's own value. Otherwise it finds
    ''' the connected module through the "b1" block and "ma" module keys, accepts it only when its
    ''' type is 68, and returns the value of that module's wire (3, 2, 1, ExpNumber).
    ''' </summary>
    Public Function GetPacConnetionValue(ByRef mProg As cProgram, ByRef f As cWire, ByRef Value As Object) As Boolean
        On Error Resume Next
        ' Value is reset first, so a False return leaves 0.
        Value = 0
        If f.FixType = 1 Then
            Value = f.Value
            GetPacConnetionValue = True
        Else
            Dim mmod As cModule
            mmod = mProg.Blocks("b1" & f.BlID).Modules("ma" & f.ModuleID)
            If mmod.ModType <> 68 Then Exit Function
            Dim Wire As cWire = Nothing
            Wire = mmod.GetWireF(3, 2, 1, f.ExpNumber)
            Value = Wire.Value
            GetPacConnetionValue = True
        End If
    End Function

    ''' <summary>
    ''' Fills a new cPacInfo for the four pac module types. Counts come from input wires resolved
    ''' through GetPacConnetionValue, and media and name must come from fixed wires. pInfo is
    ''' assigned and True returned only when every step passes; any other module type returns False
    ''' and leaves pInfo unchanged.
    ''' </summary>
    Public Function GetPacInfo(ByVal progNr As Integer, ByRef c As cModule, ByRef pInfo As cPacInfo) As Boolean
        On Error Resume Next
        Dim Value As Object, w As cWire, Wd As dWire, oProg As cProgram, i As cPacInfo
        oProg = CurrentUnit.Programs("pa" & progNr)
        ' Built separately so that a partly filled object is never given to the caller.
        i = New cPacInfo
        Select Case c.Modtype
            Case MODID_RSPAC
                ' Input wires 1, 2 and 3 hold the logical, integer and real counts. The list kinds
                ' also read wire 4 as PNT.
                w = Nothing : w = c.GetWireF(1, 2, 1, 0)
                If Not GetPacConnetionValue(oProg, w, Value) Then Exit Function
                i.NL = CInt(Value)

                w = Nothing : w = c.GetWireF(1, 2, 2, 0)
                If Not GetPacConnetionValue(oProg, w, Value) Then Exit Function
                i.NI = CInt(Value)

                w = Nothing : w = c.GetWireF(1, 2, 3, 0)
                If Not GetPacConnetionValue(oProg, w, Value) Then Exit Function
                i.NR = CInt(Value)

                i.PNT = 0

                w = Nothing : w = c.GetWireF(3, 4, 1, 0)
                If w.FixType <> 1 Then Exit Function
                i.Media = w.Value

                w = Nothing : w = c.GetWireF(3, 4, 2, 0)
                If w.FixType <> 1 Then Exit Function
                i.PacName = w.Value
                pInfo = i
                Return True
            Case MODID_RSLIST
                w = Nothing : w = c.GetWireF(1, 2, 1, 0)
                If Not GetPacConnetionValue(oProg, w, Value) Then Exit Function
                i.NL = CInt(Value)

                w = Nothing : w = c.GetWireF(1, 2, 2, 0)
                If Not GetPacConnetionValue(oProg, w, Value) Then Exit Function
                i.NI = CInt(Value)

                w = Nothing : w = c.GetWireF(1, 2, 3, 0)
                If Not GetPacConnetionValue(oProg, w, Value) Then Exit Function
                i.NR = CInt(Value)

                w = Nothing : w = c.GetWireF(1, 2, 4, 0)
                If Not GetPacConnetionValue(oProg, w, Value) Then Exit Function
                i.PNT = CInt(Value)

                w = Nothing : w = c.GetWireF(3, 4, 1, 0)
                If w.FixType <> 1 Then Exit Function
                i.Media = w.Value

                w = Nothing : w = c.GetWireF(3, 4, 2, 0)
                If w.FixType <> 1 Then Exit Function
                i.PacName = w.Value
                pInfo = i
                Return True
            Case MODID_SLIST
                w = Nothing : w = c.GetWireF(1, 2, 1, 0)
                If Not GetPacConnetionValue(oProg, w, Value) Then Exit Function
                i.NL = CInt(Value)

                w = Nothing : w = c.GetWireF(1, 2, 2, 0)
                If Not GetPacConnetionValue(oProg, w, Value) Then Exit Function
                i.NI = CInt(Value)

                w = Nothing : w = c.GetWireF(1, 2, 3, 0)
                If Not GetPacConnetionValue(oProg, w, Value) Then Exit Function
                i.NR = CInt(Value)

                w = Nothing : w = c.GetWireF(1, 2, 4, 0)
                If Not GetPacConnetionValue(oProg, w, Value) Then Exit Function
                i.PNT = CInt(Value)

                w = Nothing : w = c.GetWireF(3, 4, 1, 0)
                If w.FixType <> 1 Then Exit Function
                i.Media = w.Value

                w = Nothing : w = c.GetWireF(3, 4, 2, 0)
                If w.FixType <> 1 Then Exit Function
                i.PacName = w.Value

                ' The list kind reads its expand numbers from DWire indices that differ from
                ' SPAC's for logicals and integers.
                Wd = Nothing : Wd = c.GetDWire(1, 3, 4)
                i.EXP_L = Wd.ExpandNr
                Wd = Nothing : Wd = c.GetDWire(1, 2, 5)
                i.EXP_I = Wd.ExpandNr
                Wd = Nothing : Wd = c.GetDWire(1, 1, 1)
                i.EXP_R = Wd.ExpandNr
                pInfo = i
                Return True

            Case MODID_SPAC
                w = Nothing : w = c.GetWireF(1, 2, 1, 0)
                If Not GetPacConnetionValue(oProg, w, Value) Then Exit Function
                i.NL = CInt(Value)

                w = Nothing : w = c.GetWireF(1, 2, 2, 0)
                If Not GetPacConnetionValue(oProg, w, Value) Then Exit Function
                i.NI = CInt(Value)

                w = Nothing : w = c.GetWireF(1, 2, 3, 0)
                If Not GetPacConnetionValue(oProg, w, Value) Then Exit Function
                i.NR = CInt(Value)

                i.PNT = 0

                w = Nothing : w = c.GetWireF(3, 4, 1, 0)
                If w.FixType <> 1 Then Exit Function
                i.Media = w.Value

                w = Nothing : w = c.GetWireF(3, 4, 2, 0)
                If w.FixType <> 1 Then Exit Function
                i.PacName = w.Value

                Wd = Nothing : Wd = c.GetDWire(1, 3, 3)
                i.EXP_L = Wd.ExpandNr
                Wd = Nothing : Wd = c.GetDWire(1, 2, 4)
                i.EXP_I = Wd.ExpandNr
                Wd = Nothing : Wd = c.GetDWire(1, 1, 1)
                i.EXP_R = Wd.ExpandNr
                pInfo = i
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Returns the byte length of one block: 4 per real, 2 per integer, logical bits rounded up to
    ''' whole bytes and then to an even count, 10 per character, and 4 for the two version shorts.
    ''' The static block adds 2 more bytes when the pac has list entries or characters.
    ''' </summary>
    Public Function GetPacSize(ByVal Pac0 As Boolean, ByRef s As sig_pac) As Integer
        On Error Resume Next
        Dim l As Integer, e As Integer
        If Pac0 Then
            l = (CInt(s.l_ptr0) + 7) \ 8
            ' Examples: 3 logicals need 1 byte, rounded up to 2; 9 logicals need 2; 0 logicals
            ' need 0.
            If (l And 1) <> 0 Then l = l + 1
            If s.n_dpac <> 0 Or s.c_ptr0 <> 0 Then
                e = 2
            Else
                e = 0
            End If
            GetPacSize = (4 * CInt(s.r_ptr0) + 2 * CInt(s.i_ptr0) + l + 10 * CInt(s.c_ptr0) + 4 + e)
        Else
            l = (CInt(s.l_ptr) + 7) \ 8
            If (l And 1) <> 0 Then l = l + 1
            GetPacSize = (4 * CInt(s.r_ptr) + 2 * CInt(s.i_ptr) + l + 10 * CInt(s.c_ptr) + 4)
        End If
    End Function
    Public Function GetPacType(ByVal PacType As Integer) As String
        On Error Resume Next
        If PacType = PACTYPE_SPAC Then
            GetPacType = "SPAC"
        ElseIf PacType = PACTYPE_SLIST Then
            GetPacType = "SLIST"
        End If
    End Function

    ''' <summary>
    ''' Feeds each line of the file to DecodePacImport, so Counter adds up the lines applied. A
    ''' blank name or a file that does not exist returns without a message.
    ''' </summary>
    Public Sub ImportPacDefintions(ByVal FileName As String, ByRef Counter As Integer)
        On Error GoTo errExit
        If FileName = "" Then Exit Sub
        If Dir(FileName) = "" Then Exit Sub

        Dim FilNr As Short = FreeFile()
        FileOpen(FilNr, FileName, OpenMode.Input)
        Dim str As String
        Do Until EOF(FilNr)
            str = LineInput(FilNr)
            DecodePacImport(str, Counter)
        Loop
        FileClose(FilNr)
        Exit Sub
errExit:
        MsgBox(Err.Description)
    End Sub
    ''' <summary>
    ''' Writes a heading, a blank line, then for each pac a row for the whole pac, a row per pac
    ''' number, and rows per signal in the order logicals, integers, reals. The result is in the
    ''' format ImportPacDefintions reads back.
    ''' </summary>
    Public Sub ExportPacDefintions(ByVal FileName As String, ByRef Counter As Integer, ByRef c As cUnit)

        On Error Resume Next
        Dim FilNr As Short = CShort(FreeFile())
        FileOpen(FilNr, FileName, OpenMode.Output)
        Dim sText As String = "Media" & vbTab & "Pacname" & vbTab & "Pacnr" & vbTab & "Signr" & vbTab & "Datatype" & vbTab & "Tagname" & vbTab & "Description"
        PrintLine(FilNr, sText)

        PrintLine(FilNr, "")
        Dim opac As cPac, ltag, ldesc As String
        Dim i, nrofl, nrofi, nrofr, nrofsigs, pacnr As Integer
        For Each opac In c.colPacs
            ltag = "" : ldesc = ""
            ltag = modDraw.GetPacTagName(opac.Media, opac.PacName, -1, -1, -1)
            ldesc = modDraw.GetPacDescription(opac.Media, opac.PacName, -1, -1, -1)
            sText = ""
            sText = sText & opac.Media & vbTab & opac.PacName & vbTab & "" & vbTab & "" & vbTab & "" & vbTab & ltag & vbTab & ldesc
            PrintLine(FilNr, sText)
            ' Runs from 0 through NrOfPacs inclusive. Number 0 uses the static counts and the
            ' others use the list counts, so NrOfPacs = 2 gives rows for 0, 1 and 2.
            For pacnr = 0 To opac.NrOfPacs
                ltag = "" : ldesc = ""
                ltag = modDraw.GetPacTagName(opac.Media, opac.PacName, -1, pacnr, -1)
                ldesc = modDraw.GetPacDescription(opac.Media, opac.PacName, -1, pacnr, -1)
                sText = ""
                sText = sText & opac.Media & vbTab & opac.PacName & vbTab & pacnr & vbTab & "" & vbTab & "" & vbTab & ltag & vbTab & ldesc
                PrintLine(FilNr, sText)
                If pacnr = 0 Then
                    nrofl = opac.N_L0 : nrofi = opac.N_I0 : nrofr = opac.N_R0
                Else
                    nrofl = opac.N_L : nrofi = opac.N_I : nrofr = opac.N_R
                End If
                'logicals
                For nrofsigs = 1 To nrofl
                    ' 3 is the logical code. Rows with no tag and no description are still
                    ' written, but import ignores them.
                    i = 3
                    ltag = "" : ldesc = ""
                    ltag = modDraw.GetPacTagName(opac.Media, opac.PacName, i, pacnr, nrofsigs)
                    ldesc = modDraw.GetPacDescription(opac.Media, opac.PacName, i, pacnr, nrofsigs)
                    sText = ""
                    sText = sText & opac.Media & vbTab & opac.PacName & vbTab & pacnr & vbTab & nrofsigs & vbTab & SRECMODDEF.GetDataTypeText(CByte(i)) & vbTab & ltag & vbTab & ldesc
                    PrintLine(FilNr, sText)

                Next
                'integers
                For nrofsigs = 1 To nrofi
                    i = 2
                    ltag = "" : ldesc = ""
                    ltag = modDraw.GetPacTagName(opac.Media, opac.PacName, i, pacnr, nrofsigs)
                    ldesc = modDraw.GetPacDescription(opac.Media, opac.PacName, i, pacnr, nrofsigs)
                    sText = ""
                    sText = sText & opac.Media & vbTab & opac.PacName & vbTab & pacnr & vbTab & nrofsigs & vbTab & SRECMODDEF.GetDataTypeText(CByte(i)) & vbTab & ltag & vbTab & ldesc
                    PrintLine(FilNr, sText)
                Next
                'reals
                For nrofsigs = 1 To nrofr
                    i = 1
                    ltag = "" : ldesc = ""
                    ltag = modDraw.GetPacTagName(opac.Media, opac.PacName, i, pacnr, nrofsigs)
                    ldesc = modDraw.GetPacDescription(opac.Media, opac.PacName, i, pacnr, nrofsigs)
                    sText = ""
                    sText = sText & opac.Media & vbTab & opac.PacName & vbTab & pacnr & vbTab & nrofsigs & vbTab & SRECMODDEF.GetDataTypeText(CByte(i)) & vbTab & ltag & vbTab & ldesc
                    PrintLine(FilNr, sText)

                Next

            Next

        Next
        FileClose(FilNr)
    End Sub

End Module
