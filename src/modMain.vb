' Keeps the program-wide state and helper routines for a desktop tool that edits, backs up and
' downloads the programs of a connected controller. It covers startup, project files, page
' layouts, text references, new-module dialogs, S-record file lists, the telnet connect sequence
' and byte-level buffer readers. GlobalFileSave is the in-memory image of a project file: OpenFile
' fills it from disk and rebuilds colTexts and CurrentUnit.colFiles from it, the editors change
' those collections, and SaveFIle copies them back before writing. Texts are keyed by reference
' strings of "R", the program number and underscore-separated ids, which CopyPaging,
' IncludeProgram and DeleteProgramTexts rewrite or filter. Collections use the keys "b1" plus a
' block number, "ma" plus a module number, "pa" plus a program number and "R" plus a file number.
' Option Compare Text makes string equality and InStr comparisons in this module case-insensitive.
Option Compare Text
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module modMain

    Public Const DOSHOWALLMODULES As Boolean = False
    'Program status variables
    Public Const PROGRAM_STATUS_OFFLINE As Integer = 0
    Public Const PROGRAM_STATUS_ONLINE As Integer = 1
    Public Const CONTROLLER_PORT_NORMAL As Integer = 23
    Public Const CONTROLLER_PORT_XC05 As Integer = 7300

    ''' <summary>
    ''' Fallback connection values: OpenFile uses DEF_HOST and DEF_PORT when a loaded project has no
    ''' host or a port of 0, and the hard-coded defaults in OpenLastInfo equal these values.
    ''' </summary>
    Public Const DEF_HOST As String = "127.0.0.1"
    Public Const DEF_PORT As Integer = 23
    Public Const DEF_TYPE As Integer = 3

    Public Const ENABLE_MODELICA As Boolean = True
    Public StartFileName As String
    Public frmpr2 As frmPr

    Public AppSettingsPath As String

    ''' <summary>
    ''' Connection whose Connected state CheckConnection tests.
    ''' </summary>
    Public GlobalTelnet As TelnetConnection

    Public Const TermString As String = vbCr
    Public sl As SortedList
    Public slCounter As Integer
    Public DEFAULT_FILE As String

    ''' <summary>
    ''' Flags indexed 0..255 by character code, set by InitShowModVect.
    ''' </summary>
    Public ShowModVect(255) As Boolean
    Public Sub InitShowModVect()
        Dim i As Integer
        For i = 0 To 255
            ShowModVect(i) = True
        Next
        ' Every flag starts True and only these five characters are set False. Asc returns codes
        ' in the current ANSI code page, so the exact indices of ª and º depend on that code page.
        ShowModVect(Asc("M")) = False
        ShowModVect(Asc("a")) = False
        ShowModVect(Asc("c")) = False
        ShowModVect(Asc("ª")) = False
        ShowModVect(Asc("º")) = False

    End Sub


    ''' <summary>
    ''' Adds to co every text of program progID whose Text contains searchText, keyed by RefName.
    ''' Both sides are upper-cased before Contains, so "abc" matches "xABCy", and texts with a
    ''' Nothing Text are skipped. co must not already hold a matching RefName, because
    ''' SortedList.Add rejects duplicate keys and nothing here catches that.
    ''' </summary>
    Public Sub FindTexts(ByVal progID As Integer, ByVal searchText As String, ByVal co As System.Collections.SortedList)
        'Find all texts containig string
        searchText = searchText.ToUpper()
        For Each mText As cText In colTexts
            If mText.ProgramID = progID Then
                If mText.Text IsNot Nothing Then
                    With mText.Text.ToUpper()
                        If .Contains(searchText) Then
                            co.Add(mText.RefName, mText)
                        End If
                    End With
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns True, after showing a message, when Nr is outside 1..255 or the collection already
    ''' holds that number under "b1" &amp; Nr for a block or "ma" &amp; Nr for a module. It returns
    ''' False only when the number is valid and free. Each early Exit Function keeps the True set at
    ''' the start.
    ''' </summary>
    Public Function CheckIfModuleExist(ByRef c As Collection, mIsBlock As Boolean, Nr As Integer, ShowErr As Boolean) As Boolean

        On Error Resume Next
        Dim mMod As cModule, sModuleText As String
        CheckIfModuleExist = True
        If mIsBlock Then
            sModuleText = "Block"
        Else
            sModuleText = "Module"
        End If
        ' The empty 1 To 255 branch accepts that range; every other value, including 0, goes to
        ' the error message.
        Select Case Nr
            Case 1 To 255
            Case Else
                MsgBox("Invalid " & sModuleText & " number. Should be (1..255).", MsgBoxStyle.Exclamation)
                Exit Function
        End Select
        If mIsBlock Then
            If c.Contains("b1" & Nr) = True Then mMod = c("b1" & Nr)
        Else
            If c.Contains("ma" & Nr) = True Then mMod = c("ma" & Nr)
        End If
        If mMod IsNot Nothing Then
            MsgBox(sModuleText & " number already exist.", MsgBoxStyle.Exclamation)
            Exit Function
        End If
        CheckIfModuleExist = False
    End Function

    ''' <summary>
    ''' Packs a version into one comparable integer: 1.3.4 becomes 1 * 1000000 + 3 * 10000 + 4 =
    ''' 1030004. Minor values must stay below 100 and revisions below 10000, or they spill into the
    ''' next field.
    ''' </summary>
    Public Function ConvertVersion(Maj, Min, Rev) As Integer
        On Error Resume Next
        ConvertVersion = Maj * 1000000 + Min * 10000 + Rev
    End Function

    ''' <summary>
    ''' Copies the page layout and texts of program pNr. With BNr = 0 the whole paging entry of the
    ''' program is duplicated under program NewPnr. Otherwise only block BNr is copied, inside the
    ''' same program, as block NewBNr, inserted in ID order, and the editor layout is reloaded. New
    ''' texts are collected in NewCol first and added to colTexts afterwards, because colTexts
    ''' cannot change while it is being enumerated.
    ''' </summary>
    Public Sub CopyPaging(ByRef o As cUnit, ByVal pNr As Byte, ByVal BNr As Byte, ByVal NewPnr As Byte, ByVal NewBNr As Byte)
        'Copy paging from one block/page to another
        On Error Resume Next
        Dim mProg As cProgram, idx As Integer, NewText As cText, NewCol As Collection, pText As cText, pBNr As Byte, pLineNr As Byte, lSplit As Object, sBlockBody As String
        Dim sTempRefName As String, i As Integer, j As Integer, k As Integer, BlockIdx As Integer, PBLock As typPBLock, BlockDefIdx As Integer
        If o.Programs.Contains("pa" & pNr) Then mProg = o.Programs("pa" & pNr)
        If mProg Is Nothing Then Exit Sub
        ' Stores the program's current on-screen layout in GlobalFileSave.Paging first, so the
        ' copy starts from what the editor shows.
        SavePageing2(mProg.oProgramPages)
        For i = 1 To GlobalFileSave.Paging.Nr
            If GlobalFileSave.Paging.Programs(i).ID = pNr Then
                idx = i
                Exit For
            End If
        Next
        ' idx stays 0 only when no paging entry has ID pNr.
        If idx = 0 Then Exit Sub
        If BNr = 0 Then
            GlobalFileSave.Paging.Nr += 1
            ReDim Preserve GlobalFileSave.Paging.Programs(GlobalFileSave.Paging.Nr)
            k = GlobalFileSave.Paging.Nr
            ' The new entry is the source entry with only its ID changed to NewPnr.
            GlobalFileSave.Paging.Programs(k) = GlobalFileSave.Paging.Programs(idx)
            GlobalFileSave.Paging.Programs(k).ID = NewPnr
            NewCol = New Collection
            For Each pText In colTexts
                pBNr = 0
                pLineNr = 0
                ' pBNr and pLineNr are reset before each GetID call, so values from the previous
                ' text never carry over if GetID leaves them untouched. pBNr is compared with the
                ' program number and pLineNr with the block number.
                pText.GetID(pBNr, pLineNr)
                If pBNr = pNr Then
                    'Add Text
                    lSplit = Split(pText.RefName, "_")
                    sBlockBody = lSplit(0)
                    sBlockBody = Mid(sBlockBody, 2)
                    sTempRefName = "R" & NewPnr
                    For i = 1 To UBound(lSplit)
                        sTempRefName = sTempRefName & "_" & lSplit(i)
                    Next
                    NewText = Nothing
                    NewText = New cText
                    NewText.RefName = sTempRefName
                    NewText.Text = pText.Text
                    NewCol.Add(NewText, NewText.RefName, , )

                End If
            Next
            For Each pText In NewCol
                ' When a new key already exists in colTexts, Add fails and On Error Resume Next
                ' moves on to the next text.
                colTexts.Add(pText, pText.RefName, , )
            Next
            NewCol = Nothing
        Else
            'Copy Program to existing program file
            'Get program nr
            For i = 1 To GlobalFileSave.Paging.Programs(idx).Nr
                ' PBLock is a copy of the found block with its ID set to NewBNr; the source block
                ' keeps BNr.
                If GlobalFileSave.Paging.Programs(idx).Blocks(i).ID = BNr Then
                    BlockIdx = i
                    PBLock = GlobalFileSave.Paging.Programs(idx).Blocks(i)
                    PBLock.ID = NewBNr
                    Exit For
                End If
            Next
            If BlockIdx = 0 Then Exit Sub
            'Add program
            GlobalFileSave.Paging.Programs(idx).Nr += 1
            ReDim Preserve GlobalFileSave.Paging.Programs(idx).Blocks(GlobalFileSave.Paging.Programs(idx).Nr)
            BlockDefIdx = 0
            For j = 1 To GlobalFileSave.Paging.Programs(idx).Nr
                If GlobalFileSave.Paging.Programs(idx).Blocks(j).ID > NewBNr Then
                    BlockDefIdx = j
                    Exit For
                End If
            Next
            ' With no larger ID the copy goes last. Otherwise the blocks from BlockDefIdx on move
            ' up one slot to keep ascending ID order: IDs 1, 4, 9 with NewBNr 5 become 1, 4, 5, 9.
            If BlockDefIdx = 0 Then
                BlockDefIdx = GlobalFileSave.Paging.Programs(idx).Nr
            Else
                For j = GlobalFileSave.Paging.Programs(idx).Nr To BlockDefIdx + 1 Step -1
                    GlobalFileSave.Paging.Programs(idx).Blocks(j) = GlobalFileSave.Paging.Programs(idx).Blocks(j - 1)
                Next
            End If
            GlobalFileSave.Paging.Programs(idx).Blocks(BlockDefIdx) = PBLock
            NewCol = New Collection
            For Each pText In colTexts
                pBNr = 0
                pLineNr = 0
                pText.GetID(pBNr, pLineNr)
                ' Only texts of block BNr in program pNr are copied.
                If pBNr = pNr And pLineNr = BNr Then
                    'Add Text
                    sTempRefName = pText.RefName
                    ' The leading "R" is dropped and the first two ids are replaced: "R5_3_2_1_4"
                    ' with NewPnr 7 and NewBNr 9 becomes "R7_9_2_1_4".
                    sTempRefName = Mid(pText.RefName, 2)
                    lSplit = Split(sTempRefName, "_")
                    sBlockBody = "R" & NewPnr & "_" & NewBNr
                    For j = 2 To UBound(lSplit)
                        sBlockBody = sBlockBody & "_" & lSplit(j)
                    Next
                    NewText = Nothing
                    NewText = New cText
                    NewText.RefName = sBlockBody
                    NewText.Text = pText.Text
                    NewCol.Add(NewText, NewText.RefName, , )
                End If
            Next
            For Each pText In NewCol
                colTexts.Add(pText, pText.RefName, , )
            Next
            NewCol = Nothing
            ' Rebuilds mProg's blocks and pages from the updated paging entry, so the copied block
            ' shows in the editor.
            LoadPageing2(mProg.oProgramPages)
        End If
    End Sub


    ''' <summary>
    ''' Removes every text whose GetID program number equals pNr. Matches are gathered in col first,
    ''' since removing items from colTexts inside its own For Each would break the enumeration.
    ''' </summary>
    Public Sub DeleteProgramTexts(ByVal pNr As Byte)
        On Error Resume Next
        'Deletes all texts refering to one program
        Dim col As Collection, mText As cText, pBNr As Byte, pLineNr As Byte
        col = New Collection
        For Each mText In colTexts
            pBNr = 0
            pLineNr = 0
            mText.GetID(pBNr, pLineNr)
            If pBNr = pNr Then
                col.Add(mText, , , )
            End If
        Next
        For Each mText In col
            colTexts.Remove(mText.RefName)
        Next
        col = Nothing
    End Sub

    ''' <summary>
    ''' Resumable search through a program's blocks and their modules for a name containing
    ''' SearchString. cBl and cML are the cursor: cBl = 0 starts at block 1, position 0, which is
    ''' the block's own name. Otherwise the search skips up to and including the previous hit (cBl,
    ''' cML) and returns the next match after it. On a hit it returns True and updates cBl, cML,
    ''' lBlockID and lModID (0 when the block name matched) for the next call.
    ''' </summary>
    Public Function FindModuleTextsProg(ByRef mProg As cProgram, ByRef cBl As Byte, ByRef cML As Byte, ByRef lBlockID As Byte, ByRef lModID As Byte, ByVal SearchString As String) As Boolean
        On Error Resume Next
        Dim mBlock As cModule, MMod As cModule, BlStart As Boolean, i As Integer, j As Integer
        FindModuleTextsProg = False
        If cBl = 0 Then
            BlStart = True
            cBl = 1 : cML = 0
        End If
        For i = cBl To mProg.Blocks.Count
            mBlock = Nothing
            mBlock = mProg.Blocks(i)
            lBlockID = mBlock.BlockID
            lModID = 0
            For j = cML To mBlock.Modules.Count
                If j = 0 Then
                    If BlStart Then
                        ' UCase on the name together with CompareMethod.Text makes the match
                        ' case-insensitive, whatever case SearchString has.
                        If InStr(1, UCase(mBlock.ModName), SearchString, CompareMethod.Text) Then
                            cBl = i
                            cML = j
                            FindModuleTextsProg = True
                            Exit Function
                        End If
                    End If
                Else
                    MMod = mBlock.Modules(j)
                    If BlStart Then
                        If InStr(1, UCase(MMod.ModName), SearchString, CompareMethod.Text) Then
                            cBl = i
                            cML = j
                            lModID = MMod.ModID
                            FindModuleTextsProg = True
                            Exit Function
                        End If
                    End If
                End If
                ' Becomes True on reaching the previous hit, so the match test only applies to
                ' positions after it.
                If Not BlStart Then
                    If cBl = i And cML = j Then BlStart = True
                End If
            Next
            ' Every later block is scanned from position 0, its own name first.
            cML = 0
        Next
    End Function

    ''' <summary>
    ''' Adds a cText for each block or module of program o whose name contains SearchString,
    ''' ignoring case. Keys follow the text-reference form: block ModID 5 of program 2 gives
    ''' "R2_5_0", and its module 3 gives "R2_5_3". Keys already in sl are left alone, so repeated
    ''' searches into the same list add no duplicates.
    ''' </summary>
    Public Sub SearchProgramTexts(ByVal o As cProgram, ByVal SearchString As String, ByVal sl As SortedList)
        'Find all modules and blocks in program
        'Add them to sortedlist
        If o Is Nothing Then Exit Sub
        If sl Is Nothing Then Exit Sub
        For Each cBlock As cModule In o.Blocks
            If cBlock.ModName.IndexOf(SearchString, StringComparison.OrdinalIgnoreCase) >= 0 Then
                Dim mText As cText
                mText = Nothing
                mText = New cText
                mText.RefName = "R" & o.Nr.ToString & "_" & cBlock.ModID.ToString & "_0"
                mText.Text = cBlock.ModName
                If Not sl.ContainsKey(mText.RefName) Then sl.Add(mText.RefName, mText)
            End If
            For Each cMod As cModule In cBlock.Modules
                If cMod.ModName.IndexOf(SearchString, StringComparison.OrdinalIgnoreCase) >= 0 Then
                    Dim mText As cText
                    mText = Nothing
                    mText = New cText
                    mText.RefName = "R" & o.Nr.ToString & "_" & cBlock.ModID.ToString & "_" & cMod.ModID.ToString()
                    mText.Text = cMod.ModName
                    If Not sl.ContainsKey(mText.RefName) Then sl.Add(mText.RefName, mText)
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Protocol label: 1 gives "UDP", any other value gives "TCP".
    ''' </summary>
    Public Function Get_MTCP_PROT_TEXT(ByVal ID As Integer) As String
        On Error Resume Next
        If ID = 1 Then
            Get_MTCP_PROT_TEXT = "UDP"
        Else
            Get_MTCP_PROT_TEXT = "TCP"
        End If
    End Function

    ''' <summary>
    ''' Byte count of stored backup data. With Nr = 0 all files are summed: arrays with upper bounds
    ''' 99 and 49 give 100 + 50 = 150. Any other Nr returns the size of the first file whose FileNr
    ''' equals Nr, or 0 when none does.
    ''' </summary>
    Public Function GetBackupSize(ByVal Nr As Integer) As Integer
        Dim sz, tSz As Integer, i As Integer
        If Nr = 0 Then
            For i = 1 To GlobalFileSave.Files.Nr
                sz = 0
                sz = UBound(GlobalFileSave.Files.FileData(i).b) + 1
                tSz = tSz + sz
            Next
            GetBackupSize = tSz
        Else
            For i = 1 To GlobalFileSave.Files.Nr
                If GlobalFileSave.Files.FileData(i).FileNr = Nr Then
                    sz = 0
                    sz = UBound(GlobalFileSave.Files.FileData(i).b) + 1
                    tSz = tSz + sz
                    GetBackupSize = tSz
                    Exit Function
                End If
            Next
        End If

    End Function


    ''' <summary>
    ''' Splits the raw command line on spaces and tabs into a 1-based array; element 0 stays empty.
    ''' At most MaxArgs arguments are taken (NROFLASTPROJECTS when omitted), and later ones are
    ''' dropped. Example: "a  bc" gives a(1) = "a" and a(2) = "bc", and the array is trimmed to
    ''' upper bound 2. Quotes get no special treatment.
    ''' </summary>
    Public Function GetCommandLine(Optional ByRef MaxArgs As Object = Nothing) As Object
        If IsNothing(MaxArgs) Then MaxArgs = NROFLASTPROJECTS
        Dim a()
        Dim i
        Dim c As Object
        Dim ch As Object
        Dim strTmp As Object
        Dim iCount As Object
        Dim blnInArg As Object
        ReDim a(MaxArgs)

        iCount = 0
        blnInArg = False
        strTmp = Command()
        c = Len(strTmp)
        For i = 1 To c
            ch = Mid(strTmp, i, 1)
            If (ch <> " " And ch <> vbTab) Then
                If Not blnInArg Then
                    'new arg
                    If iCount = MaxArgs Then Exit For
                    iCount = iCount + 1
                    blnInArg = True
                End If
                a(iCount) = a(iCount) & ch
            Else
                blnInArg = False
            End If
        Next i
        ' Trims the array to the arguments found; with none, only the empty element 0 remains.
        ReDim Preserve a(iCount)
        GetCommandLine = VB6.CopyArray(a)
    End Function

    Public Sub ConvUploadToFiles()
    End Sub


    ''' <summary>
    ''' Splits the dump text in GlobalFileSave.SrecDump.str1 into file segments with FillFileList
    ''' and decodes each into CurrentUnit.colFiles, clearing that collection first when asked.
    ''' FileStart passes the number of files decoded so far to each DecodeSRECFile call. The dump
    ''' text is cleared at the end, so a second call finds nothing to decode.
    ''' </summary>
    Public Sub CreateFiles(ByVal ClearFiles As Boolean)
        On Error Resume Next
        'Create files from srec
        Dim i As Integer, j As String, FileStart As Integer
        FillFileList()
        If ClearFiles Then
            CurrentUnit.colFiles = Nothing
            CurrentUnit.colFiles = New Collection
        End If
        FileStart = 0
        For i = 1 To FileLists.Nr
            ' StartPos and EndPos are 1-based and inclusive, so the length is EndPos - StartPos +
            ' 1.
            j = Mid(GlobalFileSave.SrecDump.str1, FileLists.FileList(i).StartPos, FileLists.FileList(i).EndPos - FileLists.FileList(i).StartPos + 1)
            SREC.DecodeSRECFile(j, CurrentUnit.colFiles, "", FileStart, True)
            FileStart = CurrentUnit.colFiles.Count
        Next
        GlobalFileSave.SrecDump.str1 = ""
    End Sub

    ''' <summary>
    ''' Builds download text for the unit's files. FileNr = 0 concatenates the S-records of every
    ''' file; any other number uses only the first file with that number. Each file is refreshed
    ''' with SaveSrecords before its Srec_Renamed text is read. "END" is always added for 0, and
    ''' otherwise only when the file was found, so an unknown number returns an empty string.
    ''' </summary>
    Public Function CreateSrecordDownload(ByVal FileNr As Integer) As String
        Dim mFile As cFile
        Dim sOut As String
        'Create srec's for a file
        If FileNr = 0 Then
            For Each mFile In CurrentUnit.colFiles
                mFile.SaveSrecords(True, False)
                sOut += mFile.Srec_Renamed
            Next
            sOut += "END" & vbNewLine
        Else
            For Each mFile In CurrentUnit.colFiles
                If mFile.FileNr = FileNr Then
                    mFile.SaveSrecords(True, False)
                    sOut += mFile.Srec_Renamed
                    Exit For
                End If
            Next
            If sOut <> "" Then sOut += "END" & vbNewLine
        End If
        CreateSrecordDownload = sOut

    End Function

    ''' <summary>
    ''' Indexes the dump. Each segment starts at an "S003" marker and ends just before the next
    ''' marker, or before "END" for the last one. Example: markers at 1 and 40 with END at 90 give
    ''' segments 1..39 and 40..89; a marker with neither after it is not listed. FileNr is the four
    ''' characters after the marker read as hex, so "000A" gives 10.
    ''' </summary>
    Public Sub FillFileList()
        'Search After S003 and fill data structure with startposition and Endposition
        Dim i As Integer, j As Integer
        ' Resets the list, so FileList(1..Nr) always reflects the current dump; index 0 is unused.
        FileLists.Nr = 0
        ReDim FileLists.FileList(0)
        i = InStr(1, GlobalFileSave.SrecDump.str1, "S003")
        Do Until i = 0
            j = InStr(i + 1, GlobalFileSave.SrecDump.str1, "S003")
            If j = 0 Then j = InStr(i + 1, GlobalFileSave.SrecDump.str1, "END")
            If j Then
                FileLists.Nr += 1
                ReDim Preserve FileLists.FileList(FileLists.Nr)
                FileLists.FileList(FileLists.Nr).StartPos = i
                FileLists.FileList(FileLists.Nr).EndPos = j - 1
                ' Assigning text prefixed with "&h" to the Integer field converts it as a
                ' hexadecimal literal.
                FileLists.FileList(FileLists.Nr).FileNr = "&h" & Mid(GlobalFileSave.SrecDump.str1, i + 4, 4)
            End If
            i = j
        Loop
    End Sub

    ''' <summary>
    ''' Returns 0 when CurrentUnit.colFiles holds a file with FileNr = Nr, and 1 otherwise;
    ''' DataString is always cleared.
    ''' </summary>
    Public Function FindProgram(ByVal Nr As Integer, ByRef DataString As String) As Integer
        Dim idx As Integer = 1, i As Integer
        FindProgram = idx
        DataString = ""
        For Each j As cFile In CurrentUnit.colFiles
            If j.FileNr = Nr Then
                idx = 0
                Exit For
            End If
        Next
        FindProgram = idx
    End Function

    Public Function GetFreeModID(ByRef Blocks As cModule) As Byte
    End Function
    Public Function CheckModID(ByRef Blocks As cModule, ByVal ModID As Byte) As Boolean
    End Function

    Public LastFileName As String


    ''' <summary>
    ''' Modbus feature level from controller type and firmware. For types 3 and 4, a version above
    ''' 1.3.4 gives 1 and above 1.3.5 gives 2; type 0 needs above 1.3.5 and above 1.3.6; type 2 is
    ''' always 2; other types give 0. Example: type 3 at 1.3.5 (1030005) exceeds 1030004 but not
    ''' 1030005, so the result is 1.
    ''' </summary>
    Public Function GetModBusVersion() As Integer
        GetModBusVersion = 0
        If CurrentUnit.Controller_type = 3 Or CurrentUnit.Controller_type = 4 Then
            If CurrentUnit.GetVersionLong > ConvertVersion(1, 3, 4) Then GetModBusVersion = 1
            If CurrentUnit.GetVersionLong > ConvertVersion(1, 3, 5) Then GetModBusVersion = 2
        ElseIf CurrentUnit.Controller_type = 0 Then
            If CurrentUnit.GetVersionLong > ConvertVersion(1, 3, 5) Then GetModBusVersion = 1
            If CurrentUnit.GetVersionLong > ConvertVersion(1, 3, 6) Then GetModBusVersion = 2
        ElseIf CurrentUnit.Controller_type = 2 Then
            GetModBusVersion = 2
        End If
    End Function

    ''' <summary>
    ''' 1 only for controller type 4 with firmware above 1.6.2, else 0.
    ''' </summary>
    Public Function GetNetVersion() As Integer
        'Returns if Module BusVersion
        GetNetVersion = 0
        If CurrentUnit.Controller_type = 4 Then
            If CurrentUnit.GetVersionLong > ConvertVersion(1, 6, 2) Then GetNetVersion = 1
        End If
    End Function

    ''' <summary>
    ''' 1 by default. Type 0 above 1.3.7 and type 2 give 2; types 3 and 4 and any other type give 1.
    ''' </summary>
    Public Function GetSetupVersion() As Integer
        'Returns if Module BusVersion
        GetSetupVersion = 1
        Select Case CurrentUnit.Controller_type
            Case 0
                If CurrentUnit.GetVersionLong <= ConvertVersion(1, 3, 7) Then
                    GetSetupVersion = 1
                ElseIf CurrentUnit.GetVersionLong > ConvertVersion(1, 3, 7) Then
                    GetSetupVersion = 2
                End If
            Case 2
                GetSetupVersion = 2
            Case 3
                GetSetupVersion = 1
            Case 4
                GetSetupVersion = 1
        End Select
    End Function

    Public Function GetPacDataFromMod(ByRef c As cModule)
    End Function


    ''' <summary>
    ''' Imports one program from another project file. The file is read into tTempFileSave, the user
    ''' picks a program there, and then gives it a new number 1..255 here. The program's file data,
    ''' paging entry and texts are copied into GlobalFileSave, CurrentUnit.colFiles and colTexts
    ''' under the new number. An existing program with that number is overwritten only after
    ''' confirmation, and its old texts are deleted first.
    ''' </summary>
    Public Sub IncludeProgram(ByVal FileName As String, ByRef owner As Form)
        On Error Resume Next
        Dim i As Integer, fn As Short, OldPNr As Integer, NewPnr As Integer, sti As Integer, SelNr As Byte, NewNr As Byte
        Dim sGet As String, b As Boolean
        If Dir(FileName, FileAttribute.Normal) = "" Then Exit Sub
        fn = FreeFile()
        FileOpen(fn, FileName, OpenMode.Binary)
        ' FileGet reads the whole structure, so the source file must use the same typFileSave
        ' layout that SaveFIle writes.
        FileGet(fn, tTempFileSave)
        FileClose(fn)
        If Not frmSelList.ShowWindow(SelNr, owner) Then Exit Sub
        b = True
        Do While b
            sGet = InputBox("New Programnumber", "Select new programnumber", SelNr)
            ' InputBox returns "" on Cancel, so both canceling and an empty entry end the import
            ' without changes.
            If sGet = "" Then Exit Sub
            ' sti is reset before the conversion, so non-numeric input, whose conversion error On
            ' Error Resume Next skips, leaves 0 and is rejected as invalid.
            sti = 0
            sti = sGet
            Select Case sti
                Case 1 To 255
                    NewNr = sGet
                    b = False

                Case Else
                    MsgBox("Invalid program number.", MsgBoxStyle.Exclamation)
            End Select
        Loop

        ' OldPNr is the index of the chosen program's file entry in the source project, not its
        ' program number.
        For sti = 1 To tTempFileSave.Files.Nr
            If tTempFileSave.Files.FileData(sti).FileNr = SelNr Then
                OldPNr = sti
                Exit For
            End If
        Next
        If OldPNr = 0 Then
            MsgBox("Program doesn't exist.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        For sti = 1 To GlobalFileSave.Files.Nr
            If GlobalFileSave.Files.FileData(sti).FileNr = NewNr Then
                NewPnr = sti
                Exit For
            End If
        Next
        ' A non-zero NewPnr means the target number is already used in this project.
        If NewPnr Then
            If MsgBox("Program already exists. Overwrite ?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Cancel Then Exit Sub
        End If
        Dim mText As cText
        Dim texts() As String, newtext As String, origname As String, pBNr As Byte, pLineNr As Byte
        If NewPnr Then
            DeleteProgramTexts(NewNr)
        Else
            ' A new number appends a file entry and uses its index.
            GlobalFileSave.Files.Nr += 1
            ReDim Preserve GlobalFileSave.Files.FileData(GlobalFileSave.Files.Nr)
            NewPnr = GlobalFileSave.Files.Nr
        End If
        ' The entry is copied whole; only its FileNr is changed before AddProjectFile puts it into
        ' colFiles.
        GlobalFileSave.Files.FileData(NewPnr) = tTempFileSave.Files.FileData(OldPNr)
        GlobalFileSave.Files.FileData(NewPnr).FileNr = NewNr
        AddProjectFile(NewPnr)
        Dim TFDPageIdx As Integer
        For sti = 1 To tTempFileSave.Paging.Nr
            If tTempFileSave.Paging.Programs(sti).ID = SelNr Then
                TFDPageIdx = sti
                Exit For
            End If
        Next
        Dim GFDPageIdx As Integer
        For sti = 1 To GlobalFileSave.Paging.Nr
            If GlobalFileSave.Paging.Programs(sti).ID = NewNr Then
                GFDPageIdx = sti
                Exit For
            End If
        Next
        ' Paging is copied only when the source has an entry for the program. An existing target
        ' entry is replaced; otherwise a new entry is appended.
        If TFDPageIdx Then
            If GFDPageIdx = 0 Then
                GlobalFileSave.Paging.Nr += 1
                ReDim Preserve GlobalFileSave.Paging.Programs(GlobalFileSave.Paging.Nr)
                GFDPageIdx = GlobalFileSave.Paging.Nr
            End If
            GlobalFileSave.Paging.Programs(GFDPageIdx) = tTempFileSave.Paging.Programs(TFDPageIdx)
            GlobalFileSave.Paging.Programs(GFDPageIdx).ID = NewNr
        End If

        For sti = 1 To tTempFileSave.Texts.Nr
            mText = Nothing
            mText = New cText
            mText.RefName = tTempFileSave.Texts.Text(sti).Key
            mText.Text = tTempFileSave.Texts.Text(sti).Text
            pBNr = 0 : pLineNr = 0
            mText.GetID(pBNr, pLineNr)
            ' Texts of the chosen program are renamed as in CopyPaging: "R3_1_2" with NewNr 8
            ' becomes "R8_1_2". A key already in colTexts is skipped by On Error Resume Next.
            If pBNr = SelNr Then
                texts = Split(mText.RefName, "_")
                origname = texts(0)
                origname = Mid(origname, 2)
                newtext = "R" & NewNr
                For i = 1 To UBound(texts)
                    newtext = newtext & "_" & texts(i)
                Next
                mText.RefName = newtext
                colTexts.Add(mText, mText.RefName, , )
            End If
        Next
        ' When no dump existed yet, marks it as existing and stamps all three dates with the
        ' current time.
        If Not GlobalFileSave.SrecDump.Exists Then
            GlobalFileSave.SrecDump.Exists = True
            GlobalFileSave.SrecDump.FirstBackup = Now
            GlobalFileSave.SrecDump.LastUpdated = Now
            GlobalFileSave.SrecDump.LastChanged = Now
        End If

    End Sub

    ''' <summary>
    ''' Loads the recent-projects list from lst.dat. Initialize runs first, so LastProject is sized
    ''' even when the file is missing or unreadable.
    ''' </summary>
    Public Sub OpenLastProject()
        On Error Resume Next
        Dim i As Integer, ff As Short
        ff = FreeFile()
        LastProjects.Initialize()
        If Dir(AppSettingsPath & "\lst.dat", FileAttribute.Normal) = "" Then Exit Sub
        FileOpen(ff, AppSettingsPath & "\lst.dat", OpenMode.Binary)
        FileGet(ff, LastProjects)
        FileClose(ff)
    End Sub

    ''' <summary>
    ''' Loads FSettings from fgrset.dat and derives SEND_DIRECT from it: "   " when EnableOldMode is
    ''' 1, and " p " otherwise, including when the file is absent.
    ''' </summary>
    Public Sub OpenSettings()
        If Dir(AppSettingsPath & "\fgrset.dat", FileAttribute.Normal) = "" Then
            FSettings.EnableOldMode = 0
            SEND_DIRECT = " p "
        Else
            Dim ff As Short
            ff = FreeFile()
            FileOpen(ff, AppSettingsPath & "\fgrset.dat", OpenMode.Binary)
            FileGet(ff, FSettings)
            FileClose(ff)
            If FSettings.EnableOldMode = 1 Then
                SEND_DIRECT = "   "
            Else
                SEND_DIRECT = " p "
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves Path to the top of the recent list and writes the list to lst.dat; the match is on the
    ''' path only and ignores case. A known entry at position 3 moves entries 1 and 2 down by one,
    ''' so A, B, C becomes C, A, B. A new path moves every entry down and drops the last of the
    ''' NROFLASTPROJECTS. The stored file name becomes FileName either way.
    ''' </summary>
    Public Sub SaveLastProject(ByVal Path As String, ByVal FileName As String)
        On Error Resume Next
        Dim i As Integer, st As Integer, ff As Short
        'Find the project if it is in the list
        st = 0
        For i = 1 To NROFLASTPROJECTS
            If UCase(LastProjects.LastProject(i).sPath) = UCase(Path) Then
                st = i
                Exit For
            End If
        Next
        If st = 0 Then
            For i = NROFLASTPROJECTS To 2 Step -1
                LastProjects.LastProject(i).sPath = LastProjects.LastProject(i - 1).sPath
                LastProjects.LastProject(i).sFileName = LastProjects.LastProject(i - 1).sFileName
            Next
            LastProjects.LastProject(1).sPath = Path
            LastProjects.LastProject(1).sFileName = FileName
        Else
            For i = st To 2 Step -1
                LastProjects.LastProject(i).sPath = LastProjects.LastProject(i - 1).sPath
                LastProjects.LastProject(i).sFileName = LastProjects.LastProject(i - 1).sFileName
            Next
            LastProjects.LastProject(1).sPath = Path
            LastProjects.LastProject(1).sFileName = FileName
        End If
        ff = FreeFile()
        FileOpen(ff, AppSettingsPath & "\lst.dat", OpenMode.Binary)
        FilePut(ff, LastProjects)
        FileClose(ff)
    End Sub

    ''' <summary>
    ''' Writes FSettings to fgrset.dat after updating SEND_DIRECT the same way OpenSettings does, so
    ''' the running value matches the saved setting.
    ''' </summary>
    Public Sub SaveSettings()
        If FSettings.EnableOldMode = 1 Then
            SEND_DIRECT = "   "
        Else
            SEND_DIRECT = " p "
        End If
        Dim ff As Short
        ff = FreeFile()
        FileOpen(ff, AppSettingsPath & "\fgrset.dat", OpenMode.Binary)
        FilePut(ff, FSettings)
        FileClose(ff)
    End Sub


    ''' <summary>
    ''' Each ssrv reader takes a 0-based Counter and NBOUND as the number of valid bytes. When
    ''' Counter + size &gt; NBOUND it returns 0 and leaves Counter unchanged. Example: NBOUND 10 and
    ''' Counter 6 allow a 4-byte read ending at byte 9, and Counter moves to 10.
    ''' </summary>
    Public Function ssrvGetI4(ByRef b() As Byte, ByRef Counter As Integer, ByRef NBOUND As Integer) As Integer
        'This functions tries to read an Integer (4 byte) from given buffer
        'after function is completed, Counter will point at next unread byte
        Dim d As Integer
        On Error Resume Next
        ssrvGetI4 = 0
        If Counter + 4 > NBOUND Then Exit Function
        ' BitConverter reads the bytes in the machine's byte order.
        d = BitConverter.ToInt32(b, Counter)
        Counter = Counter + 4
        ssrvGetI4 = d
    End Function
    ''' <summary>
    ''' ByteOrder 1 (LITTLE_ENDIAN) reads through BitConverter directly; any other value reverses
    ''' the four bytes first. On a little-endian machine, bytes 00 00 01 02 with ByteOrder 0 become
    ''' 02 01 00 00 and give 258.
    ''' </summary>
    Public Function ssrvGetI4B(ByRef b() As Byte, ByRef Counter As Integer, ByRef NBOUND As Integer, ByVal ByteOrder As Byte) As Integer
        'This functions tries to read an Integer (4 byte) from given buffer
        'after function is completed, Counter will point at next unread byte
        Dim d As Integer
        Dim bb(3) As Byte
        On Error Resume Next
        ssrvGetI4B = 0
        If Counter + 4 > NBOUND Then Exit Function
        If ByteOrder = 1 Then
            d = BitConverter.ToInt32(b, Counter)
            Counter = Counter + 4
        Else
            bb(0) = b(Counter + 3)
            bb(1) = b(Counter + 2)
            bb(2) = b(Counter + 1)
            bb(3) = b(Counter + 0)
            d = BitConverter.ToInt32(bb, 0)
            Counter = Counter + 4
        End If
        ssrvGetI4B = d
    End Function
    ''' <summary>
    ''' Unsigned form of ssrvGetI4B with the same byte-order rule; DecodeCanStat reads its counters
    ''' with it.
    ''' </summary>
    Public Function ssrvGetUI4B(ByRef b() As Byte, ByRef Counter As Integer, ByRef NBOUND As Integer, ByVal ByteOrder As Byte) As UInt32
        'This functions tries to read an Integer (4 byte) from given buffer
        'after function is completed, Counter will point at next unread byte
        Dim d As UInt32
        Dim bb(3) As Byte
        On Error Resume Next
        ssrvGetUI4B = 0
        If Counter + 4 > NBOUND Then Exit Function
        If ByteOrder = 1 Then
            d = BitConverter.ToUInt32(b, Counter)
            Counter = Counter + 4
        Else
            bb(0) = b(Counter + 3)
            bb(1) = b(Counter + 2)
            bb(2) = b(Counter + 1)
            bb(3) = b(Counter + 0)
            d = BitConverter.ToUInt32(bb, 0)
            Counter = Counter + 4
        End If
        ssrvGetUI4B = d
    End Function


    ''' <summary>
    ''' Eight-byte Double. ByteOrder 1 reads the bytes as stored; any other value reverses all eight
    ''' before conversion.
    ''' </summary>
    Public Function ssrvGetR8B(ByRef b() As Byte, ByRef Counter As Integer, ByRef NBOUND As Integer, ByVal ByteOrder As Byte) As Double
        'This functions tries to read a Double (8 byte) from given buffer
        'after function is completed, Counter will point at next unread byte
        Dim d As Double
        Dim bb(7) As Byte
        On Error Resume Next
        ssrvGetR8B = 0
        If Counter + 8 > NBOUND Then Exit Function
        If ByteOrder = 1 Then
            d = BitConverter.ToDouble(b, Counter)
            Counter = Counter + 8
        Else
            bb(0) = b(Counter + 7)
            bb(1) = b(Counter + 6)
            bb(2) = b(Counter + 5)
            bb(3) = b(Counter + 4)
            bb(4) = b(Counter + 3)
            bb(5) = b(Counter + 2)
            bb(6) = b(Counter + 1)
            bb(7) = b(Counter + 0)
            d = BitConverter.ToDouble(bb, 0)
            Counter = Counter + 8
        End If
        ssrvGetR8B = d
    End Function

    ''' <summary>
    ''' Single in the machine's byte order, with no byte-order option.
    ''' </summary>
    Public Function ssrvGetR4(ByRef b() As Byte, ByRef Counter As Integer, ByRef NBOUND As Integer) As Single
        'This functions tries to read a Single (4 byte) from given buffer
        'after function is completed, Counter will point at next unread byte
        Dim d As Single
        Dim b2(4) As Byte
        On Error Resume Next
        ssrvGetR4 = 0
        If Counter + 4 > NBOUND Then Exit Function
        d = BitConverter.ToSingle(b, Counter)
        Counter = Counter + 4
        ssrvGetR4 = d
    End Function
    ''' <summary>
    ''' Four-byte Single; a ByteOrder other than 1 reverses the bytes, as ssrvGetI4B does.
    ''' </summary>
    Public Function ssrvGetR4B(ByRef b() As Byte, ByRef Counter As Integer, ByRef NBOUND As Integer, ByVal ByteOrder As Byte) As Single
        'This functions tries to read a Single (4 byte) from given buffer
        'after function is completed, Counter will point at next unread byte
        Dim d As Single
        Dim bb(3) As Byte
        On Error Resume Next
        ssrvGetR4B = 0
        If Counter + 4 > NBOUND Then Exit Function
        If ByteOrder = 1 Then
            d = BitConverter.ToSingle(b, Counter)
            Counter = Counter + 4
        Else
            bb(0) = b(Counter + 3)
            bb(1) = b(Counter + 2)
            bb(2) = b(Counter + 1)
            bb(3) = b(Counter + 0)
            d = BitConverter.ToSingle(bb, 0)
            Counter = Counter + 4
        End If
        ssrvGetR4B = d
    End Function
    ''' <summary>
    ''' Two-byte signed value in the machine's byte order.
    ''' </summary>
    Public Function ssrvGetI2(ByRef b() As Byte, ByRef Counter As Integer, ByRef NBOUND As Integer) As Short
        'This functions tries to read an short (2 byte) from given buffer
        'after function is completed, Counter will point at next unread byte
        Dim d As Short
        On Error Resume Next
        ssrvGetI2 = 0
        If Counter + 2 > NBOUND Then Exit Function
        d = BitConverter.ToInt16(b, Counter)
        Counter = Counter + 2
        ssrvGetI2 = d
    End Function
    ''' <summary>
    ''' One byte, returned unsigned as Byte.
    ''' </summary>
    Public Function ssrvGetI1(ByRef b() As Byte, ByRef Counter As Integer, ByRef NBOUND As Integer) As Byte
        'This functions tries to read an Integer (1 byte) from given buffer
        'after function is completed, Counter will point at next unread byte
        On Error Resume Next
        ssrvGetI1 = 0
        If Counter + 1 > NBOUND Then Exit Function
        ssrvGetI1 = b(Counter)
        Counter = Counter + 1
    End Function
    ''' <summary>
    ''' Builds the value arithmetically, so the result does not depend on the machine's byte order.
    ''' ByteFromByteOrder 0 treats the first byte as the high byte, so 01 02 gives 258; any other
    ''' value treats it as the low byte, giving 513. The result is always 0..65535.
    ''' </summary>
    Public Function ssrvGetUI2B(ByRef b() As Byte, ByRef Counter As Integer, ByRef NBOUND As Integer, ByVal ByteFromByteOrder As Integer) As Integer
        'This functions tries to read an unsigned short (2 byte) from given buffer
        'after function is completed, Counter will point at next unread byte
        Dim d As Integer
        Dim b2(3) As Byte
        On Error Resume Next
        ssrvGetUI2B = 0
        If Counter + 2 > NBOUND Then Exit Function
        If ByteFromByteOrder = 0 Then
            b2(0) = b(Counter + 1)
            b2(1) = b(Counter)
        Else
            b2(0) = b(Counter)
            b2(1) = b(Counter + 1)
        End If
        d = b2(0) + b2(1) * 256
        Counter = Counter + 2
        ssrvGetUI2B = d
    End Function
    ''' <summary>
    ''' Signed counterpart. The bytes are placed low byte first into b2 and converted with
    ''' BitConverter, so FF FE with ByteFromByteOrder 0 gives -2 on a little-endian machine.
    ''' </summary>
    Public Function ssrvGetI2B(ByRef b() As Byte, ByRef Counter As Integer, ByRef NBOUND As Integer, ByVal ByteFromByteOrder As Integer) As Integer
        'This functions tries to read a short (2 byte) from given buffer
        'after function is completed, Counter will point at next unread byte
        Dim d As Int16
        Dim b2(3) As Byte
        On Error Resume Next
        ssrvGetI2B = 0
        If Counter + 2 > NBOUND Then Exit Function
        If ByteFromByteOrder = 0 Then
            b2(0) = b(Counter + 1)
            b2(1) = b(Counter)
        Else
            b2(0) = b(Counter)
            b2(1) = b(Counter + 1)
        End If
        d = BitConverter.ToInt16(b2, 0)
        Counter = Counter + 2
        ssrvGetI2B = d
    End Function

    ''' <summary>
    ''' Returns True when GlobalTelnet reports a connection; otherwise shows a message and returns
    ''' the default False.
    ''' </summary>
    Public Function CheckConnection() As Boolean
        On Error Resume Next
        If Not GlobalTelnet.Connected Then
            MsgBox("Controller not connected.", MsgBoxStyle.Exclamation)
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Turns each byte into one UTF-16 character with a zero high byte, so byte value n becomes
    ''' character code n. Example: bytes 72 and 105 become "Hi". The buffer holds two bytes per
    ''' input byte.
    ''' </summary>
    Public Function ConvertByteToString(ByRef b() As Byte) As String
        Dim bb() As Byte
        Dim out As String
        Dim i As Integer
        On Error Resume Next
        ReDim bb(UBound(b) * 2 + 1)
        For i = 0 To UBound(b)
            bb(i * 2) = b(i)
        Next
        out = System.Text.Encoding.Unicode.GetString(bb)
        Return out
    End Function

    ''' <summary>
    ''' Finds the controller id in the text returned for the version command and stores the type and
    ''' version on ounit and l. It searches "xc01" to "xc09", and the same with a space ("xc 01"),
    ''' case-insensitively under Option Compare Text; the digit found gives Controller_type = digit
    ''' - 1. The first word after the marker is split on dots, so "XC03 1.3.7 ..." gives type 2 and
    ''' version 1.3.7. Without a marker, ounit and l are not changed.
    ''' </summary>
    Public Sub DecodeVersion(ByVal DataString As String, ByRef ounit As cUnit, ByRef l As TelnetConnection)
        'Decoding Graph version information
        Dim i As Integer, st As Integer, res As Integer, DeviceSt As String
        Dim ResultStrings(3) As String
        Dim a(), b As String
        On Error Resume Next
        ' For each digit the form without a space is tried before the spaced one, and the loop
        ' stops at the first hit, so lower digits win.
        For i = 1 To 9
            If res = 0 Then
                DeviceSt = "xc0" & i
                st = InStr(1, DataString, DeviceSt)
                If st Then
                    st = st + Len(DeviceSt)
                    res = i
                    Exit For
                End If
            End If
            If res = 0 Then
                DeviceSt = "xc" & " " & "0" & i
                st = InStr(1, DataString, DeviceSt)
                If st Then
                    st = st + Len(DeviceSt)
                    res = i
                    Exit For
                End If
            End If
        Next
        messOBJ.LogMess(2, "modMain", "DecodeVersion", "")
        If res = 0 Then Exit Sub
        messOBJ.LogMess(2, "modMain", "DecodeVersion", res)
        DeviceSt = Mid(DataString, st)
        DeviceSt = Trim(DeviceSt)
        'SplitString
        a = Split(DeviceSt)
        b = a(0)
        b = Trim(b)
        a = Split(b, ".")
        ResultStrings(1) = a(0)
        ResultStrings(2) = a(1)
        ResultStrings(3) = a(2)
        ounit.Controller_type = res - 1
        ounit.MajorVersion = ResultStrings(1)
        ounit.MinorVersion = ResultStrings(2)
        ' Revision is reset to 0 before the parsed value is assigned, so an assignment that fails
        ' under On Error Resume Next leaves 0 rather than an older revision.
        ounit.Revision = 0
        ounit.Revision = ResultStrings(3)
        ounit.UpdateIoCardVersion()
        ' The connection object gets the same controller type as the unit, so both agree.
        l.Controller_type = ounit.Controller_type
    End Sub

    ''' <summary>
    ''' Default value for a data type: False, Short 1, Single 0 or an empty string. Any other type
    ''' returns Nothing.
    ''' </summary>
    Public Function GetDefaultValue(ByVal DType As Short) As Object
        'Returns default values depending of DType
        On Error Resume Next
        Select Case DType
            Case SRECCONST.DTBOOL
                Return False
            Case SRECCONST.DTINT
                Return CType(1, Short)
            Case SRECCONST.DTFLOAT
                Return 0.0F
            Case SRECCONST.DTTEXT
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Looks up a text by the key
    ''' "R&lt;pg&gt;_&lt;block&gt;_&lt;module&gt;_&lt;DataType&gt;_&lt;Nr&gt;", with "." and exp_id
    ''' appended when exp_id &gt; 0. Example: pg 1, block 2, module 3, Nr 5, exp_id 2 and DataType 4
    ''' give "R1_2_3_4_5.2". Returns "" when no such text exists.
    ''' </summary>
    Public Function GetFDText(ByVal pg As Integer, ByVal bL_ID As Integer, ByVal mod_id As Integer, ByVal Nr_ID As Integer, ByVal exp_id As Byte, ByVal DataType As Short) As String
        'Reads a text for FD at given position
        On Error Resume Next
        Dim mText As cText, st As String
        Dim retStr As String = ""
        If exp_id > 0 Then
            st = "R" & pg & "_" & bL_ID & "_" & mod_id & "_" & DataType & "_" & Nr_ID & "." & exp_id
        Else
            st = "R" & pg & "_" & bL_ID & "_" & mod_id & "_" & DataType & "_" & Nr_ID
        End If
        If colTexts.Contains(st) Then
            mText = colTexts(st)
            retStr = mText.Text
        End If
        Return retStr
    End Function

    ''' <summary>
    ''' Creates a new block (Block = True) or module after the user picks a type and confirms. The
    ''' lowest number 1..255 not yet used as a "b1" key in the program, or as an "ma" key in the
    ''' block, becomes the new id. Modules start from DefMods' precompiled default when one exists
    ''' for the type, and from a fresh definition otherwise. Modelica modules are always handed to
    ''' GetNewMMODELICA; Python modules fall back to the generic path when GetNewMPYTHON returns
    ''' Nothing.
    ''' </summary>
    Public Function GetNewMB(ByVal Block As Boolean, ByRef mProg As cProgram, ByRef mBlock As cModule, ByRef owner As System.Windows.Forms.Form, ByRef ins As Boolean) As cModule
        On Error Resume Next
        Dim NewMod As cModule, tMod As cModule, cId As Integer, NewNr As Byte, sNr As Integer
        If Block Then
            ' Start selection Block
            cId = frmChooseMod.ShowWindow(owner, True, False)
            ' 0 from the chooser means it was canceled.
            If cId = 0 Then Exit Function
            'Get free ID in program
            For sNr = 1 To 255
                tMod = Nothing
                If mProg.Blocks.Contains("b1" & sNr) Then tMod = mProg.Blocks("b1" & sNr)
                If tMod Is Nothing Then
                    NewNr = sNr
                    Exit For
                End If
            Next
            ' NewNr stays 0 only when every number 1..255 is taken.
            If NewNr = 0 Then
                MsgBox("Only 255 blocks allowed in one program.", MsgBoxStyle.Exclamation)
                Exit Function
            End If
            If Not frmNewMod.ShowWindow(mProg.Blocks, NewNr, cId, ins, owner, Block) Then Exit Function
            NewMod = New cModule
            NewMod.ModType = cId
            GetModDef(NewMod)
            NewMod.IsBlock = True
            NewMod.ProgID = mProg.Nr
            NewMod.UpdateCwireNew()
            NewMod.BlockID = NewNr
            NewMod.ModID = NewNr
            NewMod.IsNew = True
            NewMod.IsBlock = True
            NewMod.Modules = New Collection
            Return NewMod
        Else
            'Start Module selection
            'Get module 
            cId = frmChooseMod.ShowWindow(owner, False, True)
            If cId = 0 Then Exit Function
            If cId = Module_Types.ModelicaModule Then
                Return GetNewMMODELICA(Block, mProg, mBlock, owner, ins, CurrentUnit.t)

            End If
            If cId = Module_Types.PythonScriptModule Then
                NewMod = GetNewMPYTHON(Block, mProg, mBlock, owner, ins, CurrentUnit.t)
                If Not IsNothing(NewMod) Then
                    Return NewMod
                End If
            End If
            For sNr = 1 To 255
                tMod = Nothing
                If mBlock.Modules.Contains("ma" & sNr) Then tMod = mBlock.Modules("ma" & sNr)
                If tMod Is Nothing Then
                    NewNr = sNr
                    Exit For
                End If
            Next
            If NewNr = 0 Then
                MsgBox("Only 255 modules allowed in one block.", MsgBoxStyle.Exclamation)
                Exit Function
            End If
            If Not frmNewMod.ShowWindow(mBlock.Modules, NewNr, cId, ins, owner, Block) Then Exit Function
            If DefMods.DefMod(cId).Def Then
                ' Decodes the stored default bytes of this type for the current program and block;
                ' when that yields Nothing, the fresh path below runs.
                NewMod = GetModuleFromSREC(DefMods.DefMod(cId).b, 0, mProg.Nr, mBlock.BlockID, Nothing, 1)
            End If
            If NewMod Is Nothing Then
                NewMod = New cModule
                NewMod.ModType = cId
                GetModDef(NewMod)
                NewMod.UpdateCwireNew()
            End If

            ' Whatever the source, the program, block, id and IsNew values are set last, so the
            ' new module belongs to this block.
            NewMod.ProgID = mProg.Nr
            NewMod.BlockID = mBlock.BlockID
            NewMod.ModID = NewNr
            NewMod.IsNew = True
            Return NewMod
        End If
    End Function

    ''' <summary>
    ''' Creates a PAC I/O module from the database browser's choice. lread selects the input types
    ''' Di/Ai, otherwise the output types Do/Ao, and io_Mod 0 selects the digital one. It takes the
    ''' lowest free "ma" number in the block, asks for confirmation, then writes fixed raw values,
    ''' the browser's ranges and the PAC media and name into the module. Each range whose first
    ''' value is positive also sets a wire's expansion count.
    ''' </summary>
    Public Function GetNewMPAC(ByVal Block As Boolean, ByRef mProg As cProgram, ByRef mBlock As cModule, ByRef owner As System.Windows.Forms.Form, ByRef ins As Boolean, ByRef mt As TelnetConnection, ByRef lread As Boolean) As cModule
        On Error Resume Next
        Dim re As Boolean, sNr As Integer, NewMod As cModule, cId As Integer, NNr As Byte
        Dim mp As cModule, pac As cPac
        Dim nrx_Max As Integer, nlx_min As Integer, nly_min As Integer
        Dim rx_Max As Integer, lx_min As Integer, ry_Max As Integer
        Dim io_Mod As Integer
        Dim mCol As Collection, mDWire As dWire
        'Get Pac info
        re = frmDBBrowse.ShowWindow(mt, owner, pac, nrx_Max, nly_min, nlx_min, rx_Max, lx_min, ry_Max, io_Mod, lread)

        ' The browser was canceled.
        If Not re Then Exit Function
        If lread Then
            If io_Mod = 0 Then
                cId = Module_Types.DiPacModule
            Else
                cId = Module_Types.AiPacModule
            End If
        Else
            If io_Mod = 0 Then
                cId = Module_Types.DoPacModule
            Else
                cId = Module_Types.AoPacModule
            End If
        End If
        mCol = New Collection
        For sNr = 1 To 255
            mp = Nothing
            If mBlock.Modules.Contains("ma" & sNr) Then mp = mBlock.Modules("ma" & sNr)
            If mp Is Nothing Then
                NNr = sNr
                Exit For
            End If
        Next
        If NNr = 0 Then
            MsgBox("Only 255 modules allowed in one block.", MsgBoxStyle.Exclamation)
            Exit Function
        End If
        If Not frmNewMod.ShowWindow(mBlock.Modules, NNr, cId, ins, owner, Block) Then Exit Function
        If NewMod Is Nothing Then
            NewMod = New cModule
            NewMod.ModType = cId
            GetModDef(NewMod)
            NewMod.UpdateCwireNew()
        End If
        Select Case cId
            Case Module_Types.DiPacModule
                NewMod.SetValueRaw(1, 3, 1, 0, "1")
                ' The count is nly_min - nrx_Max + 1: with nrx_Max 3 and nly_min 10, 3 is stored
                ' and the wire gets 8 expansions. The other two ranges follow the same pattern
                ' with their own pair.
                If nrx_Max > 0 Then
                    NewMod.SetValueRaw(1, 2, 1, 0, nrx_Max)
                    mDWire = NewMod.GetDWire(2, 3, 3)
                    mCol = New Collection : NewMod.SetExpansions(mDWire, nly_min - nrx_Max + 1, mCol)
                End If
                If lx_min > 0 Then
                    NewMod.SetValueRaw(1, 2, 2, 0, lx_min)
                    mDWire = NewMod.GetDWire(2, 2, 1)
                    mCol = New Collection : NewMod.SetExpansions(mDWire, ry_Max - lx_min + 1, mCol)
                End If
                If nlx_min > 0 Then
                    NewMod.SetValueRaw(1, 2, 3, 0, nlx_min)
                    mDWire = NewMod.GetDWire(2, 1, 1)
                    mCol = New Collection : NewMod.SetExpansions(mDWire, rx_Max - nlx_min + 1, mCol)
                End If
                NewMod.SetValueRaw(3, 2, 1, 0, "0")
                NewMod.SetValueRaw(3, 4, 1, 0, pac.Media)
                NewMod.SetValueRaw(3, 4, 2, 0, pac.PacName)
            Case Module_Types.AiPacModule
                NewMod.SetValueRaw(1, 3, 1, 0, "1")
                If nrx_Max > 0 Then
                    NewMod.SetValueRaw(1, 2, 1, 0, nrx_Max)
                    mDWire = NewMod.GetDWire(2, 3, 2)
                    mCol = New Collection : NewMod.SetExpansions(mDWire, nly_min - nrx_Max + 1, mCol)
                End If
                If lx_min > 0 Then
                    NewMod.SetValueRaw(1, 2, 2, 0, lx_min)
                    mDWire = NewMod.GetDWire(2, 2, 1)
                    mCol = New Collection : NewMod.SetExpansions(mDWire, ry_Max - lx_min + 1, mCol)
                End If
                If nlx_min > 0 Then
                    NewMod.SetValueRaw(1, 2, 3, 0, nlx_min)
                    mDWire = NewMod.GetDWire(2, 1, 1)
                    mCol = New Collection : NewMod.SetExpansions(mDWire, rx_Max - nlx_min + 1, mCol)
                End If
                ' The analog types also store io_Mod.
                NewMod.SetValueRaw(1, 2, 4, 0, io_Mod)
                NewMod.SetValueRaw(3, 2, 1, 0, "0")
                NewMod.SetValueRaw(3, 4, 1, 0, pac.Media)
                NewMod.SetValueRaw(3, 4, 2, 0, pac.PacName)

            ' Output types pass 1 as GetDWire's first argument where input types pass 2.
            Case Module_Types.DoPacModule
                NewMod.SetValueRaw(1, 3, 1, 0, "1")
                If nrx_Max > 0 Then
                    NewMod.SetValueRaw(1, 2, 1, 0, nrx_Max)
                    mDWire = NewMod.GetDWire(1, 3, 3)
                    mCol = New Collection : NewMod.SetExpansions(mDWire, nly_min - nrx_Max + 1, mCol)
                End If
                If lx_min > 0 Then
                    NewMod.SetValueRaw(1, 2, 2, 0, lx_min)
                    mDWire = NewMod.GetDWire(1, 2, 4)
                    mCol = New Collection : NewMod.SetExpansions(mDWire, ry_Max - lx_min + 1, mCol)
                End If
                If nlx_min > 0 Then
                    NewMod.SetValueRaw(1, 2, 3, 0, nlx_min)
                    mDWire = NewMod.GetDWire(1, 1, 1)
                    mCol = New Collection : NewMod.SetExpansions(mDWire, rx_Max - nlx_min + 1, mCol)
                End If
                NewMod.SetValueRaw(3, 2, 1, 0, "0")
                NewMod.SetValueRaw(3, 4, 1, 0, pac.Media)
                NewMod.SetValueRaw(3, 4, 2, 0, pac.PacName)
            Case Module_Types.AoPacModule
                NewMod.SetValueRaw(1, 3, 1, 0, "1")
                If nrx_Max > 0 Then
                    NewMod.SetValueRaw(1, 2, 1, 0, nrx_Max)
                    mDWire = NewMod.GetDWire(1, 3, 4)
                    mCol = New Collection : NewMod.SetExpansions(mDWire, nly_min - nrx_Max + 1, mCol)
                End If
                If lx_min > 0 Then
                    NewMod.SetValueRaw(1, 2, 2, 0, lx_min)
                    mDWire = NewMod.GetDWire(1, 2, 5)
                    mCol = New Collection : NewMod.SetExpansions(mDWire, ry_Max - lx_min + 1, mCol)
                End If
                If nlx_min > 0 Then
                    NewMod.SetValueRaw(1, 2, 3, 0, nlx_min)
                    mDWire = NewMod.GetDWire(1, 1, 1)
                    mCol = New Collection : NewMod.SetExpansions(mDWire, rx_Max - nlx_min + 1, mCol)
                End If
                NewMod.SetValueRaw(1, 2, 4, 0, io_Mod)
                NewMod.SetValueRaw(3, 2, 1, 0, "0")
                NewMod.SetValueRaw(3, 4, 1, 0, pac.Media)
                NewMod.SetValueRaw(3, 4, 2, 0, pac.PacName)
        End Select
        NewMod.ProgID = mProg.Nr
        NewMod.BlockID = mBlock.BlockID
        NewMod.ModID = NNr
        NewMod.IsNew = True
        Return NewMod
    End Function

    ''' <summary>
    ''' Creates a Modelica module for a model chosen by name; a name not found in
    ''' CurrentUnit.Modelica.colModels returns Nothing. The model's N counts set the expansions of
    ''' six wires, three found with GetDWire first argument 1 and three with 2; a count of 0 leaves
    ''' that wire as defined. The model's TagName is stored as a parameter, and the module gets the
    ''' lowest free "ma" number in the block.
    ''' </summary>
    Public Function GetNewMMODELICA(ByVal Block As Boolean, ByRef mProg As cProgram, ByRef mBlock As cModule, ByRef owner As System.Windows.Forms.Form, ByRef ins As Boolean, ByRef mt As TelnetConnection) As cModule
        On Error Resume Next
        Dim NewMod As cModule
        Dim cId As Integer
        Dim NNr As Byte
        Dim sNr As Integer
        Dim NewMMod As cModule = Nothing
        cId = Module_Types.ModelicaModule
        Dim mColModel As cModel

        Dim mCol As Collection, mDWire As dWire
        'Get Modelica model
        Dim ModelName As String = frmAddModelicaModule.ShowWindow(CurrentUnit, owner)

        If ModelName = "" Then
            Return Nothing
        End If

        If CurrentUnit.Modelica.colModels.Contains(ModelName) Then
            mColModel = CurrentUnit.Modelica.colModels(ModelName)
        Else
            Return Nothing
        End If
        Dim ncount As Integer

        Dim goon As Boolean = True
        mCol = New Collection
        For sNr = 1 To 255
            NewMod = Nothing
            If mBlock.Modules.Contains("ma" & sNr) Then NewMod = mBlock.Modules("ma" & sNr)
            If NewMod Is Nothing Then
                NNr = sNr
                Exit For
            End If
        Next
        If NNr = 0 Then
            MsgBox("Only 255 modules allowed in one block.", MsgBoxStyle.Exclamation)
            Exit Function
        End If
        If Not frmNewMod.ShowWindow(mBlock.Modules, NNr, cId, ins, owner, Block) Then Exit Function

        If NewMMod Is Nothing Then
            NewMMod = New cModule
            NewMMod.ModType = cId
            GetModDef(NewMMod)
            NewMMod.UpdateCwireNew()
        End If
        NewMMod.SetValueRaw(1, 3, 1, 0, "0")
        NewMMod.SetValueRaw(1, 3, 2, 0, "0")

        ' Example: N(1, 2) = 4 passes 4 to SetExpansions for the wire returned by GetDWire(1, 3,
        ' 3).
        ncount = mColModel.N(1, 2)
        If ncount > 0 Then
            mDWire = NewMMod.GetDWire(1, 3, 3)
            mCol = New Collection : NewMMod.SetExpansions(mDWire, ncount, mCol)
        End If

        ncount = mColModel.N(1, 1)
        If ncount > 0 Then
            mDWire = NewMMod.GetDWire(1, 2, 1)
            mCol = New Collection : NewMMod.SetExpansions(mDWire, ncount, mCol)
        End If
        ncount = mColModel.N(1, 0)
        If ncount > 0 Then
            mDWire = NewMMod.GetDWire(1, 1, 1)
            mCol = New Collection : NewMMod.SetExpansions(mDWire, ncount, mCol)
        End If

        NewMMod.SetValueRaw(3, 1, 1, 0, "0.02")
        NewMMod.SetValueRaw(3, 1, 2, 0, "1")
        NewMMod.SetValueRaw(3, 4, 1, 0, mColModel.TagName)

        ncount = mColModel.N(2, 2)
        If ncount > 0 Then
            mDWire = Nothing
            mDWire = NewMMod.GetDWire(2, 3, 1)
            mCol = New Collection : NewMMod.SetExpansions(mDWire, ncount, mCol)
        End If

        ncount = mColModel.N(2, 1)
        If ncount > 0 Then
            mDWire = Nothing
            mDWire = NewMMod.GetDWire(2, 2, 2)
            mCol = New Collection : NewMMod.SetExpansions(mDWire, ncount, mCol)
        End If
        ncount = mColModel.N(2, 0)
        If ncount > 0 Then
            mDWire = Nothing
            mDWire = NewMMod.GetDWire(2, 1, 2)
            mCol = New Collection : NewMMod.SetExpansions(mDWire, ncount, mCol)
        End If

        NewMMod.ProgID = mProg.Nr
        NewMMod.BlockID = mBlock.BlockID
        NewMMod.ModID = NNr
        NewMMod.IsNew = True
        Return NewMMod
    End Function

    ''' <summary>
    ''' Python counterpart: a definition named in the dialog that is not in PythonDef.colmods
    ''' returns Nothing. Its counts nli, nii and nri set the expansions of three wires found with
    ''' GetDWire(1, ...), and nlo, nio and nro three found with GetDWire(2, ...). mname and fname
    ''' are stored as text parameters beside fixed numeric defaults. A Nothing result lets GetNewMB
    ''' continue with its generic path.
    ''' </summary>
    Public Function GetNewMPYTHON(ByVal Block As Boolean, ByRef mProg As cProgram, ByRef mBlock As cModule, ByRef owner As System.Windows.Forms.Form, ByRef ins As Boolean, ByRef mt As TelnetConnection) As cModule
        On Error Resume Next
        Dim NewMod As cModule
        Dim cId As Integer
        Dim NNr As Byte
        Dim sNr As Integer
        Dim NewMMod As cModule = Nothing
        cId = Module_Types.PythonScriptModule
        Dim mPyDef As pdef

        Dim mCol As Collection, mDWire As dWire
        'Get Python Model
        Dim ModelName As String = frmAddPythonModule.ShowWindow(owner)

        If ModelName = "" Then
            Return Nothing
        End If

        If PythonDef.colmods.Contains(ModelName) Then
            mPyDef = PythonDef.colmods(ModelName)
        Else
            Return Nothing
        End If

        mCol = New Collection
        For sNr = 1 To 255
            NewMod = Nothing
            If mBlock.Modules.Contains("ma" & sNr) Then NewMod = mBlock.Modules("ma" & sNr)
            If NewMod Is Nothing Then
                NNr = sNr
                Exit For
            End If
        Next
        If NNr = 0 Then
            MsgBox("Only 255 modules allowed in one block.", MsgBoxStyle.Exclamation)
            Exit Function
        End If
        If Not frmNewMod.ShowWindow(mBlock.Modules, NNr, cId, ins, owner, Block) Then Exit Function

        If NewMMod Is Nothing Then
            NewMMod = New cModule
            NewMMod.ModType = cId
            GetModDef(NewMMod)
            NewMMod.UpdateCwireNew()
        End If
        NewMMod.SetValueRaw(1, 3, 1, 0, "0")
        NewMMod.SetValueRaw(1, 3, 2, 0, "0")

        Dim ncount As Integer
        ncount = mPyDef.nli
        If ncount > 0 Then
            mDWire = NewMMod.GetDWire(1, 3, 3)
            mCol = New Collection : NewMMod.SetExpansions(mDWire, ncount, mCol)
        End If
        ncount = mPyDef.nii
        If ncount > 0 Then
            mDWire = NewMMod.GetDWire(1, 2, 1)
            mCol = New Collection : NewMMod.SetExpansions(mDWire, ncount, mCol)
        End If
        ncount = mPyDef.nri
        If ncount > 0 Then
            mDWire = NewMMod.GetDWire(1, 1, 1)
            mCol = New Collection : NewMMod.SetExpansions(mDWire, ncount, mCol)
        End If

        NewMMod.SetValueRaw(3, 2, 1, 0, "0")
        NewMMod.SetValueRaw(3, 2, 2, 0, "10")
        NewMMod.SetValueRaw(3, 1, 1, 0, "2.4")
        NewMMod.SetValueRaw(3, 2, 3, 0, "20")
        NewMMod.SetValueRaw(3, 2, 4, 0, "0")
        NewMMod.SetValueRaw(3, 4, 1, 0, mPyDef.mname)
        NewMMod.SetValueRaw(3, 4, 2, 0, mPyDef.fname)

        ncount = mPyDef.nlo
        If ncount > 0 Then
            mDWire = Nothing
            mDWire = NewMMod.GetDWire(2, 3, 2)
            mCol = New Collection : NewMMod.SetExpansions(mDWire, ncount, mCol)
        End If
        ncount = mPyDef.nio
        If ncount > 0 Then
            mDWire = Nothing
            mDWire = NewMMod.GetDWire(2, 2, 4)
            mCol = New Collection : NewMMod.SetExpansions(mDWire, ncount, mCol)
        End If
        ncount = mPyDef.nro
        If ncount > 0 Then
            mDWire = Nothing
            mDWire = NewMMod.GetDWire(2, 1, 2)
            mCol = New Collection : NewMMod.SetExpansions(mDWire, ncount, mCol)
        End If

        NewMMod.ProgID = mProg.Nr
        NewMMod.BlockID = mBlock.BlockID
        NewMMod.ModID = NNr
        NewMMod.IsNew = True
        Return NewMMod
    End Function


    Public Function GetWaitstring(ByVal lUnit As Integer, ByVal lProgram As Integer, ByVal EditLevel As Boolean, ByVal lBlock As Integer, ByVal lModule As Integer) As Object
    End Function

    ''' <summary>
    ''' Builds DefMods, a 256-entry table of compiled default modules indexed by module type. The
    ''' embedded def resource is written to a temporary file so SREC.DecodeFile can read it, and the
    ''' file is deleted at the end. The first module of each type found in the decoded programs is
    ''' compiled into a byte array.
    ''' </summary>
    Public Sub InitDefMods()
        On Error Resume Next
        Dim ModsDef() As Byte
        Dim colTempProg As Collection, pd As cProgram, pm As cModule, em As cModule
        ReDim ModsDef(100000)
        Dim nc As Integer

        Dim filnam As String = ""
        DefMods.Nr = 255
        ReDim DefMods.DefMod(DefMods.Nr)
        'target filename 
        colTempProg = New Collection
        Dim b() As Byte = My.Resources.def
        filnam = System.IO.Path.GetTempFileName

        System.IO.File.WriteAllBytes(filnam, b)
        If System.IO.File.Exists(filnam) Then
            SREC.DecodeFile(filnam, colTempProg, False)
            For Each pd In colTempProg
                For Each pm In pd.Blocks
                    For Each em In pm.Modules
                        ' Only the first module of each type is compiled. ModType indexes DefMods,
                        ' so it must lie within 0..255.
                        If Not DefMods.DefMod(em.ModType).Def Then
                            DefMods.DefMod(em.ModType).ModName = em.ModName
                            nc = 0
                            ' Each module gets a fresh 100001-byte buffer. Compile advances nc to
                            ' the number of bytes used, and the array is then trimmed to exactly
                            ' nc bytes (upper bound nc - 1).
                            ReDim ModsDef(100000)
                            em.Compile(ModsDef, nc, 1)
                            ReDim Preserve ModsDef(nc - 1)
                            DefMods.DefMod(em.ModType).Def = True
                            DefMods.DefMod(em.ModType).b = VB6.CopyArray(ModsDef)
                        End If
                    Next
                Next
            Next
        End If
        System.IO.File.Delete(filnam)
    End Sub

    Public Sub InitMc()
    End Sub

    ''' <summary>
    ''' Startup, in an order that matters. The optional first command-line argument is kept as
    ''' StartFileName only when such a file exists. Libraries and logging start before settings and
    ''' recent projects load. Mod.def is looked for in the settings folder, then beside the
    ''' executable, and startup stops when neither exists. DefMods and ShowModVect are built last,
    ''' and frmMain then runs modally, so Main returns when it closes.
    ''' </summary>
    Public Sub Main()
        ' *********************************
        ' *              MAIN             *
        ' *********************************
        On Error Resume Next

        ' Per-user application data folder; all settings files below are read from and written to
        ' it.
        AppSettingsPath = Application.LocalUserAppDataPath

        InitPythonTexts()
        StartFileName = ""
        Dim sname As String = ""
        If My.Application.CommandLineArgs.Count > 0 Then
            sname = My.Application.CommandLineArgs(0)
        End If
        If sname <> "" Then
            If Dir(sname, FileAttribute.Normal) <> "" Then
                StartFileName = sname
            End If
        End If

        mcdraw.Init()
        modFDLib.Init()
        messINIT()
        frmpr2 = New frmPr()

        Call InitLogMess()
        Call StartLogMess()

        DEFAULT_FILE = AppSettingsPath & "\" & "l.tmp"
        SEND_DIRECT = " p "
        OpenSettings()
        FD_ScaleFactor = 160
        ' Starts with an empty text collection.
        colTexts = Nothing
        colTexts = New Collection
        WriteModDefs()
        WriteModDefs2()
        InitLog()
        OpenLastProject()

        If Dir(AppSettingsPath & "\Mod.def", FileAttribute.Normal) = "" Then
            If Dir(Application.StartupPath & "\Mod.def", FileAttribute.Normal) = "" Then
                MsgBox("Can't find module defintions.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If
        InitFirstDOC()
        InitErr()
        InitSetups()
        InitWprops()
        ' The Mod.def in the settings folder takes precedence over the one beside the executable.
        If Dir(AppSettingsPath & "\Mod.def", FileAttribute.Normal) <> "" Then
            ReadMod(AppSettingsPath & "\Mod.def")
        Else
            If Dir(Application.StartupPath & "\Mod.def", FileAttribute.Normal) <> "" Then
                ReadMod(Application.StartupPath & "\Mod.def")
            End If
        End If
        InitDefMods()
        InitShowModVect()
        Call frmMain.ShowDialog()
    End Sub

    ''' <summary>
    ''' Passes the Mod.def path in the settings folder to mcdraw.DumpDefinitions2 as ASCII bytes
    ''' with a trailing zero byte, the terminator a C-style string needs: "C:\x" becomes five bytes
    ''' ending in 0.
    ''' </summary>
    Public Sub WriteModDefs()
        Dim sopt(1000) As Byte
        Dim a() As Byte = System.Text.Encoding.ASCII.GetBytes(AppSettingsPath & "\Mod.def")
        On Error Resume Next
        ReDim Preserve a(a.GetUpperBound(0) + 1)
        a(a.GetUpperBound(0)) = 0
        mcdraw.DumpDefinitions2(a)
    End Sub
    ''' <summary>
    ''' Same, for the Mod.def path beside the executable.
    ''' </summary>
    Public Sub WriteModDefs2()
        Dim sopt(1000) As Byte
        Dim a() As Byte = System.Text.Encoding.ASCII.GetBytes(Application.StartupPath & "\Mod.def")
        On Error Resume Next
        ReDim Preserve a(a.GetUpperBound(0) + 1)
        a(a.GetUpperBound(0)) = 0
        mcdraw.DumpDefinitions2(a)
    End Sub


    ''' <summary>
    ''' Checks an integer TextBox against LowLimit..HighLimit, and a hidden box always passes.
    ''' rettext gets the range message before any test, so the caller has it whenever False is
    ''' returned. Numeric text is converted with rounding: "2.5" becomes 2 and passes a 1..2 range.
    ''' </summary>
    Public Function CheckLimits(ByRef txt As System.Windows.Forms.TextBox, ByVal LowLimit As Integer, ByVal HighLimit As Integer, ByRef rettext As String) As Boolean
        On Error Resume Next
        Dim tval As Integer, ttext As String
        If Not txt.Visible Then
            Return True
        End If
        rettext = "Invalid value. (" & LowLimit & "-" & HighLimit & ")"
        ttext = txt.Text
        If Not IsNumeric(ttext) Then Return False
        tval = CType(ttext, Integer)
        If tval < LowLimit Or tval > HighLimit Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Single version with the same rules; values are compared without rounding, so "2.5" fails a
    ''' 1..2 range.
    ''' </summary>
    Public Function CheckLimitsS(ByRef txt As System.Windows.Forms.TextBox, ByVal LowLimit As Single, ByVal HighLimit As Single, ByRef rettext As String) As Boolean
        On Error Resume Next
        Dim tval As Single, ttext As String
        If Not txt.Visible Then
            Return True
        End If
        rettext = "Invalid value. (" & LowLimit & "-" & HighLimit & ")"
        ttext = txt.Text
        If Not IsNumeric(ttext) Then Return False
        tval = CType(ttext, Single)
        If tval < LowLimit Or tval > HighLimit Then Return False
        Return True
    End Function

    Public Sub RemoveChildren(ByRef tv As System.Windows.Forms.TreeView, ByRef nd As System.Windows.Forms.TreeNode)
        On Error Resume Next
        nd.Nodes.Clear()
    End Sub

    ''' <summary>
    ''' User settings, read and written whole by OpenSettings and SaveSettings.
    ''' </summary>
    Public FSettings As typFSettings
    Public Structure typFSettings
        Dim EnableOldMode As Integer
    End Structure

    ''' <summary>
    ''' Filled by DecodeCanStat: CanStat(0..13) and CanStat_d(0..9); higher entries are not written
    ''' there.
    ''' </summary>
    Public CanStat(50) As UInt32
    Public CanStat_d(50) As Double

    ''' <summary>
    ''' Copies the current state into GlobalFileSave and writes it to FileName. The copy holds all
    ''' texts as key and text pairs, the host, port, controller type and version, unit number, scale
    ''' factor and PAC reference display. With SaveFileData it also holds every file's bytes and
    ''' dates. An empty FileName only refreshes GlobalFileSave in memory.
    ''' </summary>
    Public Sub SaveFIle(ByVal FileName As String, ByVal SaveFileData As Boolean)
        On Error Resume Next
        Dim ff As Short, s As Integer
        ' Texts.Nr is set to the collection count before the array is sized to 0..Nr; entries
        ' 1..Nr are filled.
        GlobalFileSave.Texts.Nr = colTexts.Count
        GlobalFileSave.IP = CurrentUnit.Host
        GlobalFileSave.PortNr = CurrentUnit.Portnr

        GlobalFileSave.ControllerINfo.ControllerType = CurrentUnit.Controller_type
        GlobalFileSave.ControllerINfo.VersionMajor = CurrentUnit.MajorVersion
        GlobalFileSave.ControllerINfo.VersionMinor = CurrentUnit.MinorVersion
        GlobalFileSave.ControllerINfo.VersionRevision = CurrentUnit.Revision
        GlobalFileSave.UnitNr = CurrentUnit.Nr
        ReDim GlobalFileSave.Texts.Text(GlobalFileSave.Texts.Nr)


        'Lets copy all texts to save structure
        Dim mText As cText
        Dim nr As Integer, subnr As Integer
        For Each mText In colTexts
            nr += 1
            GlobalFileSave.Texts.Text(nr).Text = mText.Text
            GlobalFileSave.Texts.Text(nr).Key = mText.RefName
        Next
        GlobalFileSave.Date_Renamed = Now

        GlobalFileSave.IP = CurrentUnit.Host
        GlobalFileSave.ScaleFactor = FD_ScaleFactor
        GlobalFileSave.PacRefDisp = PacReferenceType
        If SaveFileData Then
            GlobalFileSave.Files.Nr = CurrentUnit.colFiles.Count
            ' The file array is resized to exactly the unit's file count, dropping any entries
            ' beyond it.
            ReDim Preserve GlobalFileSave.Files.FileData(GlobalFileSave.Files.Nr)
            nr = 0
            For Each mfile As cFile In CurrentUnit.colFiles
                nr += 1
                GlobalFileSave.Files.FileData(nr).Exists = True
                GlobalFileSave.Files.FileData(nr).FileNr = mfile.FileNr
                GlobalFileSave.Files.FileData(nr).FirstBackup = mfile.FirstBackup
                GlobalFileSave.Files.FileData(nr).LastChanged = mfile.LastChanged
                GlobalFileSave.Files.FileData(nr).LastUpdated = mfile.LastUpdated
                GlobalFileSave.Files.FileData(nr).b = VB6.CopyArray(mfile.ByteVect)

                s = 0
                s = UBound(GlobalFileSave.Files.FileData(nr).b) + 1
                subnr = subnr + s
            Next
        End If
        If FileName = "" Then Exit Sub

        ' The old file is deleted first, because a binary FilePut writes over the existing bytes
        ' and would leave the tail of a longer previous file.
        If Dir(FileName, FileAttribute.Normal) <> "" Then Kill(FileName)
        ff = FreeFile()
        FileOpen(ff, FileName, OpenMode.Binary)
        ' The structure is written field by field in declaration order, the format that OpenFile
        ' and IncludeProgram read back.
        FilePut(ff, GlobalFileSave)
        FileClose(ff)

    End Sub


    ''' <summary>
    ''' The project's file entry i as a file of the unit (colFiles, key "R" & FileNr), as uploads and
    ''' the editor keep them; one of that number already there is replaced.
    ''' </summary>
    Public Sub AddProjectFile(ByVal i As Integer)
        Dim mFile As New cFile
        With GlobalFileSave.Files.FileData(i)
            mFile.FileNr = .FileNr
            mFile.FirstBackup = .FirstBackup
            mFile.LastChanged = .LastChanged
            mFile.LastUpdated = .LastUpdated
            mFile.SetBytes(.b)
        End With
        ' Collection.Add rejects an existing key, so the old entry is removed before the new one
        ' is added.
        If CurrentUnit.colFiles.Contains("R" & mFile.FileNr) Then CurrentUnit.colFiles.Remove("R" & mFile.FileNr)
        CurrentUnit.colFiles.Add(mFile, "R" & mFile.FileNr)
    End Sub

    ''' <summary>
    ''' Loads a project file into GlobalFileSave, then rebuilds colTexts, CurrentUnit.colFiles and
    ''' the unit's controller, version and connection data from it. colTexts is emptied even when
    ''' the file does not exist. Files go through AddProjectFile and replace any file of the same
    ''' number already in colFiles.
    ''' </summary>
    Public Sub OpenFile(ByVal FileName As String)
        'This subroutine opens stored parameters from .fil-file
        On Error Resume Next
        Dim ff As Short
        colTexts = Nothing
        colTexts = New Collection
        If Dir(FileName, FileAttribute.Normal) = "" Then Exit Sub
        ff = FreeFile()
        FileOpen(ff, FileName, OpenMode.Binary)
        FileGet(ff, GlobalFileSave)
        FileClose(ff)
        Dim mText As cText

        Dim nr As Integer


        For nr = 1 To GlobalFileSave.Texts.Nr
            mText = Nothing
            mText = New cText
            mText.RefName = GlobalFileSave.Texts.Text(nr).Key
            mText.Text = GlobalFileSave.Texts.Text(nr).Text
            colTexts.Add(mText, mText.RefName, ,)
        Next
        For nr = 1 To GlobalFileSave.Files.Nr
            AddProjectFile(nr)
        Next

        GlobalFileSave.LastPath = FileName
        CurrentUnit.Controller_type = GlobalFileSave.ControllerINfo.ControllerType
        CurrentUnit.MajorVersion = GlobalFileSave.ControllerINfo.VersionMajor
        CurrentUnit.MinorVersion = GlobalFileSave.ControllerINfo.VersionMinor
        CurrentUnit.Revision = GlobalFileSave.ControllerINfo.VersionRevision
        CurrentUnit.Host = GlobalFileSave.IP
        CurrentUnit.Portnr = GlobalFileSave.PortNr
        'Just for having correct values
        If CurrentUnit.Portnr = 0 Then
            GlobalFileSave.PortNr = DEF_PORT
            CurrentUnit.Portnr = DEF_PORT
        End If
        If CurrentUnit.Host = "" Then
            CurrentUnit.Host = DEF_HOST
        End If
        FD_ScaleFactor = GlobalFileSave.ScaleFactor
        ' Scale factors below NROFLASTPROJECTS (10) are replaced by 100.
        If FD_ScaleFactor < NROFLASTPROJECTS Then
            FD_ScaleFactor = 100
        End If
        PacReferenceType = GlobalFileSave.PacRefDisp
        ' A PacReferenceType outside 0..2 falls back to 0.
        If PacReferenceType < 0 Or PacReferenceType > 2 Then
            PacReferenceType = 0
        End If
        ' Persists the loaded connection data as the last-used info.
        SaveLastInfo()
    End Sub

    ''' <summary>
    ''' Label for a DriveTypes value; unknown values give "".
    ''' </summary>
    Public Function GetControllertype(ByVal Controller_type As Integer) As String
        'Get Text
        On Error Resume Next
        Select Case Controller_type
            Case DriveTypes.BattControl
                Return "XC01"
            Case DriveTypes.BattDist
                Return "XC02"
            Case DriveTypes.LyncsPC
                Return "XC03"
            Case DriveTypes.XC04
                Return "XC04"
            Case DriveTypes.XC05
                Return "XC05"
        End Select
        Return ""
    End Function


    ''' <summary>
    ''' Overwrites host.txt in the settings folder with the unit's host as a single line.
    ''' </summary>
    Public Sub SaveHostDesc(ByRef c As cUnit)
        On Error Resume Next
        Dim ff As Short, s As String
        s = c.Host
        ff = FreeFile()
        FileOpen(ff, AppSettingsPath & "\host.txt", OpenMode.Output)
        PrintLine(ff, s)
        FileClose(ff)
    End Sub

    Public Sub SavePageing(ByRef mProg As cProgramFD)
    End Sub


    ''' <summary>
    ''' Serializes an editor program's layout (its blocks, their pages and the modules on each page)
    ''' into GlobalFileSave.Paging. The entry with the same ProgID is replaced, or a new one is
    ''' appended. The arrays are 1-based; each grows by 255 slots when full and is trimmed to its
    ''' count at the end, so three blocks give Blocks(0..3).
    ''' </summary>
    Public Sub SavePageing2(ByRef mProg As cProgramFD)
        On Error Resume Next
        Dim i As Integer, prNr As Integer, tProg As typPProgram2
        Dim tBlock As cBlockFD, mPage As cPage, mMod As cModFD
        For i = 1 To GlobalFileSave.Paging.Nr
            If GlobalFileSave.Paging.Programs(i).ID = mProg.ProgID Then
                prNr = i
                Exit For
            End If
        Next
        If prNr = 0 Then
            GlobalFileSave.Paging.Nr += 1
            ReDim Preserve GlobalFileSave.Paging.Programs(GlobalFileSave.Paging.Nr)
            prNr = GlobalFileSave.Paging.Nr
        End If
        tProg.Description = mProg.Description
        ReDim tProg.Blocks(0)
        For Each tBlock In mProg.Blocks
            tProg.Nr += 1
            If UBound(tProg.Blocks) < tProg.Nr Then
                ReDim Preserve tProg.Blocks(UBound(tProg.Blocks) + 255)
            End If
            With tProg.Blocks(tProg.Nr)
                .ID = tBlock.BlockID
                .Description = tBlock.Description
                ReDim .Pages(0)
                For Each mPage In tBlock.Pages
                    .Nr += 1
                    If UBound(.Pages) < .Nr Then
                        ReDim Preserve .Pages(UBound(.Pages) + 255)
                    End If
                    With .Pages(.Nr)
                        .Description = mPage.Description
                        ReDim .Mods(0)
                        For Each mMod In mPage.Objs
                            .Nr += 1
                            If UBound(.Mods) < .Nr Then
                                ReDim Preserve .Mods(UBound(.Mods) + 255)
                            End If
                            .Mods(.Nr).BlockID = tBlock.BlockID
                            .Mods(.Nr).ModID = mMod.ModID
                        Next
                        ReDim Preserve .Mods(.Nr)
                    End With
                Next
                ReDim Preserve .Pages(.Nr)
            End With
        Next
        ReDim Preserve tProg.Blocks(tProg.Nr)
        tProg.ID = mProg.ProgID
        GlobalFileSave.Paging.Programs(prNr) = tProg
    End Sub

    Public Sub LoadPageing(ByRef mProg As cProgramFD)
    End Sub
    ''' <summary>
    ''' Rebuilds mProg.Blocks from the saved paging entry with the same ProgID: blocks keyed "b1"
    ''' &amp; BlockID, pages in saved order, and modules keyed "ma" &amp; ModID on each page. With
    ''' no saved entry, mProg is left unchanged; otherwise its old blocks are discarded.
    ''' </summary>
    Public Sub LoadPageing2(ByRef mProg As cProgramFD)
        On Error Resume Next
        Dim prNr As Integer, tProg As typPProgram2
        Dim i As Integer, b As Integer, p As Integer, m As Integer
        Dim tBlock As cBlockFD, mPage As cPage, mMod As cModFD
        For i = 1 To GlobalFileSave.Paging.Nr
            If GlobalFileSave.Paging.Programs(i).ID = mProg.ProgID Then
                prNr = i
                Exit For
            End If
        Next
        If prNr = 0 Then Exit Sub

        tProg = GlobalFileSave.Paging.Programs(prNr)
        mProg.Blocks = Nothing
        mProg.Blocks = New Collection
        For b = 1 To tProg.Nr
            With tProg.Blocks(b)
                tBlock = Nothing
                tBlock = New cBlockFD
                tBlock.BlockID = .ID
                tBlock.ProgID = mProg.ProgID
                tBlock.Description = .Description
                mProg.Blocks.Add(tBlock, "b1" & tBlock.BlockID, ,)
                For p = 1 To .Nr
                    With .Pages(p)
                        mPage = Nothing
                        mPage = New cPage
                        mPage.BlockID = tBlock.BlockID
                        mPage.ProgID = mProg.ProgID
                        mPage.PageType = ePageType.ptBlock
                        mPage.Description = .Description

                        tBlock.Pages.Add(mPage, , ,)
                        For m = 1 To .Nr
                            With .Mods(m)
                                mMod = Nothing
                                mMod = New cModFD
                                mMod.BlockID = .BlockID
                                mMod.ModID = .ModID
                                mMod.ProgID = mProg.ProgID
                                ' A ModID repeated on one page makes Add fail, and On Error Resume
                                ' Next skips that module.
                                mPage.Objs.Add(mMod, "ma" & .ModID, ,)
                            End With
                        Next
                    End With
                Next
            End With
        Next
    End Sub

    ''' <summary>
    ''' Decodes a page-info buffer in the machine's byte order: a 4-byte count, then for each entry
    ''' 29 four-byte integers (116 bytes) in the fixed field order below. Entry i therefore starts
    ''' at 4 + 116 * i, so entry 2 starts at 236. r.Info must already hold at least NR entries. A
    ''' buffer that is too short raises an exception that reaches the caller, since no error handler
    ''' is set here.
    ''' </summary>
    Public Sub ConvertBufferToStruct(ByRef r As modFD.typFDPageInfo, ByVal buf() As Byte)
        Dim pos As Integer
        r.NR = BitConverter.ToInt32(buf, pos)
        pos += 4
        Dim i As Integer
        For i = 0 To r.NR - 1
            r.Info(i).BlockID = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).ModID = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).r.Left_Renamed = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).r.Top = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).r.Right_Renamed = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).r.Bottom = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).OutNr = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).InNr = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).ParNr = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).Mnemo = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).lLoop = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).linv = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).lBlID = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).lModID = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).loutid = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).lexpID = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).wtype = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).DType = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).ParTextWidth = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).ParValueWidth = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).WireNr = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).ParRect.Left_Renamed = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).ParRect.Top = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).ParRect.Right_Renamed = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).ParRect.Bottom = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).InRect.Left_Renamed = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).InRect.Top = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).InRect.Right_Renamed = BitConverter.ToInt32(buf, pos)
            pos += 4
            r.Info(i).InRect.Bottom = BitConverter.ToInt32(buf, pos)
            pos += 4
        Next
    End Sub

    ''' <summary>
    ''' Connects t and brings the controller back to its prompt before reading its version; nothing
    ''' happens when t is already connected. After connecting, level 0 or 1 gets "connect". Then
    ''' Ctrl-C (Chr(3)) is sent, and up to seven more times Ctrl-C plus "qu" (levels 5 and 6) or
    ''' "ab" (other levels above 1), until the level is 1 or less. Logging is then stopped and the
    ''' version read and decoded, and Initated is set True only after all of that.
    ''' </summary>
    Public Sub DoConnect(ByVal frm As Form, ByVal t As TelnetConnection)
        WSIGN = ">"
        Dim ErrNr As Integer
        Dim frmOwner As Form = frm
        Dim ErrText As String, DataString As String
        Dim i As Integer
        If Not t.Connected Then
            t.Initated = False
            t.Level = 100
            t.Connect(frm)
            If Not t.Connected Then
                MsgBox("Connection failed.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            If t.Level = 0 Or t.Level = 1 Then
                t.SendCommandSync(27, "connect" & vbCr, 100, ErrNr, ErrText, DataString, frmOwner, ">", False, Nothing, Nothing, Nothing)
                t.UpdateUnit = True
            End If
            t.SendCommandSync(27, Chr(3), 100, ErrNr, ErrText, DataString, frmOwner, ">", False, Nothing, Nothing, Nothing)
            For i = 1 To 7
                t.SendCommandSync(27, Chr(3), 100, ErrNr, ErrText, DataString, frmOwner, ">", False, Nothing, Nothing, Nothing)
                If t.Level > 1 Then
                    If t.Level = 5 Or t.Level = 6 Then
                        t.SendCommandSync(27, "qu" & vbCr, 100, ErrNr, ErrText, DataString, frmOwner, ">", False, Nothing, Nothing, Nothing)
                    Else
                        t.SendCommandSync(27, "ab" & vbCr, 100, ErrNr, ErrText, DataString, frmOwner, ">", False, Nothing, Nothing, Nothing)
                    End If
                Else
                    Exit For
                End If
            Next
            ' From here, replies are expected to end with the unit's own prompt, t.Unit followed
            ' by ">".
            t.SendCommandSync(1, "logstop" & vbCr, 100, ErrNr, ErrText, DataString, frmOwner, t.Unit & ">", False, Nothing, Nothing, Nothing)
            t.SendCommandSync(1, vbCr, 100, ErrNr, ErrText, DataString, frmOwner, t.Unit & ">", False, Nothing, Nothing, Nothing)
            t.SendCommandSync(1, vbCr, 100, ErrNr, ErrText, DataString, frmOwner, t.Unit & ">", False, Nothing, Nothing, Nothing)
            t.SendCommandSync(27, "version" & vbCr, 100, ErrNr, ErrText, DataString, frmOwner, t.Unit & ">", False, Nothing, 400, Nothing)
            ' Only the version command's error is checked; a failure stops before DecodeVersion
            ' and leaves Initated False.
            If ErrNr <> 0 Then
                MsgBox(ErrText, MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            DecodeVersion(DataString, CurrentUnit, t)
            t.Initated = True
        End If
    End Sub

    ''' <summary>
    ''' Updates the host and port on the unit and on the connection; either may be Nothing and is
    ''' then skipped.
    ''' </summary>
    Public Sub gUpdateIp(ByVal lHost As String, ByVal lPort As Integer, ByVal t As TelnetConnection, ByVal c As cUnit)
        If c IsNot Nothing Then
            c.Host = lHost
            c.Portnr = lPort
        End If
        If t IsNot Nothing Then
            t.HostName = lHost
            t.PortNr = lPort
        End If
    End Sub

    ''' <summary>
    ''' One stored text: Key holds the text's RefName.
    ''' </summary>
    Public Structure typText
        Dim Text As String
        Dim Key As String
    End Structure

    ''' <summary>
    ''' Text is 1-based: Text(1..Nr) are used, and index 0 stays empty.
    ''' </summary>
    Public Structure typTexts
        Dim Nr As Integer
        Dim Text() As typText
    End Structure


    Public Structure typPMods
        Dim BlockID As Integer
        Dim PageNr As Integer
        Dim ModID As Integer
    End Structure

    Public Structure typPPage
        Dim Nr As Integer
        Dim Mods() As typPMods
        Dim Description As String
    End Structure
    ''' <summary>
    ''' One block's layout, with Pages(1..Nr) used.
    ''' </summary>
    Public Structure typPBLock
        Dim Nr As Integer
        Dim ID As Integer
        Dim Pages() As typPPage
        Dim Description As String
    End Structure

    ''' <summary>
    ''' Paging layout without blocks; GlobalFileSave.Paging uses typPaging2.
    ''' </summary>
    Public Structure typPProgram
        Dim Nr As Integer
        Dim ID As Integer
        Dim Mods() As typPMods
    End Structure

    Public Structure typPaging
        Dim Nr As Integer
        Dim Programs() As typPProgram
    End Structure

    Public Structure typPProgram2
        Dim Nr As Integer
        Dim ID As Integer
        Dim Blocks() As typPBLock
        Dim Description As String
    End Structure

    Public Structure typPaging2
        Dim Nr As Integer
        Dim Programs() As typPProgram2
    End Structure


    ''' <summary>
    ''' str1 holds the raw dump text that FillFileList splits; IncludeProgram stamps the dates when
    ''' it first marks the dump as existing.
    ''' </summary>
    Public Structure typSrecDump
        Dim Exists As Boolean
        Dim LastUpdated As Date
        Dim LastChanged As Date
        Dim FirstBackup As Date
        Dim str1 As String
    End Structure

    Public Structure typControllerINfo
        Dim ControllerType As Integer
        Dim VersionMajor As Integer
        Dim VersionMinor As Integer
        Dim VersionRevision As Integer
    End Structure

    ''' <summary>
    ''' GlobalFileSave mirrors the open project; tTempFileSave holds the second project file read by
    ''' IncludeProgram.
    ''' </summary>
    Public GlobalFileSave As typFileSave
    Public tTempFileSave As typFileSave
    ''' <summary>
    ''' FilePut and FileGet write and read these fields in declaration order. Adding, removing or
    ''' reordering fields changes the file format, and files saved with the old layout would then
    ''' read into the wrong fields.
    ''' </summary>
    Public Structure typFileSave
        Dim Date_Renamed As Date
        Dim IP As String
        Dim PortNr As Integer
        Dim Texts As typTexts
        Dim SrecDump As typSrecDump
        Dim LastPath As String
        Dim Paging As typPaging2
        Dim BattDump As typSrecDump
        Dim Files As typFiles
        Dim ControllerINfo As typControllerINfo
        Dim UnitNr As Integer
        Dim ScaleFactor As Integer
        Dim OldControllerCompat As Integer
        Dim PacRefDisp As Integer
    End Structure
    '-------------------------------------------------------------------
    Public LastInfo As sLastInfo
    ''' <summary>
    ''' Last connection data, read by OpenLastInfo and written by SaveLastInfo to Linfo.dat.
    ''' </summary>
    Public Structure sLastInfo
        Dim Host As String
        Dim PortNr As Integer
        Dim ControllerType As Integer
        Dim LastFile As String

    End Structure

    '-------------------------------------------------------------------
    Public FileLists As typFileLists
    ''' <summary>
    ''' One dump segment: 1-based inclusive character positions in the dump, and the file number
    ''' read after its marker.
    ''' </summary>
    Public Structure typFileList
        Dim FileNr As Integer
        Dim StartPos As Integer
        Dim EndPos As Integer
    End Structure

    Public Structure typFileLists
        Dim Nr As Integer
        Dim FileList() As typFileList
    End Structure
    '-------------------------------------------------------------------
    Public Const BIG_ENDIAN As Integer = 0
    Public Const LITTLE_ENDIAN As Integer = 1
    Public CR As String
    ''' <summary>
    ''' One backed-up file; GetBackupSize sums the lengths of b.
    ''' </summary>
    Public Structure typFileData
        Dim FileNr As Integer
        Dim Exists As Boolean
        Dim LastUpdated As Date
        Dim LastChanged As Date
        Dim FirstBackup As Date
        Dim b() As Byte
    End Structure

    Public Structure typFiles
        Dim Nr As Integer
        Dim FileData() As typFileData
    End Structure


    '-------------------------------------------------------------------
    Public DefMods As typDefMods
    ''' <summary>
    ''' Def becomes True once a compiled default exists for the module type at this index, and b
    ''' holds its bytes.
    ''' </summary>
    Public Structure typDefMod
        Dim Def As Boolean
        Dim ModName As String
        Dim b() As Byte
    End Structure

    Public Structure typDefMods
        Dim Nr As Integer
        Dim DefMod() As typDefMod
    End Structure


#Region "Settings"
    ''' <summary>
    ''' The same values GetDefaultValue returns for each data type.
    ''' </summary>
    Public Const DEFAULT_L As Boolean = False
    Public Const DEFAULT_I As Int16 = 1
    Public Const DEFAULT_R As Single = 0.0
    Public Const DEFAULT_T As String = ""

#End Region


    ''' <summary>
    ''' Size of the recent-project list; also GetCommandLine's default argument limit and OpenFile's
    ''' scale-factor floor.
    ''' </summary>
    Public Const NROFLASTPROJECTS As Integer = 10
    Public LastProjects As typLastProjects
    Public Structure typLastProject
        Dim sPath As String
        Dim sFileName As String
    End Structure

    Public Structure typLastProjects
        ''' <summary>
        ''' VBFixedArray(10) gives a fixed array of 11 elements (0..10), so FilePut writes a
        ''' constant size; entries 1..10 are used. Initialize must run before the array is used.
        ''' </summary>
        <VBFixedArray(NROFLASTPROJECTS)> Dim LastProject() As typLastProject
        Public Sub Initialize()
            ReDim LastProject(NROFLASTPROJECTS)
        End Sub
    End Structure

    Public ONLINE As Boolean

    Public Const MaxTotPAC As Integer = 30
    Public IsAlive As Boolean
    Public IsClosed As Boolean

    ''' <summary>
    ''' Loads Linfo.dat from the settings folder, or from beside the executable when it is not
    ''' there, and otherwise uses built-in defaults. Host, port and controller type are then copied
    ''' into CurrentUnit.
    ''' </summary>
    Public Sub OpenLastInfo()
        On Error Resume Next
        Dim ff As Integer
        Const InfoFile As String = "Linfo.dat"
        Dim appPath As String
        Dim exePath As String
        Dim fl As Boolean = False
        appPath = AppSettingsPath & "\" & InfoFile
        exePath = Application.StartupPath & "\" & InfoFile
        If System.IO.File.Exists(appPath) Then
            ff = FreeFile()
            FileOpen(ff, appPath, OpenMode.Binary)
            FileGet(ff, LastInfo)
            FileClose(ff)
            fl = True
        End If
        If Not fl Then
            If System.IO.File.Exists(exePath) Then
                ff = FreeFile()
                FileOpen(ff, exePath, OpenMode.Binary)
                FileGet(ff, LastInfo)
                FileClose(ff)
                fl = True
            End If
        End If
        If Not fl Then
            LastInfo.Host = "127.0.0.1"
            LastInfo.PortNr = 23
            LastInfo.ControllerType = 3
            LastInfo.LastFile = ""
        End If
        CurrentUnit.Host = LastInfo.Host
        CurrentUnit.Portnr = LastInfo.PortNr
        CurrentUnit.Controller_type = LastInfo.ControllerType
    End Sub

    ''' <summary>
    ''' Stores the unit's host, port and type to Linfo.dat both in the settings folder and beside
    ''' the executable; On Error Resume Next skips a failure at either place.
    ''' </summary>
    Public Sub SaveLastInfo()
        On Error Resume Next
        Dim ff As Integer
        LastInfo.ControllerType = CurrentUnit.Controller_type
        LastInfo.Host = CurrentUnit.Host
        LastInfo.PortNr = CurrentUnit.Portnr
        Dim InfoFile As String
        InfoFile = AppSettingsPath & "\" & "Linfo.dat"
        ff = FreeFile()
        FileOpen(ff, InfoFile, OpenMode.Binary)
        FilePut(ff, LastInfo)
        FileClose(ff)

        InfoFile = Application.StartupPath & "\" & "Linfo.dat"
        ff = FreeFile()
        FileOpen(ff, InfoFile, OpenMode.Binary)
        FilePut(ff, LastInfo)
        FileClose(ff)
    End Sub

    ''' <summary>
    ''' Decodes a status reply into CanStat and CanStat_d. Values start at offset 6: fourteen 4-byte
    ''' unsigned counters, then ten 8-byte doubles, ending at byte 142. Values beyond the buffer
    ''' read as 0, because the readers stop at NBOUND.
    ''' </summary>
    Public Sub DecodeCanStat(ByRef b() As Byte)
        Dim lx As Integer, i As Integer, tNBOUND As Integer, tCounter As Integer
        Dim ByteOrder As Byte
        On Error Resume Next
        tNBOUND = UBound(b) + 1
        If tNBOUND < 1 Then Exit Sub
        lx = 0
        ' Byte 1 carries the byte-order flag; the six header bytes are skipped before reading.
        ByteOrder = b(1)
        tCounter = tCounter + 6
        For i = 0 To 13
            CanStat(i) = ssrvGetUI4B(b, tCounter, tNBOUND, ByteOrder)
        Next
        For i = 0 To 9
            CanStat_d(i) = ssrvGetR8B(b, tCounter, tNBOUND, ByteOrder)
        Next
    End Sub


    ''' <summary>
    ''' Table-driven CRC of a file's bytes, returned as uppercase hex. The register starts at all
    ''' ones. Each byte is XORed into the low byte to index the table, the register is shifted right
    ''' by 8 bits and XORed with that entry, and the result is inverted at the end. Hex drops
    ''' leading zeros, so the text can be shorter than 8 characters. Any exception, such as a
    ''' missing file, returns "".
    ''' </summary>
    Public Function GetCRC32(ByVal sFileName As String) As String

        Try
            Dim FS As IO.FileStream = New IO.FileStream(sFileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read, 8192)
            Dim lngCRC As Integer = -1

            Dim arrbytBuffer(4096) As Byte
            Dim lngBytesRead As Integer
            Dim arrdwLookup(256) As Integer
            Dim dwPolynomial As Integer = -306674912

            Dim dwCrc As Integer
            Dim i, j As Integer
            Dim dwTemp As Integer

            For i = 0 To 255
                dwCrc = i
                For j = 8 To 1 Step -1
                    If (dwCrc And 1) Then
                        ' Integer has no unsigned shift here. Clearing bit 0 makes the division by
                        ' 2 exact, and masking with &H7FFFFFFF clears the sign bit; together they
                        ' give a logical right shift by one.
                        dwCrc = (dwCrc And &HFFFFFFFE) \ 2& And &H7FFFFFFF
                        dwCrc = dwCrc Xor dwPolynomial
                    Else
                        dwCrc = (dwCrc And &HFFFFFFFE) \ 2& And &H7FFFFFFF
                    End If
                Next
                arrdwLookup(i) = dwCrc
            Next

            ' Reads chunks of up to 4096 bytes until Read returns 0.
            lngBytesRead = FS.Read(arrbytBuffer, 0, 4096)

            Do While lngBytesRead > 0
                For i = 0 To lngBytesRead - 1
                    dwTemp = (lngCRC And &HFF) Xor arrbytBuffer(i)
                    ' The same trick for eight bits: clear the low byte, divide by 256, keep 24
                    ' bits. Example: &HFFFFFF00 (-256) \ 256 = -1, which the mask turns into
                    ' &HFFFFFF.
                    lngCRC = (lngCRC And &HFFFFFF00) \ &H100
                    lngCRC = lngCRC And &HFFFFFF
                    lngCRC = lngCRC Xor arrdwLookup(dwTemp)
                Next
                lngBytesRead = FS.Read(arrbytBuffer, 0, 4096)
            Loop
            FS.Close()

            GetCRC32 = Hex(Not (lngCRC))

        Catch ex As Exception
            GetCRC32 = ""

        End Try


    End Function

    ''' <summary>
    ''' Walks a Modelica definition file record by record. Each record is four Int32 header values
    ''' followed by offTimes bytes of ASCII text, so a record with offTimes 5 takes 16 + 5 = 21
    ''' bytes.
    ''' </summary>
    Public Sub ConvertModelicaDef(ByVal strFileName As String)
        'Convert modelica *.def to .txt
        Dim IdxStart As Integer = 0

        'Change these parameters
        'The input file (text) is strFileName


        'Do read of file
        Dim fLen As Integer = FileLen(strFileName)
        Dim mbuf() As Byte
        ReDim mbuf(fLen - 1)
        Dim hfil As Integer = FreeFile()
        FileOpen(hfil, strFileName, OpenMode.Binary)
        FileGet(hfil, mbuf)
        FileClose(hfil)

        'Offsets for loop
        Dim offSec As Integer, offLoops As Integer, offLoop As Integer, offTimes As Integer

        'Import all variable definitions
        While IdxStart < fLen - 1
            offSec = BitConverter.ToInt32(mbuf, IdxStart)
            IdxStart += 4
            offLoops = BitConverter.ToInt32(mbuf, IdxStart)
            IdxStart += 4
            offLoop = BitConverter.ToInt32(mbuf, IdxStart)
            IdxStart += 4
            offTimes = BitConverter.ToInt32(mbuf, IdxStart)
            IdxStart += 4
            ' Sized from the fourth header value; 0 gives an empty array and an empty name.
            Dim buf1(offTimes - 1) As Byte
            'Read Model parameters
            Dim u As Integer
            For u = 0 To offTimes - 1
                buf1(u) = mbuf(IdxStart)
                IdxStart += 1
            Next
            'Convert to string
            Dim ModName As String = System.Text.Encoding.ASCII.GetString(buf1)

        End While
    End Sub
    ''' <summary>
    ''' Lists the names in an FTP directory, one per response line. A failure is returned in
    ''' ExceptionInfo instead of being thrown, and the names read before it are still returned. The
    ''' response and the reader are closed in every case.
    ''' </summary>
    Public Function ListRemoteFiles(ftpAddress As String, ftpUser As String, ftpPassword As String, ByRef ExceptionInfo As Exception) As List(Of String)
        Dim Result As New List(Of String)
        Dim _request As System.Net.FtpWebRequest = Nothing
        Dim _response As System.Net.FtpWebResponse = Nothing
        Dim _sr As System.IO.StreamReader = Nothing
        Dim datastring As String = ""
        Try
            _request = System.Net.WebRequest.Create(ftpAddress)
            With _request
                .Credentials = New System.Net.NetworkCredential(ftpUser, ftpPassword)
                .Method = System.Net.WebRequestMethods.Ftp.ListDirectory
            End With
            _response = _request.GetResponse
            _sr = New System.IO.StreamReader(_response.GetResponseStream)
            If _sr IsNot Nothing Then datastring = _sr.ReadLine
            Do Until datastring Is Nothing
                Result.Add(datastring)
                datastring = _sr.ReadLine
            Loop
        Catch ex As Exception
            ExceptionInfo = ex
        Finally
            If _response IsNot Nothing Then
                _response.Close()
                _response = Nothing
            End If
            If _sr IsNot Nothing Then
                _sr.Close()
                _sr = Nothing
            End If
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Uploads a whole local file to ftpuri in a single write. An error is shown in a message box
    ''' and ends the upload without the completion message.
    ''' </summary>
    Private Sub FtpUploadFile(ByVal filetoupload As String, _
      ByVal ftpuri As String, _
      ByVal ftpusername As String, _
      ByVal ftppassword As String)

        Dim _request As System.Net.FtpWebRequest = System.Net.WebRequest.Create(ftpuri)
        Try
            _request.Method = System.Net.WebRequestMethods.Ftp.UploadFile
            _request.Credentials = New System.Net.NetworkCredential(ftpusername, ftppassword)

            Dim _data As Byte() = System.IO.File.ReadAllBytes(filetoupload)
            _request.ContentLength = _data.Length

            Using _stream As IO.Stream = _request.GetRequestStream
                _stream.Write(_data, 0, _data.Length)
                _stream.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
        MessageBox.Show("Process Complete")

    End Sub

    ''' <summary>
    ''' Downloads ftpuri into memory and writes it to downloadpath, replacing any existing file. The
    ''' download call is outside the Try, so its exceptions reach the caller; only errors while
    ''' writing the file are shown in a message box.
    ''' </summary>
    Private Sub FTPDownloadFile(ByVal downloadpath As String, _
  ByVal ftpuri As String, _
  ByVal ftpusername As String, _
  ByVal ftppassword As String)
        Dim client As New Net.WebClient()
        client.Credentials = New System.Net.NetworkCredential(ftpusername, ftppassword)
        Dim b() As Byte = client.DownloadData(ftpuri)
        Try
            Dim stream = System.IO.File.Create(downloadpath)
            stream.Write(b, 0, b.Length)
            stream.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
        MessageBox.Show("Process Complete")

    End Sub

End Module
