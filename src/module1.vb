' Drives a prompt-based text session with a controller unit over a TelnetConnection and turns its
' replies into shared state. ExecuteCommand connects and backs the session out to unit level when
' needed, sends the command chosen by cNr through SendCommandSync with the prompt expected
' afterwards, and passes the reply to a decoder that fills CurrentUnit, MCMEM, MCCPU or
' RetDataString. DecodeGetLevel tracks the unit, program and block from the last prompt.
' GetCurrentLine, GetNextLine and GetBuffer cut replies into lines and whitespace tokens that the
' space and CPU decoders read by position. Option Compare Text makes = and Select Case on strings
' ignore case.
Option Compare Text

Imports System.IO

Module module1
    
    Public Structure typErrMess
        Dim Text As String
        Dim Groups As String
    End Structure
    
    ''' <summary>
    ''' Address bounds inserted verbatim into the sdump and sload command lines used by
    ''' COMMAND_UPLOAD_BAREA and COMMAND_DOWNLOAD_BAREA.
    ''' </summary>
    Public Const BAREA_START As String = "140000"
    Public Const BAREA_END As String = "17ffff"
    
    Public LevelInfo As typLevelInfo 'struct
    Public LastCommand As Integer
    Public Unit As cUnit
    Public LastIP As String

    'levelInfo Commands
    Public Const COMMAND_SYNC As Integer = 1
    ''' <summary>
    ''' Command selectors passed to ExecuteCommand as cNr and forwarded to SendCommandSync. Some
    ''' also serve as character codes: DecodeGetLevel and DecodeDir compare Asc values against
    ''' COMMAND_MODULE_OLD, COMMAND_BLOCK_NEW, COMMAND_BLOCK_OLD, COMMAND_PROGRAM_OLD and
    ''' COMMAND_DATAPAC, so renumbering those changes how replies are parsed.
    ''' </summary>
    Public Const COMMAND_DUMP As Integer = 2
    Public Const COMMAND_OLD As Integer = 3
    Public Const COMMAND_GETLEVEL As Integer = 4
    Public Const COMMAND_DIR As Integer = 5
    Public Const COMMAND_PROGRAM_NEW As Integer = 6
    Public Const COMMAND_QUIT As Integer = 7
    Public Const COMMAND_SAVE As Integer = 8
    Public Const COMMAND_PROGRAM_OLD As Integer = 9
    Public Const COMMAND_BLOCK_NEW As Integer = 10
    Public Const COMMAND_BLOCK_OLD As Integer = 11
    Public Const COMMAND_MODULE_NEW As Integer = 12
    Public Const COMMAND_MODULE_OLD As Integer = 13
    Public Const COMMAND_PROGRAM_EDIT As Integer = 14
    Public Const COMMAND_QUIT_EDIT As Integer = 15
    Public Const COMMAND_SAVE_PROGRAM As Integer = 16
    Public Const COMMAND_QUIT_PROGRAM As Integer = 17
    Public Const COMMAND_GET_LEVEL As Integer = 18
    Public Const COMMAND_END_BLOCK As Integer = 19
    Public Const COMMAND_EDIT_MODULE As Integer = 20
    Public Const COMMAND_PROGRAM_PROPS As Integer = 21
    Public Const COMMAND_LOAD_PROGRAM As Integer = 22
    Public Const COMMAND_BLOCK_END As Integer = 23
    Public Const COMMAND_SETUP As Integer = 24
    Public Const COMMAND_PAC As Integer = 25
    Public Const COMMAND_EDIT_PAC As Integer = 26
    Public Const COMMAND_VERSION As Integer = 27
    Public Const COMMAND_EDIT_SETUP As Integer = 28
    Public Const COMMAND_ABORT As Integer = 29
    Public Const COMMAND_SDUMP As Integer = 30
    Public Const COMMAND_GETMESS As Integer = 31
    Public Const COMMAND_DATAPAC As Integer = 32
    Public Const COMMAND_PROGRAMSTOP As Integer = 33
    Public Const COMMAND_PROGRAMRUN As Integer = 34
    Public Const COMMAND_PROGRAMLOAD As Integer = 35
    Public Const COMMAND_PROGRAMUNLOAD As Integer = 36
    Public Const COMMAND_PROGRAMDELETE As Integer = 37

    Public Const COMMAND_LOAD As Integer = 38
    Public Const COMMAND_STARTLOAD_ALL As Integer = 39

    Public Const COMMAND_CLEAR As Integer = 40
    Public Const COMMAND_SPACE As Integer = 41
    Public Const COMMAND_CPU As Integer = 42
    Public Const COMMAND_CONFIGMEM As Integer = 43
    Public Const COMMAND_MESS As Integer = 44
    Public Const COMMAND_BACKUP As Integer = 45
    Public Const COMMAND_DUMP_ALL As Integer = 46
    Public Const COMMAND_GETDATE As Integer = 47
    Public Const COMMAND_SEQERR_ACK As Integer = 48
    Public Const COMMAND_EDIT_BLOCK As Integer = 49
    Public Const COMMAND_BREAK As Integer = 50
    Public Const COMMAND_PROGRAM_EDITS As Integer = 51
    Public Const COMMAND_COPY_MODULE As Integer = 52
    Public Const COMMAND_COPY_BLOCK As Integer = 53
    Public Const COMMAND_COPY_PROGRAM As Integer = 54
    Public Const COMMAND_UPLOAD As Integer = 55
    Public Const COMMAND_UPLOAD_BAREA As Integer = 56
    Public Const COMMAND_SAVE_PROGRAM_AS As Integer = 57
    Public Const COMMAND_RESTORE As Integer = 58
    Public Const COMMAND_YES As Integer = 59
    Public Const COMMAND_EDIT_SETUPNET As Integer = 60
    Public Const COMMAND_DOWNLOAD_BAREA As Integer = 61
    Public Const COMMAND_SETUP_MODEL As Integer = 62

    Public Const COMMAND_STARTLOAD_FILE As Integer = 63

    Public Const COMMAND_FDIR As Integer = 64
    Public Const COMMAND_FDEL As Integer = 65
    Public Const COMMAND_LOAD_FAST As Integer = 66
    Public Const COMMAND_FMKDIR As Integer = 67


    Public TPrograms As typTPrograms 'struct 
    Structure typTPrograms
        Dim Nr As Integer
        Dim TProgram() As typTProgram
    End Structure
    Structure typTProgram
        Dim ID As Integer
        Dim State As String
    End Structure

    Public CurrentUnit As cUnit

    ''' <summary>
    ''' Two-character key prefixes. FTYPE_PROGRAM plus a program number keys each cProgram in
    ''' CurrentUnit.Programs, so program 7 is stored under 'pa7'. DeleteModule keys blocks and
    ''' modules the same way with FTYPE_BLOCK and FTYPE_MODULE.
    ''' </summary>
    Public Const FTYPE_UNIT = "ca"
    Public Const FTYPE_PROGRAMS = "aa"
    Public Const FTYPE_SETTINGS = "ba"
    Public Const FTYPE_PROGRAM = "pa"
    Public Const FTYPE_BLOCK = "b1"
    Public Const FTYPE_MODULE = "ma"
    Public Const FTYPE_CONNECTION = "ca"
    Public Const FTYPE_PACS = "da"
    Public Const FTYPE_IO = "ea"
    Public Const FTYPE_COMPORT = "fa"
    Public Const FTYPE_SETUPS = "ga"
    Public Const FTYPE_CLOCKS = "ha"
    Public Const FTYPE_NETS = "ia"
    Public Const FTYPE_IOCARD = "ja"

    Public Const FTYPE_IO2 = "ka"

    Public Const FTYPE_DISPPACS = "la"
    Public Const FTYPE_DISPMEDIA = "na"
    Public Const FTYPE_DISPLIST = "oa"
    Public Const FTYPE_DISPPAC = "qa"
    Public Const FTYPE_INFO = "ra"
    Public Const FTYPE_MEM = "sa"
    Public Const FTYPE_MEMPROG = "ta"
    Public Const FTYPE_CPU = "ua"
    Public Const FTYPE_DATABASESETTINGS = "va"
    Public Const FTYPE_DATABASEMEMORY = "xa"
    Public Const FTYPE_MESSAGES = "ya"
    Public Const FTYPE_SIOXSET = "za"
    Public Const FTYPE_SYSTEM = "åa"

    Public Const FTYPE_PASSWORDS = "a1"
    Public Const FTYPE_DATE = "a2"
    Public Const FTYPE_BACKUPS = "a3"
    Public Const FTYPE_MODBUSTCP = "a4"
    Public Const FTYPE_MODBUSTCPG = "a5"
    Public Const FTYPE_MODBUSTCPQ = "a6"
    Public Const FTYPE_UCONF = "a7"
    Public Const FTYPE_MODELICA = "a8"
    Public Const FTYPE_MODEL = "a9"

    Public Const FTYPE_PROGRAMS_B = "d1"
    Public Const FTYPE_SETTINGS_B = "d2"
    Public Const FTYPE_PACS_B = "d3"
    Public Const FTYPE_COMPORT_B = "d4"
    Public Const FTYPE_SETUPS_B = "d5"
    Public Const FTYPE_CLOCKS_B = "d6"
    Public Const FTYPE_NETS_B = "d7"
    Public Const FTYPE_IOCARD_B = "d8"
    Public Const FTYPE_IO2_B = "d9"
    Public Const FTYPE_DATABASESETTINGS_B = "da"
    Public Const FTYPE_DATABASEMEMORY_B = "db"
    Public Const FTYPE_SIOXSET_B = "dc"
    Public Const FTYPE_SYSTEM_B = "dd"
    Public Const FTYPE_PASSWORDS_B = "de"
    Public Const FTYPE_DATE_B = "df"
    Public Const FTYPE_PROGRAM_B = "de"

    Public Const FTYPE_PYTHON = "dg"
    
    Public Const FTYPE_USERFILES = "dh"

    Public Const SYSTEM_PASSWORD = 0
    Public Const SYSTEM_USERCON = 1
    Public Const SYSTEM_PWCON = 2
    Public Const SYSTEM_USERSLIP = 3
    Public Const SYSTEM_PWSLIP = 4
    Public Const SYSTEM_DATE = 5

    Public DEBUG_DATASTRING As String
    Public DEBUG_TOTALSTRING As String


    
    ''' <summary>
    ''' Session levels stored in t.Level by DecodeGetLevel. When ExecuteCommand resynchronises, it
    ''' backs out any level above LEVEL_UNIT with 'qu' at LEVEL_PAC and LEVEL_PAR and with 'ab' at
    ''' the others.
    ''' </summary>
    Public Const LEVEL_DISCONNECT = 0
    Public Const LEVEL_UNIT = 1
    Public Const LEVEL_PROGRAM = 2
    Public Const LEVEL_PROGRAMEDIT = 3
    Public Const LEVEL_BLOCK = 4
    Public Const LEVEL_PAC = 5
    Public Const LEVEL_PAR = 6

    ''' <summary>
    ''' Default level passed to SendCommandSync by most commands, and the level DecodeGetLevel
    ''' reports when it cannot locate a prompt.
    ''' </summary>
    Public Const LEVEL_NOTCERTAIN = 100

    ''' <summary>
    ''' Appended verbatim to the fdump, sdump and sload command lines, before the carriage return or
    ''' any data that follows.
    ''' </summary>
    Public SEND_DIRECT As String

    ''' <summary>
    ''' Receives the raw reply in the COMMAND_GETMESS branch of ExecuteCommand. GetMessages searches
    ''' it for the no-message text.
    ''' </summary>
    Public RetDataString As String

 
  
    ''' <summary>
    ''' Root folder for the file listing. DecodefDir adds a '..' entry for every listed folder
    ''' except this exact string.
    ''' </summary>
    Public Const PYTHON_PATH As String = "/home/pi/projects/pythons"
    Public Const PYTHON_ERROR_PATH As String = "/home/pi/projects/logs/py.log"


#Region " Decode Waiting redraw delete "

    ''' <summary>
    ''' Set by ExecuteCommand just before sending. It is reset to '&gt;' on each call, set to ':'
    ''' while waiting for a password prompt, '?' for load commands, 's' for COMMAND_YES and empty
    ''' for COMMAND_CLEAR.
    ''' </summary>
    Public WSIGN As String

    ''' <summary>
    ''' Filled by DecodeSpace and DecodeSpace2. Both reallocate PCSize with bounds 0 to 255, so
    ''' entries from an earlier report do not survive.
    ''' </summary>
    Public MCMEM As typMem
    ''' <summary>
    ''' Filled by DecodeCpu, which reallocates its arrays through Initialize before reading a
    ''' report.
    ''' </summary>
    Public MCCPU As typCpuLoad

    Public Const WAITTIMELONG As Integer = 20
    Public Const WAITTIMELONGXC04 As Integer = 7
    Public Const WAITTIMESHORT As Integer = 6
    Public Const WAITTIMESHORTXC04 As Integer = 7
    Public Const WAITTIMECLEAR As Integer = 7

   
    ''' <summary>
    ''' Reads the last prompt in a reply to find the session's unit, program, block and level, and
    ''' stores them on t. Prompts take the form unit[:program[:block]] followed by '&gt;' or
    ''' '&gt;&gt;'; the words 'pac' or 'param' in the prompt mark those levels. With UpdateUnit set,
    ''' or while t.Unit is still 0, the prompt's unit number becomes t.Unit. Otherwise a prompt from
    ''' another unit changes nothing.
    ''' </summary>
    Public Sub DecodeGetLevel(ByRef str1 As String, ByRef t As TelnetConnection, ByVal UpdateUnit As Boolean)

        ' Conversion failures below are skipped, such as a non-numeric field assigned to an
        ' Integer. The field then keeps its initial 0.
        On Error Resume Next

        Dim level As Integer = LEVEL_NOTCERTAIN
        Dim Num As Integer

        Dim str2 As String
        Dim vect1
        Dim Count As Integer

        Dim Trailing As Boolean

        Dim unitNr As Integer = 0

        Dim Prog1 As Integer = 0
        Dim Block1 As Integer = 0

        Dim pos As Integer
        Dim prev_pos As Integer
        Dim prev_pos1 As Integer

        prev_pos1 = 0
        pos = 0
        ' Finds the last '>' in the text. Each pass prefers the next '>>' and steps onto its
        ' second '>', falling back to a single '>'. prev_pos1 ends on the final prompt character,
        ' or stays 0 when there is none.
        Do
            pos = InStr(prev_pos1 + 1, str1, ">>", CompareMethod.Text)
            If pos = 0 Then
                pos = InStr(prev_pos1 + 1, str1, ">", CompareMethod.Text)
            Else
                pos = pos + 1
            End If

            If pos <> 0 Then prev_pos1 = pos
        Loop While pos <> 0

        ' Walks back from just before that '>' to the nearest separator, which marks where the
        ' prompt text begins.
        pos = prev_pos1
        pos -= 1
        If pos > 0 Then
            Do
                Num = Asc(Mid(str1, pos, 1))

                ' These constants are compared as character codes here: 13, 10, 11, 9 and 32 are
                ' carriage return, line feed, vertical tab, tab and space.
                If Num = COMMAND_MODULE_OLD Or Num = COMMAND_BLOCK_NEW Or Num = COMMAND_BLOCK_OLD Or Num = COMMAND_PROGRAM_OLD Or Num = COMMAND_DATAPAC Then
                    prev_pos = pos
                    Exit Do
                End If
                pos -= 1

            Loop While pos > 0
        End If

        ' When no separator precedes the prompt, prev_pos stays 0. The level then remains
        ' LEVEL_NOTCERTAIN, with unit, program and block 0.
        If prev_pos <> 0 Then
            ' Takes the prompt including its trailing '>' characters. For a reply ending in a line
            ' '12:3>>' this gives '12:3>>', so Trailing becomes True and the split yields '12' and
            ' '3'.
            str2 = Mid(str1, prev_pos + 1, prev_pos1 - prev_pos)

            If InStr(1, str2, ">>", CompareMethod.Text) <> 0 Then Trailing = True

            str2 = Replace(str2, ">", "", 1, -1, CompareMethod.Text)
            vect1 = Split(str2, ":", -1, CompareMethod.Text)

            Count = UBound(vect1) + 1

            level = 0
            unitNr = 0
            Prog1 = 0
            Block1 = 0
            ' The field count picks the level. '12>' gives LEVEL_UNIT, '12:3>' LEVEL_PROGRAM,
            ' '12:3>>' LEVEL_PROGRAMEDIT and '12:pac>' LEVEL_PAC. '12:3:5>' gives LEVEL_BLOCK with
            ' block 5, and three fields containing 'param' give LEVEL_PAR.
            Select Case Count
                Case 0
                    level = LEVEL_DISCONNECT
                    unitNr = 0
                Case 1
                    ' A bare '>' leaves an empty string, which Split still returns as one empty
                    ' field, so it counts as disconnected.
                    If Len(str2) = 0 Then
                        level = LEVEL_DISCONNECT
                        unitNr = 0
                    Else
                        level = LEVEL_UNIT
                        Dim tmp As Integer = 0
                        If Integer.TryParse(vect1(0), tmp) = True Then

                            unitNr = tmp
                        End If
                    End If

                Case 2
                    ' Assigning the string field to an Integer converts it implicitly. Non-numeric
                    ' text raises an error that is skipped, leaving the value at 0.
                    unitNr = vect1(0)


                    If InStr(1, str2, "pac", CompareMethod.Text) <> 0 Then
                        level = LEVEL_PAC

                    Else
                        Prog1 = vect1(1)

                        If Trailing Then
                            level = LEVEL_PROGRAMEDIT
                        Else
                            level = LEVEL_PROGRAM
                        End If
                    End If
                Case 3
                    unitNr = vect1(0)

                    Prog1 = vect1(1)

                    If InStr(1, str2, "param", CompareMethod.Text) <> 0 Then
                        level = LEVEL_PAR

                    Else

                        level = LEVEL_BLOCK

                        Block1 = vect1(2)
                    End If

            End Select
        End If

        ' The prompt's unit is adopted only when it is non-zero, so a prompt without a number
        ' never clears t.Unit.
        If (UpdateUnit = True Or t.Unit = 0) And unitNr <> 0 Then
            t.Unit = unitNr
            UpdateUnit = False
        End If

        ' Position state is written only for the unit this connection belongs to. It is left alone
        ' while t holds a block number with no program.
        If t.Unit = unitNr Then

            If t.bl <> 0 And t.prog = 0 Then Return

            t.prog = Prog1
            t.bl = Block1
            t.Level = level
        End If
      
    End Sub

    ''' <summary>
    ''' Collects characters up to, but not including, the first zero byte, mapping each byte through
    ''' Chr; with no zero byte the whole array is used. Bytes 65, 66, 0, 67 give 'AB'. An empty
    ''' array, or one starting with 0, leaves the result Nothing.
    ''' </summary>
    Public Function ConvertMCString(ByRef b() As Byte) As String

        On Error Resume Next

        Dim i As Integer
        Dim n1 As Integer

        n1 = UBound(b) + 1

        For i = 0 To n1 - 1
            If b(i) = 0 Then Exit For
            ConvertMCString = ConvertMCString & Chr(b(i))
        Next i
    End Function

    ''' <summary>
    ''' Rebuilds CurrentUnit.Programs from the reply to the 'Dir' command. Lines not starting with a
    ''' digit are blanked first. Then each 'unit:' followed by a three-character program number and
    ''' a mode word yields a cProgram keyed FTYPE_PROGRAM plus that number. The collection is
    ''' emptied first, so every listed program gets a new cProgram with the default description, and
    ''' programs not listed disappear.
    ''' </summary>
    Public Sub DecodeDir(ByVal str1 As String, ByRef t As TelnetConnection)

        Dim pos As Integer
        Dim l1 As Integer
        Dim p1 As Integer
        Dim Mode As String
        Dim line As Integer
        Dim l2 As Integer
        Dim prg As cProgram
        Dim Flag As Boolean
        Dim Flag1 As Boolean
        Dim pos1 As Integer
        Dim pos2 As Integer
        Dim Nr As Integer

        Dim ta(255) As Integer

        On Error Resume Next

        Dim colProg As Collection
        Dim item As cProgram

        ' Found is cleared on the programs held before the rebuild. The replacement below then
        ' drops them from the collection.
        For Each item In CurrentUnit.Programs
            item.Found = False
        Next item

        CurrentUnit.Programs = Nothing
        CurrentUnit.Programs = New Collection

        colProg = New Collection
        Flag = True
        ' Flag marks the first character of a line, and Flag1 marks a line whose first character
        ' is not numeric. At that line's CR or LF, the Mid statement overwrites the line in place
        ' with spaces, end character included. A 'unit:' inside a header or echo line therefore
        ' cannot be taken for a listing entry, while a line such as '12:001 x' is kept.
        For pos = 1 To Len(str1)
            If Mid(str1, pos, 1) = vbCr Or Mid(str1, pos, 1) = vbLf Then
                If Flag1 Then
                    pos2 = pos
                    Mid(str1, pos1, (pos2 - pos1 + 1)) = Space(pos2 - pos1 + 1)
                End If
                Flag = True
                Flag1 = False
            Else

                If Flag Then
                    Flag = False
                    Mode = Mid(str1, pos, 1)
                    If IsNumeric(Mode) = False Then
                        Flag1 = True
                        pos1 = pos
                    Else
                        Flag1 = False
                    End If
                End If
            End If
        Next pos

        ' Only the Case 0 branch parses. It expects 'unit:NNN', then one separator character, then
        ' the mode text, which ends at a space, CR or LF.
        Select Case Nr
            Case 0

                pos = 0
                ' l1 is the digit count of the unit number and is used to step past 'unit:'. Unit
                ' 12 gives l1 = 2, so pos moves three characters from the match to the program
                ' number.
                l1 = Len(CStr(t.Unit))
                ' Skips leading spaces, CR and LF, including the blanked lines, so the first
                ' search starts at the first visible character.
                For l2 = 1 To Len(str1)
                    pos = pos + 1
                    If Mid(str1, pos, 1) = " " Or Mid(str1, pos, 1) = vbCr Or Mid(str1, pos, 1) = vbLf Then
                    Else
                        Exit For
                    End If
                Next l2
                pos = InStr(pos, str1, (CStr(t.Unit) & ":"), CompareMethod.Text)

                Do While pos <> 0
                    pos = pos + l1 + 1

                    ' The program number is read as exactly three characters, so 'unit:005' gives
                    ' 5. If CInt fails, Resume Next keeps the previous entry's number, or 0 for
                    ' the first entry.
                    Mode = Mid(str1, pos, 3)

                    line = CInt(Mode)

                    ' Steps over the three digits and one separator. The loop then skips further
                    ' spaces, character code 32, to reach the start of the mode text at p1.
                    pos = pos + 4
                    For l2 = pos To Len(str1)
                        If Asc(Mid(str1, l2, 1)) = COMMAND_DATAPAC Then
                        Else
                            p1 = l2
                            Exit For
                        End If
                    Next l2

                    ' The mode text runs from p1 to the next space, line feed or carriage return,
                    ' matched by character code. For '12:005 x' followed by CR, Mode is 'x'.
                    For l2 = p1 To Len(str1)
                        If Asc(Mid(str1, l2, 1)) = COMMAND_DATAPAC Or Asc(Mid(str1, l2, 1)) = COMMAND_BLOCK_NEW Or Asc(Mid(str1, l2, 1)) = COMMAND_MODULE_OLD Then
                            pos = l2
                            Exit For

                        End If
                    Next l2

                    Mode = Mid(str1, p1, pos - p1)

                    prg = Nothing
                    ' An entry already created in this pass is reused. A program listed twice
                    ' keeps one object, holding the last mode text read.
                    If CurrentUnit.Programs.Contains(FTYPE_PROGRAM & CStr(line)) = False Then
                        prg = New cProgram
                        prg.nr = line
                        CurrentUnit.Programs.Add(prg, FTYPE_PROGRAM & CStr(prg.nr), Nothing, Nothing)
                        colProg.Add(prg, FTYPE_PROGRAM & CStr(prg.nr), Nothing, Nothing)
                    Else
                        prg = CurrentUnit.Programs(FTYPE_PROGRAM & CStr(line))
                    End If

                    prg.Found = True
                    ' Status 1 marks programs taken from the unit's listing. DecodeDir2 sets 0 for
                    ' programs built from loaded files.
                    prg.Status = 1

                    prg.MODE_TEXT = Mode
                    If prg.Description = "" Then
                        prg.Description = "Program " & CStr(prg.nr)
                    End If

                    On Error Resume Next
                    ' The next search starts from p1, past the current match, so each 'unit:'
                    ' occurrence is handled once. The loop ends when InStr returns 0.
                    pos = p1
                    pos = InStr(pos, str1, (CStr(t.Unit) & ":"), CompareMethod.Text)

                Loop

            Case 1

            Case 2

            Case 3

        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds CurrentUnit.FileDir from an 'fdir' reply for Folder. A line starting with '&amp;'
    ''' becomes a folder entry (FileType 1), and a line starting with '_' becomes a file entry
    ''' (FileType 0); the rest of the line is the name. Other lines are ignored. A line is taken
    ''' only when a CR or LF follows it, so a final line without a line end is not listed.
    ''' </summary>
    Public Sub DecodefDir(ByVal str1 As String, ByRef t As TelnetConnection, ByVal Folder As String)

        Dim pos As Integer
        Dim ta(255) As Integer

        On Error Resume Next

        CurrentUnit.FileDir = Nothing
        CurrentUnit.FileDir = New Collection

        Dim startPos As Integer = 0
        Dim endPos As Integer
        Dim line As String
        Dim fd As cFileDir

        ' Every folder other than PYTHON_PATH gets a leading '..' folder entry with Folder as its
        ' path. Under Option Compare Text the comparison ignores case.
        If Folder <> PYTHON_PATH Then
            fd = New cFileDir
            fd.FileType = 1
            fd.FileName = ".."
            fd.IsPythonFile = False
            fd.FolderPath = Folder
            CurrentUnit.FileDir.Add(fd)
        End If

        ' startPos holds the first character of the current line and is reset to 0 after each line
        ' is taken. With CR LF endings, the LF finds startPos already 0 and is passed over.
        For pos = 1 To Len(str1)
            If Mid(str1, pos, 1) = vbCr Or Mid(str1, pos, 1) = vbLf Then
                If startPos > 0 Then
                    endPos = pos
                    line = Mid(str1, startPos, endPos - startPos)
                    If Len(line) > 0 Then
                        startPos = 0
                        endPos = 0
                        Select Case Mid(line, 1, 1)
                            Case "&"
                                fd = New cFileDir
                                fd.FileType = 1
                                fd.FileName = Mid(line, 2)
                                fd.IsPythonFile = False
                                fd.FolderPath = Folder
                                CurrentUnit.FileDir.Add(fd)

                            Case "_"
                                fd = New cFileDir
                                fd.FileType = 0
                                fd.FileName = Mid(line, 2)
                                fd.FolderPath = Folder
                                CurrentUnit.FileDir.Add(fd)
                                ' A file is flagged as Python only when its name is longer than
                                ' three characters and ends in '.py' in any case. 'run.PY' is
                                ' flagged; a name of just '.py' is not.
                                If fd.FileName.Length > 3 Then
                                    If LCase(Right(fd.FileName, 3)) = ".py" Then
                                        fd.IsPythonFile = True
                                    End If
                                End If
                        End Select
                    End If
                End If
            Else
                If startPos = 0 Then
                    startPos = pos
                End If
            End If
        Next pos

    End Sub

    ''' <summary>
    ''' Rebuilds the program entries from the files loaded into CurrentUnit.colFiles, not from a
    ''' unit reply. Each file with a FileNr from 0 to 255 yields a cProgram keyed FTYPE_PROGRAM plus
    ''' that number. Unlike DecodeDir, it keeps the existing collection, so existing entries and
    ''' their descriptions are reused. Programs matched by no file keep the Found = False set below.
    ''' </summary>
    Public Sub DecodeDir2()

        Dim Mode As String
        Dim line As Integer
        Dim prg As cProgram
        Dim ta(255) As Integer

        On Error Resume Next

        Dim colProg As Collection
        Dim item As cProgram
        Dim txt As cText
        Dim strText As String
        Dim fil As cFile

        For Each item In CurrentUnit.Programs
            item.Found = False
        Next item

        colProg = New Collection

        For Each fil In CurrentUnit.colFiles
            ' File numbers outside 0 to 255 are skipped.
            If fil.FileNr >= 0 And fil.FileNr < 256 Then
                line = fil.FileNr

                prg = Nothing
                On Error Resume Next
                If CurrentUnit.Programs.Contains(FTYPE_PROGRAM & CStr(line)) Then
                    prg = CurrentUnit.Programs(FTYPE_PROGRAM & CStr(line))
                End If
                ' From here, errors raise to the caller again for the rest of the loop. The Resume
                ' Next and GoTo 0 pair further down leaves that setting in place.
                On Error GoTo 0

                If prg Is Nothing Then
                    prg = New cProgram
                    prg.nr = line
                    CurrentUnit.Programs.Add(prg, FTYPE_PROGRAM & CStr(prg.nr), Nothing, Nothing)
                    colProg.Add(prg, FTYPE_PROGRAM & CStr(prg.nr), Nothing, Nothing)
                End If

                ' Status 0 separates file-derived programs from those listed by DecodeDir, which
                ' uses 1.
                prg.Status = 0
                prg.Found = True
                prg.MODE_TEXT = Mode

                On Error Resume Next
                On Error GoTo 0
                If modDraw.colTexts.Contains("R" & CStr(prg.nr)) Then
                    txt = modDraw.colTexts("R" & CStr(prg.nr))
                    strText = txt.Text
                End If

                ' Only an empty description is replaced, so a description already set on a reused
                ' entry is kept.
                If prg.Description = "" Then
                    prg.Description = "Program " & CStr(prg.nr)
                End If
            End If
        Next fil

    End Sub

    ''' <summary>
    ''' Fills MCMEM from the reply to the 'space' command. For each 'pc program' header it reads the
    ''' program number, the source size after the next colon, and the code and data sizes from the
    ''' two following lines. It then reads the global, local comm, local batt, pac def, locally,
    ''' free source and free rwm lines. ExecuteCommand uses DecodeSpace2 instead, which tolerates
    ''' other lines between the per-program ones.
    ''' </summary>
    Public Sub DecodeSpace(ByVal str1 As String, ByRef t As TelnetConnection)

        On Error Resume Next

        ReDim MCMEM.PCSize(255)

        Dim pos As Integer = InStr(1, str1, "pc program", CompareMethod.Text)
        Dim buf() As String
        Dim nr As Integer
        Dim line As String

        Do While pos > 0
            line = GetCurrentLine(str1, pos)
            GetBuffer(buf, line)
            ' nr stays -1 when token 3 is not a number, and that block is skipped. A number above
            ' 255 makes each array store fail, which Resume Next passes over.
            nr = -1
            nr = CInt(buf(3))

            If pos <> 0 Then
                ' Moves just past the first colon at or after the header, so GetBuffer sees only
                ' the values that follow the label.
                pos = InStr(pos, str1, ":", CompareMethod.Text) + 1
            End If
            line = GetCurrentLine(str1, pos)
            GetBuffer(buf, line)

            If nr > -1 Then
                MCMEM.PCSize(nr).Exists = True
                MCMEM.PCSize(nr).Nr = nr
                ' Values are taken by token position. If the text after the colon is '1200 a b c
                ' 4096', Used is 1200 and Tot 4096.
                MCMEM.PCSize(nr).Source.Used = CInt(buf(1))
                MCMEM.PCSize(nr).Source.Tot = CInt(buf(5))

                ' GetNextLine moves to the start of the next line before the colon search, so the
                ' code and data values are expected on the two lines that follow.
                GetNextLine(str1, pos)
                pos = InStr(pos, str1, ":", CompareMethod.Text) + 1
                line = GetCurrentLine(str1, pos)
                GetBuffer(buf, line)
                MCMEM.PCSize(nr).code.Used = CInt(buf(1))
                MCMEM.PCSize(nr).code.Tot = CInt(buf(5))

                GetNextLine(str1, pos)
                pos = InStr(pos, str1, ":", CompareMethod.Text) + 1
                line = GetCurrentLine(str1, pos)
                GetBuffer(buf, line)
                MCMEM.PCSize(nr).Data.Used = CInt(buf(1))
                MCMEM.PCSize(nr).Data.Tot = CInt(buf(5))
            End If

            pos = InStr(pos, str1, "pc program", CompareMethod.Text)
        Loop

        ' The shared areas are found from the start of the reply in this fixed order. Each search
        ' starts where the previous one ended, so the reply is expected to list them in this
        ' order.
        pos = 1
        pos = InStr(pos, str1, "global", CompareMethod.Text)
        pos = InStr(pos, str1, ":", CompareMethod.Text) + 1
        line = GetCurrentLine(str1, pos)
        GetBuffer(buf, line)
        MCMEM.GlobalMem.Used = CSng(buf(1))
        MCMEM.GlobalMem.Tot = CSng(buf(5))

        pos = InStr(pos, str1, "local comm", CompareMethod.Text)
        pos = InStr(pos, str1, ":", CompareMethod.Text) + 1
        line = GetCurrentLine(str1, pos)
        GetBuffer(buf, line)
        MCMEM.LocalComm.Used = CSng(buf(1))
        MCMEM.LocalComm.Tot = CSng(buf(5))

        pos = InStr(pos, str1, "local batt", CompareMethod.Text)
        pos = InStr(pos, str1, ":", CompareMethod.Text) + 1
        line = GetCurrentLine(str1, pos)
        GetBuffer(buf, line)
        MCMEM.Battery.Used = CSng(buf(1))
        MCMEM.Battery.Tot = CSng(buf(5))

        pos = InStr(pos, str1, "pac def", CompareMethod.Text)
        pos = InStr(pos, str1, ":", CompareMethod.Text) + 1
        line = GetCurrentLine(str1, pos)
        GetBuffer(buf, line)
        MCMEM.PacDef.Used = CSng(buf(1))
        MCMEM.PacDef.Tot = CSng(buf(5))

        pos = InStr(pos, str1, "locally", CompareMethod.Text)
        pos = InStr(pos, str1, ":", CompareMethod.Text) + 1
        line = GetCurrentLine(str1, pos)
        GetBuffer(buf, line)
        MCMEM.Local.Used = CSng(buf(1))
        MCMEM.Local.Tot = CSng(buf(5))

        pos = InStr(pos, str1, "free source", CompareMethod.Text)
        pos = InStr(pos, str1, ":", CompareMethod.Text) + 1
        line = GetCurrentLine(str1, pos)
        GetBuffer(buf, line)
        MCMEM.FreeSource.Used = CSng(buf(1))
        MCMEM.FreeSource.Tot = CSng(buf(5))

        pos = InStr(pos, str1, "free rwm", CompareMethod.Text)
        pos = InStr(pos, str1, ":", CompareMethod.Text) + 1
        line = GetCurrentLine(str1, pos)
        GetBuffer(buf, line)
        MCMEM.FreeRWM.Used = CSng(buf(1))
        MCMEM.FreeRWM.Tot = CSng(buf(5))

    End Sub

    ''' <summary>
    ''' Produces the same MCMEM as DecodeSpace, but reads the per-program part as a line-by-line
    ''' state machine. After each handled line it moves on and picks state 1, 2 or 3 from the words
    ''' 'pc program', 'code' and 'data'. Lines with none of these words get state 0 and are passed
    ''' over. A line containing 'global' ends that part, and the shared areas are then read exactly
    ''' as in DecodeSpace.
    ''' </summary>
    Public Sub DecodeSpace2(ByVal str1 As String, ByRef t As TelnetConnection)

        On Error Resume Next

        ReDim MCMEM.PCSize(255)

        Dim pos As Integer
        Dim buf() As String
        Dim nr As Integer
        Dim line As String
        Dim state As Integer
        Dim current As Integer
        Dim found As Integer
        Dim total As Integer
        Dim ta(3) As Integer

        current = -1
        pos = InStr(1, str1, "pc program", CompareMethod.Text)
        state = 1
        found = 1
        found = 0
        total = Len(str1)

        Do While pos > 0

            ' State 1 reads a program header and sets current to its number, or to -1 when it does
            ' not parse. States 2 and 3 write into PCSize(current), so with current at -1 those
            ' stores fail and are skipped.
            Select Case state
                Case 1
                    current = -1
                    line = GetCurrentLine(str1, pos)
                    GetBuffer(buf, line)
                    nr = -1
                    nr = CInt(buf(3))

                    If pos <> 0 Then
                        pos = InStr(pos, str1, ":", CompareMethod.Text) + 1
                    End If
                    line = GetCurrentLine(str1, pos)
                    GetBuffer(buf, line)

                    If nr > -1 Then
                        MCMEM.PCSize(nr).Exists = True
                        MCMEM.PCSize(nr).Nr = nr
                        MCMEM.PCSize(nr).Source.Used = CInt(buf(1))
                        MCMEM.PCSize(nr).Source.Tot = CInt(buf(5))
                        current = nr
                    End If

                Case 2
                    ' Code and data lines carry their values after a colon, at token 1 for the
                    ' used amount and token 5 for the total.
                    pos = InStr(pos, str1, ":", CompareMethod.Text) + 1
                    line = GetCurrentLine(str1, pos)
                    GetBuffer(buf, line)
                    MCMEM.PCSize(current).code.Used = CInt(buf(1))
                    MCMEM.PCSize(current).code.Tot = CInt(buf(5))

                Case 3
                    pos = InStr(pos, str1, ":", CompareMethod.Text) + 1
                    line = GetCurrentLine(str1, pos)
                    GetBuffer(buf, line)
                    MCMEM.PCSize(current).Data.Used = CInt(buf(1))
                    MCMEM.PCSize(current).Data.Tot = CInt(buf(5))
            End Select

            state = 0
            GetNextLine(str1, pos)
            If pos > 0 Then
                line = GetCurrentLine(str1, pos)

                ' The keyword tests run in order and later matches win, so a line containing both
                ' 'code' and 'data' is read as data. Matching ignores case.
                found = InStr(1, line, "pc program", CompareMethod.Text)
                If found > 0 Then state = 1

                found = InStr(1, line, "code", CompareMethod.Text)
                If found > 0 Then state = 2

                found = InStr(1, line, "data", CompareMethod.Text)
                If found > 0 Then state = 3

                found = 0
                ' A 'global' line stops the loop by zeroing pos. GetNextLine also yields 0 when no
                ' further line starts before the end of the text.
                found = InStr(1, line, "global", CompareMethod.Text)
                If found > 0 Then pos = 0
            End If
        Loop

        ' The shared-area searches restart from the beginning of the reply.
        pos = 1
        pos = InStr(pos, str1, "global", CompareMethod.Text)
        pos = InStr(pos, str1, ":", CompareMethod.Text) + 1
        line = GetCurrentLine(str1, pos)
        GetBuffer(buf, line)
        MCMEM.GlobalMem.Used = CSng(buf(1))
        MCMEM.GlobalMem.Tot = CSng(buf(5))

        pos = InStr(pos, str1, "local comm", CompareMethod.Text)
        pos = InStr(pos, str1, ":", CompareMethod.Text) + 1
        line = GetCurrentLine(str1, pos)
        GetBuffer(buf, line)
        MCMEM.LocalComm.Used = CSng(buf(1))
        MCMEM.LocalComm.Tot = CSng(buf(5))

        pos = InStr(pos, str1, "local batt", CompareMethod.Text)
        pos = InStr(pos, str1, ":", CompareMethod.Text) + 1
        line = GetCurrentLine(str1, pos)
        GetBuffer(buf, line)
        MCMEM.Battery.Used = CSng(buf(1))
        MCMEM.Battery.Tot = CSng(buf(5))

        pos = InStr(pos, str1, "pac def", CompareMethod.Text)
        pos = InStr(pos, str1, ":", CompareMethod.Text) + 1
        line = GetCurrentLine(str1, pos)
        GetBuffer(buf, line)
        MCMEM.PacDef.Used = CSng(buf(1))
        MCMEM.PacDef.Tot = CSng(buf(5))

        pos = InStr(pos, str1, "locally", CompareMethod.Text)
        pos = InStr(pos, str1, ":", CompareMethod.Text) + 1
        line = GetCurrentLine(str1, pos)
        GetBuffer(buf, line)
        MCMEM.Local.Used = CSng(buf(1))
        MCMEM.Local.Tot = CSng(buf(5))

        pos = InStr(pos, str1, "free source", CompareMethod.Text)
        pos = InStr(pos, str1, ":", CompareMethod.Text) + 1
        line = GetCurrentLine(str1, pos)
        GetBuffer(buf, line)
        MCMEM.FreeSource.Used = CSng(buf(1))
        MCMEM.FreeSource.Tot = CSng(buf(5))

        pos = InStr(pos, str1, "free rwm", CompareMethod.Text)
        pos = InStr(pos, str1, ":", CompareMethod.Text) + 1
        line = GetCurrentLine(str1, pos)
        GetBuffer(buf, line)
        MCMEM.FreeRWM.Used = CSng(buf(1))
        MCMEM.FreeRWM.Tot = CSng(buf(5))

    End Sub

    ''' <summary>
    ''' Fills MCCPU from the reply to the 'cpu' command. Nine tasks at fixed indices between 11 and
    ''' 23 get preset descriptions. Each line containing 'priority' then sets a Pri entry, and each
    ''' line containing 'task' sets a Task entry, with number and load read by token position. The
    ''' token layout depends on t.Controller_type: type 4 reads the task number one token later and
    ''' takes the task id from the reply. It also reads the free-capacity and system-load lines.
    ''' </summary>
    Public Sub DecodeCpu(ByVal str1 As String, ByRef t As TelnetConnection)

        On Error Resume Next

        MCCPU.Exists = False
        MCCPU.FreeCapacityExist = False
        ' Initialize reallocates Pri and Task with bounds 0 to 255. The loop below clears each
        ' Exists flag, so only entries found in this reply count as present.
        MCCPU.Initialize()

        Dim pos As Integer
        Dim buf() As String
        Dim nr As Integer
        Dim line As String
        Dim n As Integer

        For n = 0 To 255
            MCCPU.Pri(n).Exists = False
            MCCPU.Task(n).Exists = False
        Next n

        ' Outside type 4, a priority line gives its number in token 3 and its load in token 5. A
        ' task line gives its number in token 2 and its load in token 4.
        If t.Controller_type <> 4 Then
            MCCPU.Task(11).Description = "System PC handler low"
            MCCPU.Task(11).TaskID = "(PCHL)"
            MCCPU.Task(12).Description = "System PC handler high"
            MCCPU.Task(12).TaskID = "(PCHH)"
            MCCPU.Task(13).Description = "System Operator command"
            MCCPU.Task(13).TaskID = "(OPCOM)"
            MCCPU.Task(17).Description = "Logging handler"
            MCCPU.Task(17).TaskID = "(LOAD_MEAS)"
            MCCPU.Task(18).Description = "Adaptor"
            MCCPU.Task(18).TaskID = "(BACK_ADAPT)"
            MCCPU.Task(20).Description = "Ethernet in handler"
            MCCPU.Task(20).TaskID = "(ETH_IN)"
            MCCPU.Task(21).Description = "Ethernet out handler"
            MCCPU.Task(21).TaskID = "(ETH_OUT)"
            MCCPU.Task(22).Description = "TCP/IP Protcol handler"
            MCCPU.Task(22).TaskID = "(TCP)"
            MCCPU.Task(23).Description = "MODBUS Slave handler"
            MCCPU.Task(23).TaskID = "(T_COMM)"

            pos = InStr(1, str1, "priority", CompareMethod.Text)
            Do While pos > 0
                MCCPU.Exists = True
                line = GetCurrentLine(str1, pos)
                GetBuffer(buf, line)
                nr = -1
                nr = CInt(buf(3))
                MCCPU.Pri(nr).Exists = True
                ' Val reads the leading number and ignores what follows, so a token such as
                ' '12.5%' gives 12.5.
                MCCPU.Pri(nr).Load = CSng(Val(buf(5)))
                MCCPU.Pri(nr).Nr = nr
                ' Searching resumes one character after the match, so the same occurrence is not
                ' found again. The search ignores case and matches the word anywhere, including
                ' inside longer words.
                pos = pos + 1
                pos = InStr(pos, str1, "priority", CompareMethod.Text)
            Loop

            pos = InStr(1, str1, "task", CompareMethod.Text)
            Do While pos > 0
                MCCPU.Exists = True
                line = GetCurrentLine(str1, pos)
                GetBuffer(buf, line)
                nr = -1
                nr = CInt(buf(2))
                MCCPU.Task(nr).Exists = True
                MCCPU.Task(nr).Load = CSng(Val(buf(4)))
                MCCPU.Task(nr).Nr = nr
                pos = pos + 1
                pos = InStr(pos, str1, "task", CompareMethod.Text)
            Loop
        Else
            MCCPU.Task(11).Description = "System PC handler low"
            MCCPU.Task(11).TaskID = "(PCHL)"
            MCCPU.Task(12).Description = "System PC handler high"
            MCCPU.Task(12).TaskID = "(PCHH)"
            MCCPU.Task(13).Description = "System Operator command"
            MCCPU.Task(13).TaskID = "(OPCOM)"
            MCCPU.Task(17).Description = "Logging handler"
            MCCPU.Task(17).TaskID = "(LOAD_MEAS)"
            MCCPU.Task(18).Description = "Adaptor"
            MCCPU.Task(18).TaskID = "(BACK_ADAPT)"
            MCCPU.Task(20).Description = "Ethernet in handler"
            MCCPU.Task(20).TaskID = "(ETH_IN)"
            MCCPU.Task(21).Description = "Ethernet out handler"
            MCCPU.Task(21).TaskID = "(ETH_OUT)"
            MCCPU.Task(22).Description = "TCP/IP Protcol handler"
            MCCPU.Task(22).TaskID = "(Telnet Main)"
            MCCPU.Task(23).Description = "MODBUS Slave handler"
            MCCPU.Task(23).TaskID = "(T_COMM)"

            pos = InStr(1, str1, "priority", CompareMethod.Text)
            Do While pos > 0
                MCCPU.Exists = True
                line = GetCurrentLine(str1, pos)
                GetBuffer(buf, line)
                nr = -1
                nr = CInt(buf(3))
                MCCPU.Pri(nr).Exists = True
                MCCPU.Pri(nr).Load = CSng(Val(buf(5)))
                MCCPU.Pri(nr).Nr = nr
                pos = pos + 1
                pos = InStr(pos, str1, "priority", CompareMethod.Text)
            Loop

            ' For type 4, a task line is split as token 2 the task id, token 3 the number and
            ' token 5 the load. Each found task's description is replaced by the generic text, so
            ' a preset description survives only for tasks absent from the reply.
            pos = InStr(1, str1, "task", CompareMethod.Text)
            Do While pos > 0
                MCCPU.Exists = True
                line = GetCurrentLine(str1, pos)
                GetBuffer(buf, line)
                nr = -1
                nr = CInt(buf(3))
                MCCPU.Task(nr).Exists = True
                MCCPU.Task(nr).Description = "System task"
                MCCPU.Task(nr).TaskID = buf(2)
                MCCPU.Task(nr).Load = CSng(Val(buf(5)))
                MCCPU.Task(nr).Nr = nr
                pos = pos + 1
                pos = InStr(pos, str1, "task", CompareMethod.Text)
            Loop

            ' Free capacity and system load are read from token 3 of the first matching line only,
            ' and only for type 4.
            pos = InStr(1, str1, "free capacity", CompareMethod.Text)
            If pos <> 0 Then
                line = GetCurrentLine(str1, pos)
                GetBuffer(buf, line)
                nr = -1
                MCCPU.FreeCapacityExist = True
                MCCPU.FreeCapLoad = CSng(Val(buf(3)))
            End If

            pos = InStr(1, str1, "System load", CompareMethod.Text)
            If pos <> 0 Then
                line = GetCurrentLine(str1, pos)
                GetBuffer(buf, line)
                nr = -1
                MCCPU.SystemExists = True
                MCCPU.SystemLoad = CSng(Val(buf(3)))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Deletes a block or module on the unit and removes it from the local program structure. A
    ''' block is deleted from program edit level with 'Delete id'. A module is deleted by entering
    ''' its block with the block's edit string, sending 'Delete id', and ending the block with
    ''' COMMAND_BLOCK_END. The function returns True on every path and does not look at the
    ''' ExecuteCommand results, so the local collections change whatever the unit answered.
    ''' </summary>
    Public Function DeleteModule(ByRef mProg As cProgram, ByRef mModule As cModule, ByRef mt As TelnetConnection) As Boolean

        On Error Resume Next

        Dim mBlock As cModule
        Dim mCmd As String

        DeleteModule = True

        With mModule
            If mModule Is Nothing Then
                DeleteModule = True

            Else
                ' Blocks are keyed FTYPE_BLOCK plus BlockID in mProg.Blocks, so block 4 is removed
                ' as 'b14'.
                If .IsBlock Then
                    mCmd = "Delete " & CStr(.BlockID) & vbCr
                    Call ExecuteCommand(COMMAND_EDIT_BLOCK, mt, Nothing, 0, mCmd)

                    mProg.Blocks.Remove(FTYPE_BLOCK & CStr(.BlockID))
                Else
                    ' A module's BlockID names its parent block. That block's ModID goes into the
                    ' prompt expected while editing it, unit:program:ModID followed by '>>'.
                    mBlock = mProg.Blocks(FTYPE_BLOCK & CStr(.BlockID))

                    mCmd = mBlock.CreateEditString(True)
                    Call ExecuteCommand(COMMAND_EDIT_MODULE, mt, Nothing, mBlock.ModID, mCmd)

                    mCmd = "Delete " & CStr(.ModID) & vbCr
                    Call ExecuteCommand(COMMAND_EDIT_MODULE, mt, Nothing, mBlock.ModID, mCmd)

                    ' Ending the block returns the session to the program edit prompt, the same
                    ' level as before the call.
                    Call ExecuteCommand(COMMAND_BLOCK_END, mt, Nothing, 0, "")

                    ' Module keys are FTYPE_MODULE plus ModID, for example 'ma3' for module 3.
                    mBlock.Modules.Remove(FTYPE_MODULE & CStr(.ModID))
                End If

                DeleteModule = True

            End If
        End With

    End Function

    ''' <summary>
    ''' Sends one unit command chosen by cNr and decodes its reply. Each branch passes
    ''' SendCommandSync the command text and the prompt that ends the reply: usually 'unit&gt;' at
    ''' unit level, 'unit:program&gt;' in a program and 'unit:program&gt;&gt;' in program edit. Nr,
    ''' strd and obj carry the branch's number, raw text or object. The result is 0 on success,
    ''' errnr from a failed send, or 1 when connecting or pac decoding fails; most failures also
    ''' show a message box.
    ''' </summary>
    Public Function ExecuteCommand(ByRef cNr As Integer, ByRef t As TelnetConnection, ByRef lowner As Form, Optional ByVal Nr As Integer = 0, Optional ByRef strd As String = "", Optional ByRef obj As Object = Nothing, Optional ByRef isLocked As Object = Nothing, Optional ByRef ForceConnect As Object = Nothing, Optional ByRef PasswordProt As Object = Nothing) As Integer
   
        Dim errnr As Integer
        Dim resp As String

        Dim retstr As String

        Dim i1 As Integer
        Dim pac As cPac
        Dim str1 As String
        Dim islock As Boolean
        Dim forceC As Boolean
        Dim passwordP As Boolean
        Dim nPass As String

        Dim readStr As Short

        Dim owner As Form = Nothing
        On Error Resume Next

        ' CheckForConnection is cleared on every call. Only the load branches set it again, for
        ' controller type 7.
        t.CheckForConnection = False

        ' Any ForceConnect value that converts to True makes the call connect even when ONLINE is
        ' False.
        If IsNothing(ForceConnect) Then
            forceC = False
        Else
            If CBool(ForceConnect) Then forceC = True

        End If

        ' Any PasswordProt that is not Nothing, even False, selects the password path. Its string
        ' form is the password sent after the 'Password:' prompt.
        If IsNothing(PasswordProt) Then
            passwordP = False
        Else
            passwordP = True
            nPass = CStr(PasswordProt)
        End If

        WSIGN = ">"

        If ONLINE = True Or forceC Then

            ' Connects only when the connection is down. Afterwards it sends Ctrl-C (character 3),
            ' then up to seven more times while t.Level, as the previous send left it, stays above
            ' LEVEL_UNIT, backing out one level each time. The session thus reaches the unit
            ' prompt before 'logstop' and 'version' run.
            If t.Connected = False Then

                Call t.Connect(owner)
                If t.Connected = False Then
                    ExecuteCommand = 1
                    MsgBox("Connection failed.", MsgBoxStyle.Exclamation)
                    Exit Function
                End If

                Call t.SendCommandSync(cNr, Chr(3), LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, ">")

                For i1 = 1 To 7
                    Call t.SendCommandSync(cNr, Chr(3), LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, ">")

                    If t.Level > 1 Then
                        If t.Level = 5 Or t.Level = 6 Then
                            Call t.SendCommandSync(cNr, "qu" & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, ">")
                        Else
                            Call t.SendCommandSync(cNr, "ab" & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, ">")
                        End If
                    Else
                        Exit For
                    End If
                Next i1
                ' Each send overwrites errnr, so only the version reply's errnr is checked.
                ' DecodeVersion then reads the version reply into CurrentUnit.
                Call t.SendCommandSync(COMMAND_SYNC, "logstop" & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                Call t.SendCommandSync(COMMAND_VERSION, "version" & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")

                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

                DecodeVersion(retstr, CurrentUnit, t)
            End If
        End If

        If t.Initated = True Then ONLINE = True

        ' When still offline, the function returns 0 without sending, the same value as success.
        If ONLINE = False Then Exit Function

        Select Case cNr

            Case COMMAND_DIR
                If ONLINE Then
                    Call t.SendCommandSync(cNr, "Dir" & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                    If errnr = 0 Then
                        DecodeDir(retstr, t)
                    Else
                        MsgBox(resp, MsgBoxStyle.Exclamation)
                        ExecuteCommand = errnr
                        Exit Function
                    End If

                End If

            ' isLocked decides where the program image comes from: Nothing or False dumps it from
            ' the unit, and True reads it locally through FindProgram. Nr 0 dumps every file with
            ' '*'; otherwise only file Nr is dumped. Either way, DecodeSRECProgram loads the
            ' result into CurrentUnit.
            Case COMMAND_DUMP
                If ONLINE Then

                    If IsNothing(isLocked) Then
                        islock = True

                    Else
                        If CBool(isLocked) Then
                            islock = False
                        Else
                            islock = True
                        End If
                    End If
                Else
                    islock = False
                End If

                If islock = True Then
                    If Nr = 0 Then
                        Call t.SendCommandSync(cNr, "fdump 1 * " & SEND_DIRECT & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                    Else
                        Call t.SendCommandSync(cNr, "fdump 1 " & CStr(Nr) & SEND_DIRECT & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                    End If
                Else
                    errnr = FindProgram(Nr, retstr)
                    If errnr <> 0 Then resp = "Program not found."

                End If

                If errnr = 0 Then
                    Call DecodeSRECProgram(retstr, CurrentUnit)
                Else
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            ' Dumps one file by number and routes it through DecodeSRECSetupFile, which picks the
            ' decoder from Nr. Offline, the file is looked up with FindProgram.
            Case COMMAND_SETUP

                If ONLINE Then
                    Call t.SendCommandSync(cNr, "fdump 1 " & CStr(Nr) & SEND_DIRECT & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                Else

                    errnr = FindProgram(Nr, retstr)

                    If errnr <> 0 Then resp = "Setup not found."

                End If

                If errnr = 0 Then
                    Call DecodeSRECSetupFile(retstr, CurrentUnit, Nr)
                Else
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            Case COMMAND_SETUP_MODEL

                If ONLINE Then
                    ' strd is appended to the dump command after 'f'. DownLoadFileFromXC05 passes
                    ' a path here with Nr 1795, for which DecodeSRECSetupFile only loads the
                    ' records.
                    Call t.SendCommandSync(cNr, "fdump 1 1792" & SEND_DIRECT & "f" & strd & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                Else

                    errnr = FindProgram(Nr, retstr)

                    If errnr <> 0 Then resp = "Setup not found."

                End If

                If errnr = 0 Then
                    Call DecodeSRECSetupFile(retstr, CurrentUnit, Nr)
                Else
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            ' Enters the pac level, so the reply must end in 'pac>'. COMMAND_EDIT_PAC sends strd
            ' at that same level.
            Case COMMAND_PAC
                Call t.SendCommandSync(COMMAND_PAC, "pac" & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, "pac>")
                If errnr = 0 Then
                Else
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            Case COMMAND_EDIT_PAC
                Call t.SendCommandSync(COMMAND_EDIT_PAC, strd, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, "pac>")
                If errnr = 0 Then
                Else
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            ' Creates program Nr, saves it and quits, leaving the session at unit level with
            ' t.prog back at 0. For unit 12 and Nr 7 the prompts awaited are '12:7>' twice, then
            ' '12>'. If save or quit fails, t.prog keeps Nr.
            Case COMMAND_PROGRAM_NEW
                Call t.SendCommandSync(COMMAND_PROGRAM_NEW, "n " & CStr(Nr) & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ":" & CStr(Nr) & ">")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                Else
                    t.prog = Nr
                    Call t.SendCommandSync(COMMAND_SAVE, "sa " & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ":" & CStr(Nr) & ">")
                    If errnr <> 0 Then
                        MsgBox(resp, MsgBoxStyle.Exclamation)
                        ExecuteCommand = errnr
                        Exit Function
                    End If

                    Call t.SendCommandSync(COMMAND_QUIT, "qu " & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                    If errnr <> 0 Then
                        MsgBox(resp, MsgBoxStyle.Exclamation)
                        ExecuteCommand = errnr
                        Exit Function
                    End If

                    t.prog = 0
                End If


            ' Enters edit mode for the program in t.prog. With a password, the first send waits
            ' for 'Password:' with WSIGN set to ':', and the second sends the password and waits
            ' for '>>'. errnr is checked only after the last send.
            Case COMMAND_PROGRAM_EDITS
                If passwordP = False Then

                    Call t.SendCommandSync(COMMAND_PROGRAM_EDIT, "ed " & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ":" & CStr(t.prog) & ">>")
                Else

                    WSIGN = ":"
                    Call t.SendCommandSync(COMMAND_PROGRAM_EDIT, "ed " & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, "Password:")
                    WSIGN = ">"
                    Call t.SendCommandSync(COMMAND_PROGRAM_EDIT, nPass & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, ">>")
                End If

                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            ' Opens program Nr and enters its edit mode. On success the session sits at
            ' 'unit:Nr>>' and t.prog holds Nr.
            Case COMMAND_PROGRAM_OLD
                Call t.SendCommandSync(COMMAND_PROGRAM_OLD, "o " & CStr(Nr) & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ":" & CStr(Nr) & ">")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

                t.prog = Nr

                If passwordP = False Then
                    Call t.SendCommandSync(COMMAND_PROGRAM_EDIT, "ed " & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ":" & CStr(t.prog) & ">>")
                Else
                    WSIGN = ":"
                    Call t.SendCommandSync(COMMAND_PROGRAM_EDIT, "ed " & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, "Password:")
                    WSIGN = ">"
                    Call t.SendCommandSync(COMMAND_PROGRAM_EDIT, nPass & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, ">>")
                End If


                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            ' Leaves edit mode for program level. A failure is returned without a message box.
            Case COMMAND_QUIT_EDIT

                Call t.SendCommandSync(COMMAND_QUIT_EDIT, "q " & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ":" & CStr(t.prog) & ">", False, 1)
                If errnr <> 0 Then
                    ExecuteCommand = errnr
                    Exit Function
                End If

            Case COMMAND_SAVE_PROGRAM
                Call t.SendCommandSync(COMMAND_SAVE_PROGRAM, "sa " & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ":" & CStr(t.prog) & ">")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            ' Saves the open program under number Nr. The awaited prompt still carries the current
            ' t.prog.
            Case COMMAND_SAVE_PROGRAM_AS
                Call t.SendCommandSync(COMMAND_SAVE_PROGRAM, "sa " & CStr(Nr) & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ":" & CStr(t.prog) & ">")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            Case COMMAND_QUIT_PROGRAM
                Call t.SendCommandSync(COMMAND_QUIT_PROGRAM, "q " & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">", False, 1)
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            ' Sends nothing: the call only runs the connect and resynchronise steps above and
            ' returns their status.
            Case COMMAND_GET_LEVEL

            Case COMMAND_PROGRAM_PROPS
                Call t.SendCommandSync(COMMAND_PROGRAM_PROPS, strd, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ":" & CStr(t.prog) & ">>")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            ' This branch and COMMAND_BLOCK_END pass COMMAND_SAVE_PROGRAM to SendCommandSync
            ' instead of their own selector.
            Case COMMAND_LOAD_PROGRAM
                Call t.SendCommandSync(COMMAND_SAVE_PROGRAM, "loa " & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ":" & CStr(t.prog) & ">")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            ' Sends 'end' to leave a block. The reply must end in the program edit prompt
            ' 'unit:program>>'.
            Case COMMAND_BLOCK_END
                Call t.SendCommandSync(COMMAND_SAVE_PROGRAM, "end " & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ":" & CStr(t.prog) & ">>")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            ' strd is sent as given and must carry its own carriage returns. Nr is the block
            ' number shown in the awaited prompt 'unit:program:Nr>>'.
            Case COMMAND_EDIT_MODULE
                Call t.SendCommandSync(COMMAND_EDIT_MODULE, strd, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ":" & CStr(t.prog) & ":" & CStr(Nr) & ">>")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            Case COMMAND_EDIT_SETUP
                Call t.SendCommandSync(COMMAND_EDIT_SETUP, strd, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            ' Unlike COMMAND_EDIT_SETUP, this waits for any '>' rather than the unit prompt.
            Case COMMAND_EDIT_SETUPNET
                Call t.SendCommandSync(COMMAND_EDIT_SETUP, strd, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, ">")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            Case COMMAND_SDUMP
                Call t.SendCommandSync(COMMAND_SDUMP, strd, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                If errnr = 0 Then
                    Call DecodeSrecMem(retstr)
                Else
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            ' No command is sent in this branch. RetDataString takes retstr as this call left it:
            ' the version reply when the reconnect path ran, and Nothing otherwise.
            Case COMMAND_GETMESS
                If errnr = 0 Then
                    RetDataString = retstr
                Else
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            ' Reads pac Nr in three passes, for the kinds 'r', 'i' and 'l' in that order. A kind
            ' whose edit string comes out empty is skipped. A DecodeDataPac result other than 0
            ' aborts with 1.
            Case COMMAND_DATAPAC
                pac = obj
                str1 = pac.CreateEditStringData(Nr, "r")
                If str1 <> "" Then
                    Call t.SendCommandSync(cNr, str1, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                    If errnr = 0 Then
                        If DecodeDataPac(pac, Nr, "r", retstr, str1) <> 0 Then
                            MsgBox("Error in pac structure", MsgBoxStyle.Exclamation)
                            ExecuteCommand = 1
                            Exit Function
                        End If
                    Else
                        MsgBox(resp, MsgBoxStyle.Exclamation)
                        ExecuteCommand = errnr
                        Exit Function
                    End If
                End If

                str1 = pac.CreateEditStringData(Nr, "i")
                If str1 <> "" Then
                    Call t.SendCommandSync(cNr, str1, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                    If errnr = 0 Then
                        If DecodeDataPac(pac, Nr, "i", retstr, str1) <> 0 Then
                            MsgBox("Error in pac structure", MsgBoxStyle.Exclamation)
                            ExecuteCommand = 1
                            Exit Function
                        End If
                    Else
                        MsgBox(resp, MsgBoxStyle.Exclamation)
                        ExecuteCommand = errnr
                        Exit Function
                    End If
                End If

                str1 = pac.CreateEditStringData(Nr, "l")
                If str1 <> "" Then
                    Call t.SendCommandSync(cNr, str1, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                    If errnr = 0 Then
                        If DecodeDataPac(pac, Nr, "l", retstr, str1) <> 0 Then
                            MsgBox("Error in pac structure", MsgBoxStyle.Exclamation)
                            ExecuteCommand = 1
                            Exit Function
                        End If
                    Else
                        MsgBox(resp, MsgBoxStyle.Exclamation)
                        ExecuteCommand = errnr
                        Exit Function
                    End If
                End If

            ' Stop, run, unload and delete each send one line with Nr and wait for the unit
            ' prompt. They change no local state.
            Case COMMAND_PROGRAMSTOP
                Call t.SendCommandSync(COMMAND_PROGRAMSTOP, "stop " & CStr(Nr) & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            Case COMMAND_PROGRAMRUN
                Call t.SendCommandSync(COMMAND_PROGRAMRUN, "run " & CStr(Nr) & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            Case COMMAND_PROGRAMUNLOAD
                Call t.SendCommandSync(COMMAND_PROGRAMUNLOAD, "unload " & CStr(Nr) & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If


            ' Loads the program in t.prog from program level.
            Case COMMAND_PROGRAMLOAD
                Call t.SendCommandSync(COMMAND_PROGRAMLOAD, "load" & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ":" & CStr(t.prog) & ">")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            ' Opens program Nr like COMMAND_PROGRAM_OLD, but neither sets t.prog nor enters edit
            ' mode.
            Case COMMAND_OLD
                Call t.SendCommandSync(COMMAND_OLD, "o " & CStr(Nr) & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ":" & CStr(Nr) & ">")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            Case COMMAND_PROGRAMDELETE
                Call t.SendCommandSync(COMMAND_PROGRAMDELETE, "delete " & CStr(Nr) & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If


            Case COMMAND_STARTLOAD_ALL

                ' Nr 0 loads every file, answering the confirmation with 'yes' in the same send;
                ' any other Nr loads only that file. The reply ends at '?'. Controller type 7
                ' waits 7 and sets CheckForConnection; other types wait 20 for all files or 6 for
                ' one.
                If Nr = 0 Then
                    WSIGN = "?"

                    If t.Controller_type = 7 Then
                        t.WaitTime = 7
                        t.CheckForConnection = True
                    Else
                        t.WaitTime = 20
                    End If

                    Call t.SendCommandSync(COMMAND_STARTLOAD_ALL, "fload 1 *" & vbCr & "yes" & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, "?")

                Else
                    t.WaitTime = 5

                    If t.Controller_type = 7 Then
                        t.CheckForConnection = True
                        t.WaitTime = 7
                    Else
                        t.WaitTime = 6
                    End If

                    WSIGN = "?"
                    Call t.SendCommandSync(COMMAND_STARTLOAD_ALL, "fload 1 " & CStr(Nr) & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, "?")

                End If

                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            Case COMMAND_STARTLOAD_FILE

                ' strd is the complete load command line. Wait times follow the single-file case
                ' above.
                t.WaitTime = 5
                If t.Controller_type = 7 Then
                    t.CheckForConnection = True
                    t.WaitTime = 7
                Else
                    t.WaitTime = 6
                End If
                WSIGN = "?"
                Call t.SendCommandSync(COMMAND_STARTLOAD_FILE, strd & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, "?")

                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            Case COMMAND_LOAD
                ' strd is the data stream to send. This call passes level 600, True, Nothing and
                ' 3000, where COMMAND_LOAD_FAST passes only 600 and True.
                Call t.SendCommandSync(COMMAND_LOAD, strd, 600, errnr, resp, retstr, owner, CStr(t.Unit) & ">", True, Nothing, 3000)
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If


            Case COMMAND_LOAD_FAST

                Call t.SendCommandSync(COMMAND_LOAD_FAST, strd, 600, errnr, resp, retstr, owner, CStr(t.Unit) & ">", True)
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            Case COMMAND_CLEAR
                WSIGN = ""
                t.WaitTime = 7
                ' Sends 'clear' and its 'yes' confirmation together, with no prompt text to wait
                ' for.
                Call t.SendCommandSync(COMMAND_CLEAR, "clear " & vbCr & "yes" & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, "", True)
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If


            Case COMMAND_SPACE
                Call t.SendCommandSync(COMMAND_SPACE, "space " & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

                ' Reached only on success; DecodeSpace2 parses the reply into MCMEM.
                Call DecodeSpace2(retstr, t)

            Case COMMAND_CPU
                Call t.SendCommandSync(COMMAND_CPU, "cpu " & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

                ' Reached only on success; DecodeCpu parses the reply into MCCPU.
                Call DecodeCpu(retstr, t)

            Case COMMAND_CONFIGMEM
                Call t.SendCommandSync(COMMAND_CONFIGMEM, strd, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                If errnr = 0 Then
                Else
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            Case COMMAND_MESS
                Call t.SendCommandSync(COMMAND_MESS, "queue" & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If
                Call DecodeSysMess(retstr)

            Case COMMAND_BACKUP
                Call t.SendCommandSync(COMMAND_BACKUP, "backup " & CStr(Nr) & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If


            Case COMMAND_RESTORE
                t.WaitTime = 7
                ' The awaited text is the unit number alone, with no '>', so unit 12 waits for
                ' '12'. The 'yes' confirmation goes out in the same send.
                Call t.SendCommandSync(COMMAND_RESTORE, "restore " & CStr(Nr) & vbCr & "yes" & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & "", True)
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

      
            Case COMMAND_GETDATE

                Call t.SendCommandSync(COMMAND_GETDATE, "date" & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                Else
                    ' On success, DecodeDate fills CurrentUnit.SystemData.
                    Call DecodeDate(retstr, t, CurrentUnit)
                End If

            Case COMMAND_SEQERR_ACK
                ' Sends an empty line and then 'end', waiting for the program edit prompt. A
                ' failure is returned without a message box.
                Call t.SendCommandSync(COMMAND_SEQERR_ACK, vbCr & "end" & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ":" & CStr(t.prog) & ">>")
                If errnr <> 0 Then
                    ExecuteCommand = errnr
                    Exit Function
                End If


            Case COMMAND_ABORT

                ' Sends 'abort' twice in one send. A failure is returned without a message box.
                Call t.SendCommandSync(COMMAND_ABORT, "abort" & vbCr & "abort" & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                If errnr = 0 Then
                    readStr = 1

                Else
                    ExecuteCommand = errnr
                    Exit Function
                End If

            Case COMMAND_EDIT_BLOCK
                Call t.SendCommandSync(COMMAND_EDIT_BLOCK, strd, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ":" & CStr(t.prog) & ">>")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            Case COMMAND_BREAK
                ' Sends Ctrl-C and waits for any '>'. errnr is not checked here, but it is still
                ' returned at the end.
                Call t.SendCommandSync(COMMAND_BREAK, Chr(3) & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, ">")

            Case COMMAND_YES
                ' Waits for the text 's' after 'yes', with WSIGN set to match.
                WSIGN = "s"
                Call t.SendCommandSync(COMMAND_YES, "yes" & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, "s")

            Case COMMAND_COPY_MODULE
                ' The copy branches send strd at module, block or unit level respectively, and
                ' wait for that level's prompt.
                Call t.SendCommandSync(COMMAND_COPY_MODULE, strd, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ":" & CStr(t.prog) & ":" & CStr(Nr) & ">>")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            Case COMMAND_COPY_BLOCK
                Call t.SendCommandSync(COMMAND_COPY_BLOCK, strd, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ":" & CStr(t.prog) & ">>")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            Case COMMAND_COPY_PROGRAM
                Call t.SendCommandSync(COMMAND_COPY_PROGRAM, strd, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If

            Case COMMAND_UPLOAD
                ' Dumps all files with level -1 and passes the reply to SrecUpload.
                Call t.SendCommandSync(COMMAND_UPLOAD, "fdump 1 * " & SEND_DIRECT & vbCr, -1, errnr, resp, retstr, owner, CStr(t.Unit) & ">")

                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                Else
                    Call SrecUpload(retstr)
                End If


            Case COMMAND_UPLOAD_BAREA
                ' Dumps memory between BAREA_START and BAREA_END and decodes it with DecodeBArea.
                Call t.SendCommandSync(COMMAND_UPLOAD_BAREA, "sdump 1 " & BAREA_START & " " & BAREA_END & " " & SEND_DIRECT & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")

                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                Else
                    Call DecodeBArea(retstr)
                End If

            Case COMMAND_DOWNLOAD_BAREA
                t.WaitTime = 7
                ' The sload header and the data in strd go out in one send. The awaited prompt has
                ' spaces around '>', so unit 12 waits for '12 > '.
                Call t.SendCommandSync(COMMAND_DOWNLOAD_BAREA, "sload 1 " & BAREA_START & " " & BAREA_END & " " & SEND_DIRECT & vbCr & strd, 600, errnr, resp, retstr, owner, CStr(t.Unit) & " > ", True)

                If errnr <> 0 Then
                    MsgBox(resp, MsgBoxStyle.Exclamation)
                    ExecuteCommand = errnr
                    Exit Function
                End If


            Case COMMAND_FDIR
                If ONLINE Then
                    ' strd is both the path listed and the Folder handed to DecodefDir. The root
                    ' gets no '..' entry only when strd matches PYTHON_PATH exactly.
                    Call t.SendCommandSync(cNr, "fdir " & strd & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                    If errnr = 0 Then
                        DecodefDir(retstr, t, strd)
                    Else
                        MsgBox(resp, MsgBoxStyle.Exclamation)
                        ExecuteCommand = errnr
                        Exit Function
                    End If

                End If

            Case COMMAND_FDEL
                If ONLINE Then

                    ' CurrentUnit.FileDir is not changed here. It reflects a delete or a new
                    ' folder only after COMMAND_FDIR runs again.
                    Call t.SendCommandSync(cNr, "fdel " & strd & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                    If errnr = 0 Then

                    Else
                        MsgBox(resp, MsgBoxStyle.Exclamation)
                        ExecuteCommand = errnr
                        Exit Function
                    End If

                End If


            Case COMMAND_FMKDIR
                If ONLINE Then

                    Call t.SendCommandSync(cNr, "fmkdir " & strd & vbCr, LEVEL_NOTCERTAIN, errnr, resp, retstr, owner, CStr(t.Unit) & ">")
                    If errnr = 0 Then

                    Else
                        MsgBox(resp, MsgBoxStyle.Exclamation)
                        ExecuteCommand = errnr
                        Exit Function
                    End If

                End If
        End Select

        ' Branches that do not check errnr, such as COMMAND_BREAK and COMMAND_YES, still report it
        ' here.
        ExecuteCommand = errnr
    End Function

    Public Function ExecuteCommand2(ByRef cNr As Integer, ByRef t As TClient, ByRef owner As Form, ByVal Nr As Integer, Optional ByRef strd As String = "", Optional ByRef obj As Object = Nothing, Optional ByRef isLocked As Object = Nothing, Optional ByRef ForceConnect As Object = Nothing, Optional ByRef PasswordProt As Object = Nothing) As Integer
     
        Dim readStr As Integer

        Return readStr

    End Function


    ''' <summary>
    ''' Returns the position just after the first CR at or after pos. It returns 0 when there is no
    ''' CR or the CR is the last character. In 'ab' CR 'cd' from position 1 the CR is at 3, so the
    ''' result is 4. With CR LF endings the result points at the LF.
    ''' </summary>
    Public Function FindNextLine(ByVal str1 As String, ByVal pos As Integer) As Integer
        On Error Resume Next

        Dim maxLen As Integer
        Dim p1 As Integer
        Dim p2 As Integer

        maxLen = Len(str1)
        p1 = pos
        Do While p1 <= maxLen And p2 = 0
            If Mid(str1, p1, 1) = vbCr Then
                p2 = p1 + 1
            End If
            p1 = p1 + 1
        Loop

        If p2 > maxLen Then p2 = 0
        FindNextLine = p2
    End Function

    ''' <summary>
    ''' Runs the same scan as FindNextLine but writes the result back into pos. Callers treat 0 as
    ''' the end of the text.
    ''' </summary>
    Public Sub GetNextLine(ByVal str1 As String, ByRef pos As Integer)
        On Error Resume Next

        Dim maxLen As Integer
        Dim p1 As Integer
        Dim p2 As Integer

        maxLen = Len(str1)
        p1 = pos
        Do While p1 <= maxLen And p2 = 0
            If Mid(str1, p1, 1) = vbCr Then
                p2 = p1 + 1
            End If
            p1 = p1 + 1
        Loop

        If p2 > maxLen Then p2 = 0
        pos = p2
    End Sub

    ''' <summary>
    ''' Returns the text from pos up to, but not including, the next CR. Without a CR, the scan
    ''' stops at the last character and leaves it out, so 'abc' from position 1 gives 'ab'. A pos
    ''' beyond the end returns Nothing.
    ''' </summary>
    Public Function GetCurrentLine(ByVal str1 As String, ByVal pos As Integer) As String
        On Error Resume Next

        Dim maxLen As Integer
        Dim p1 As Integer
        Dim p2 As Integer

        maxLen = Len(str1)
        p1 = pos
        Do While p1 <= maxLen And p2 = 0
            If Mid(str1, p1, 1) = vbCr Or p1 = maxLen Then
                GetCurrentLine = Mid(str1, pos, p1 - pos)
                p2 = p1
            End If
            p1 = p1 + 1
        Loop
    End Function

    ''' <summary>
    ''' Sends COMMAND_GETMESS once, passing LEVEL_NOTCERTAIN as Nr, and then checks RetDataString
    ''' for 'no message present'. Nothing is sent inside the loop, so each of up to ten checks reads
    ''' the same text.
    ''' </summary>
    Public Sub GetMessages(ByRef t As TelnetConnection, ByRef owner As Form)
        On Error Resume Next

        Dim ret As Integer
        Dim count As Integer
        Dim done As Boolean

        ret = ExecuteCommand(COMMAND_GETMESS, t, owner, LEVEL_NOTCERTAIN, "")

        Do While ret = 0 And count < 10 And Not done
            count = count + 1
            If InStr(1, RetDataString, "no message present", CompareMethod.Text) <> 0 Then
                done = True
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Splits a line into its non-empty whitespace-separated tokens and stores them from index 1,
    ''' leaving b(0) empty, so UBound(b) equals the token count. Tabs, CR and LF count as spaces,
    ''' and runs of spaces produce no empty tokens: 'pc program  4' gives b(1) 'pc', b(2) 'program',
    ''' b(3) '4'. A blank line leaves only b(0), so reading b(1) or later fails.
    ''' </summary>
    Public Sub GetBuffer(ByRef b() As String, ByVal str1 As String)
        On Error Resume Next

        str1 = Replace(str1, vbTab, " ", 1, -1, CompareMethod.Text)
        str1 = Replace(str1, vbCr, " ", 1, -1, CompareMethod.Text)
        str1 = Replace(str1, vbLf, " ", 1, -1, CompareMethod.Text)

        Dim vect1 = Split(str1, " ", -1, CompareMethod.Text)
        Dim n As Integer = UBound(vect1) + 1

        ReDim b(n)

        Dim cnt As Integer
        Dim i As Integer
        Dim s As String

        For i = 0 To n - 1
            s = vect1(i)
            If Trim(s) <> "" Then
                cnt = cnt + 1
                b(cnt) = s
            End If
        Next i

        ReDim Preserve b(cnt)
    End Sub

#Region " Decode DumpAll "

  
#End Region

#Region " Decode Unit "

    ''' <summary>
    ''' Parses the reply to 'date' into u.SystemData.SystemDate and sets DateDefined. The text from
    ''' the first weekday abbreviation on is split on single spaces into weekday, month name, day,
    ''' time and year. A missing weekday, unknown month, day 0, or unreadable hour or minute leaves
    ''' DateDefined False.
    ''' </summary>
    Public Sub DecodeDate(ByVal str1 As String, ByRef t As TelnetConnection, ByRef u As cUnit)

        Dim pos As Integer
        Dim vdate(12) As String

        On Error Resume Next

        Dim str2 As String
        Dim vect1
        Dim n As Integer
        Dim mon As Integer
        Dim found As Boolean

        Dim day As Integer
        Dim year As Integer
        Dim hour As Integer
        Dim minute As Integer

        vdate(1) = "Mon"
        vdate(2) = "Tue"
        vdate(3) = "Wed"
        vdate(4) = "Thu"
        vdate(5) = "Fri"
        vdate(6) = "Sat"
        vdate(7) = "Sun"


        ' Weekdays are tried in order from Mon to Sun, ignoring case. The first found in that
        ' order wins, not the first in the text.
        For n = 1 To 7
            pos = InStr(1, str1, vdate(n), CompareMethod.Text)
            If pos <> 0 Then Exit For
        Next n

        If pos = 0 Then
            u.SystemData.DateDefined = False
            Exit Sub
        Else
            u.SystemData.DateDefined = True
        End If


        str2 = Mid(str1, pos)
        ' A doubled space creates an empty field and shifts the later fields. The empty day then
        ' fails conversion, day stays 0 and the date is rejected.
        vect1 = Split(str2, " ", -1, CompareMethod.Text)

        vdate(1) = "Jan"
        vdate(2) = "Feb"
        vdate(3) = "Mar"
        vdate(4) = "Apr"
        vdate(5) = "May"
        vdate(6) = "Jun"
        vdate(7) = "Jul"
        vdate(8) = "Aug"
        vdate(9) = "Sep"
        vdate(10) = "Oct"
        vdate(11) = "Nov"
        vdate(12) = "Dec"


        str2 = UCase(Trim(vect1(1)))
        found = False
        For mon = 1 To 12
            If str2 = UCase(vdate(mon)) Then
                found = True
                Exit For
            End If
        Next mon
        If found = False Then
            u.SystemData.DateDefined = False
            Exit Sub
        End If
        day = vect1(2)

        If day = 0 Then
            u.SystemData.DateDefined = False
            Exit Sub
        End If

        str2 = vect1(3)

        ' hour and minute start at -1 so that a failed conversion, skipped by Resume Next, can be
        ' detected. The time field is read as hh at characters 1-2 and mm at 4-5, so '14:07' gives
        ' 14 and 7.
        hour = -1
        hour = Mid(str2, 1, 2)
        If hour = -1 Then

            u.SystemData.DateDefined = False
            Exit Sub
        End If

        minute = -1
        minute = Mid(str2, 4, 2)
        If minute = -1 Then
            u.SystemData.DateDefined = False

            Exit Sub
        End If

        ' The year conversion has no such check; a failed conversion leaves year at 0.
        year = CInt(vect1(4))

        u.SystemData.DateDefined = True

        ' Date and time are combined by adding their OLE Automation day values, the time being a
        ' fraction of a day.
        u.SystemData.SystemDate = DateTime.FromOADate(DateSerial(year, mon, day).ToOADate + TimeSerial(hour, minute, 0).ToOADate)
        
    End Sub

    ''' <summary>
    ''' Writes the dump text to Bck.dat in the application folder, replacing any earlier file. It
    ''' then validates the file with SREC.CheckSrecFileCHS and reports the outcome only by message
    ''' box.
    ''' </summary>
    Public Sub DecodeDumpAll(ByVal str1 As String, ByRef t As TelnetConnection)

        On Error Resume Next

        Dim filenr As Short

        filenr = FreeFile()
        FileOpen(filenr, My.Application.Info.DirectoryPath & "\Bck.dat", OpenMode.Output)
        PrintLine(filenr, str1)
        FileClose(filenr)

        Dim ss As Integer

        ss = SREC.CheckSrecFileCHS(My.Application.Info.DirectoryPath & "\Bck.dat")

        If ss <> 0 Then
            MsgBox("WARNING ! Invalid S-Record file.", MsgBoxStyle.Exclamation)

        Else
            MsgBox("Backup performed correct.")
        End If

    End Sub

    ''' <summary>
    ''' Parses the S-record text into u.colFiles when it is not empty. It then always rebuilds the
    ''' unit's data with DecodeSRecords2, so an empty dump reprocesses what colFiles already holds.
    ''' </summary>
    Public Sub DecodeSRECProgram(ByVal str1 As String, ByRef u As cUnit)

        On Error Resume Next

        Dim ff As Integer

        If str1 <> "" Then
            SREC.DecodeSRECFile(str1, u.colFiles, "", ff, True)
        End If

        SREC.DecodeSRecords2(u)

    End Sub

#End Region

    ''' <summary>
    ''' Loads the records into u.colFiles, then returns at once if Ff is still 0 after
    ''' DecodeSRECFile. Otherwise it picks the decoder for file number Nr. Numbers not listed go to
    ''' SREC.DecodeSrecordSetup, and 1795 gets no further decoding.
    ''' </summary>
    Public Sub DecodeSRECSetupFile(ByVal str1 As String, ByRef u As cUnit, ByVal Nr As Integer)

        On Error Resume Next

        Dim Ff As Integer

        SREC.DecodeSRECFile(str1, u.colFiles, "", Ff, True)

        If Ff = 0 Then Return

        Select Case Nr

            Case 1539
                modPACS.DecodePacFile(u, Nr)

            Case 1616, 1617, 1618, 1619, 1620
                SREC.DecodeIOSetupFile(u, Nr)

            Case 1622
                SREC.DecodeSIOXSetupFile(u, Nr)

            Case 1570, 1623, 1624, 1625, 1626
                SREC.DecodeSystemSetupFile(u, Nr)

            Case 1632
                modSetup.DecodeMODBUSTCP(u, Nr)

            Case 1633
                modSetup.DecodeUCONF(u, Nr)

            Case 1792, 1793, 1794
                u.Modelica.DecodeBytes(u, Nr)

            Case 1795

            Case Else
                SREC.DecodeSrecordSetup(u, Nr)
        End Select

    End Sub

    ''' <summary>
    ''' Fetches file orgPath from the unit through COMMAND_SETUP_MODEL and returns its content in b.
    ''' The bytes come from the colFiles entry 'R1792' with the first byte dropped, so a 5-byte
    ''' ByteVect gives a 4-byte b holding elements 1 to 4. A one-byte vector gives an empty b and
    ''' still returns True. A failed command, missing entry or empty vector returns False.
    ''' </summary>
    Public Function DownLoadFileFromXC05(ByRef t As TelnetConnection, ByVal c As cUnit, ByRef owner As Form, ByVal orgPath As String, ByRef b() As Byte) As Boolean

        Dim ret As Long
        Dim fil As cFile

        ret = ExecuteCommand(COMMAND_SETUP_MODEL, t, owner, 1795, orgPath)
        If ret <> 0 Then Return False

        If c.colFiles.Contains("R1792") Then
            fil = c.colFiles("R1792")
        Else
            Return False
        End If

        If fil.ByteVect.Length < 1 Then Return False

        ReDim b(fil.ByteVect.Length - 2)
        Array.Copy(fil.ByteVect, 1, b, 0, fil.ByteVect.Length - 1)
        Return True

    End Function

    ''' <summary>
    ''' Performs the same fetch as DownLoadFileFromXC05, then writes the bytes to DestPath as text,
    ''' replacing any existing file. The bytes are decoded as UTF-8 first, so sequences that are not
    ''' valid UTF-8 are replaced rather than copied.
    ''' </summary>
    Public Function DownLoadFileFromXC05ToFile(ByRef t As TelnetConnection, ByVal c As cUnit, ByRef owner As Form, ByVal orgPath As String, ByVal DestPath As String) As Boolean

        Dim ret As Long
        Dim bytes() As Byte
        Dim fil As cFile

        ret = ExecuteCommand(COMMAND_SETUP_MODEL, t, owner, 1795, orgPath)
        If ret <> 0 Then Return False

        If c.colFiles.Contains("R1792") Then
            fil = c.colFiles("R1792")
        Else
            Return False
        End If

        If fil.ByteVect.Length < 1 Then Return False

        ReDim bytes(fil.ByteVect.Length - 2)
        Array.Copy(fil.ByteVect, 1, bytes, 0, fil.ByteVect.Length - 1)
        File.WriteAllText(DestPath, System.Text.Encoding.UTF8.GetString(bytes))
        Return True

    End Function

#End Region
   
End Module
