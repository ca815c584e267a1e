' Holds a table of known PC error message texts and scans a response string for them. InitErr must
' run before CheckErrs: it sizes the group array and calls InitPCERRS, which fills group PCERR
' with PCERR_NR texts at indices 1 to PCERR_NR. CheckErrs then searches the given group's texts
' within a string and returns the index of the longest one found.
Option Compare Text
Option Explicit On

Module modErr

    Public Const PCERR = 1
    ''' <summary>
    ''' Count of PC error texts; it also sizes the text array and is the index of the last text, so
    ''' adding a text means raising this value.
    ''' </summary>
    Public Const PCERR_NR = 45
    Public ErrTables As typERRTables
    'Error type for PC commands
    Public Structure typERRS
        Dim ID As Integer
        ''' <summary>
        ''' Number of texts in the group, used by CheckErrs as the upper bound of its scan.
        ''' </summary>
        Dim Number As Integer
        Dim ErrTexts() As String
    End Structure

    'Error type for all types of errors eg. PC, communication, DAN convert etc.
    Public Structure typERRTables
        ''' <summary>
        ''' Highest group index; Errs is sized to it, so slot 0 is left unused.
        ''' </summary>
        Dim Nr As Integer
        Dim Errs() As typERRS
    End Structure

    ''' <summary>
    ''' Returns the index of the longest matching text rather than the first, because some texts
    ''' contain others. For example, "Sequence error 20" matches both text 5 and text 20, and 20 is
    ''' returned. Equal-length matches keep the earlier index, so a duplicate such as "Illegal
    ''' command" at 10 and 31 gives 10. An empty DataString matches nothing and returns 0.
    ''' </summary>
    Function CheckErrs(ByRef ErrGroup As Integer, ByRef DataString As String) As Object
        ' Check if any of the errors in the pc error tables have occured

        On Error Resume Next

        ' Check if PC error occured

        Dim MaxLen As Object
        Dim ErrNr As Integer
        MaxLen = 0

        For ErrNr = 1 To ErrTables.Errs(ErrGroup).Number
            If InStr(1, DataString, ErrTables.Errs(ErrGroup).ErrTexts(ErrNr), CompareMethod.Text) Then

                If MaxLen <> 0 Then
                    ' The comparison is strict, which is what lets the earliest of equal-length
                    ' matches win.
                    If Len(ErrTables.Errs(ErrGroup).ErrTexts(ErrNr)) > Len(ErrTables.Errs(ErrGroup).ErrTexts(CInt(MaxLen))) Then
                        MaxLen = ErrNr
                    End If
                Else
                    MaxLen = ErrNr
                End If
            End If
        Next
        CheckErrs = MaxLen 'Zero means no error

    End Function

    Sub InitErr()

        On Error Resume Next

        ErrTables.Nr = 1 ' PC ERR
        ' ReDim without Preserve discards any existing groups, so calling InitErr again rebuilds
        ' the table from scratch.
        ReDim ErrTables.Errs(ErrTables.Nr)

        ' Special PC error types

        InitPCERRS()

    End Sub

    ''' <summary>
    ''' Error table for PC errors
    ''' </summary>
    Sub InitPCERRS()

        On Error Resume Next

        ErrTables.Errs(PCERR).Number = PCERR_NR
        ' ReDim gives indices 0 to Number; slot 0 is never filled, and CheckErrs starts its scan
        ' at 1.
        ReDim ErrTables.Errs(PCERR).ErrTexts(ErrTables.Errs(PCERR).Number)
        ErrTables.Errs(PCERR).ErrTexts(1) = "Work program doesn't exist" ' Both info and error
        ErrTables.Errs(PCERR).ErrTexts(2) = "No more free entries in executing directory"
        ErrTables.Errs(PCERR).ErrTexts(3) = "Compilation error"
        ErrTables.Errs(PCERR).ErrTexts(4) = "Syntax error in command"
        ErrTables.Errs(PCERR).ErrTexts(5) = "Sequence error"
        ErrTables.Errs(PCERR).ErrTexts(6) = "Module exists" 'Both info and error
        ErrTables.Errs(PCERR).ErrTexts(7) = "Module type not allowed"
        ErrTables.Errs(PCERR).ErrTexts(8) = "Module doesn't exist" ' Both info and error
        ErrTables.Errs(PCERR).ErrTexts(9) = "Lowest level"
        ErrTables.Errs(PCERR).ErrTexts(10) = "Illegal command"

        ErrTables.Errs(PCERR).ErrTexts(11) = "Program exists in eeprom"
        ErrTables.Errs(PCERR).ErrTexts(12) = "Work program exists" 'Both info and error
        ErrTables.Errs(PCERR).ErrTexts(13) = "Program doesn't exist in eeprom"
        ErrTables.Errs(PCERR).ErrTexts(14) = "No more space in work area"
        ErrTables.Errs(PCERR).ErrTexts(15) = "Executing program and program in eeprom not of same version"
        ErrTables.Errs(PCERR).ErrTexts(16) = "Executing program exists"
        ErrTables.Errs(PCERR).ErrTexts(17) = "No more space in eeprom"
        ErrTables.Errs(PCERR).ErrTexts(18) = "Executing program doesn't exist"
        ErrTables.Errs(PCERR).ErrTexts(19) = "Not defined working property"
        ErrTables.Errs(PCERR).ErrTexts(20) = "Sequence error 20" 'Warning
        ErrTables.Errs(PCERR).ErrTexts(21) = "Erroneous input wire"
        ' Text 23 begins with this text, so when a message contains text 23, CheckErrs returns 23.
        ErrTables.Errs(PCERR).ErrTexts(22) = "Erroneous expansion in input wire"
        ErrTables.Errs(PCERR).ErrTexts(23) = "Erroneous expansion in input wire, wired to a non-exp. output"
        ErrTables.Errs(PCERR).ErrTexts(24) = "Erroneous input wire, wired to an exp. output"
        ErrTables.Errs(PCERR).ErrTexts(25) = "Illegal command in this level"
        ErrTables.Errs(PCERR).ErrTexts(26) = "Syntax error in pac command"

        ErrTables.Errs(PCERR).ErrTexts(27) = "Pac exists" 'Both info and error
        ' Same text as entry 14, so a match always reports 14.
        ErrTables.Errs(PCERR).ErrTexts(28) = "No more space in work area"
        ErrTables.Errs(PCERR).ErrTexts(29) = "Pac doesn't exist"
        ErrTables.Errs(PCERR).ErrTexts(30) = "Pac doesn't exist" ' eeprom
        ErrTables.Errs(PCERR).ErrTexts(31) = "Illegal command"

        ErrTables.Errs(PCERR).ErrTexts(32) = "Pac doesn't exist" 'Unlocked
        ErrTables.Errs(PCERR).ErrTexts(33) = "Impossible error in pc_clconf"

        ErrTables.Errs(PCERR).ErrTexts(34) = "Error in verification"

        ErrTables.Errs(PCERR).ErrTexts(35) = "All previously saved programs will be overwritten and system cold started, continue?"
        ErrTables.Errs(PCERR).ErrTexts(36) = "Whole backup area is about to be overwritten, continue?"
        ErrTables.Errs(PCERR).ErrTexts(37) = "Too large program"

        ErrTables.Errs(PCERR).ErrTexts(38) = "Identities allowed: 1 to 255"
        ErrTables.Errs(PCERR).ErrTexts(39) = "Program not sorted"
        ErrTables.Errs(PCERR).ErrTexts(40) = "File written to eeprom" 'Both info and error

        ErrTables.Errs(PCERR).ErrTexts(41) = "Signal not found"
        ErrTables.Errs(PCERR).ErrTexts(42) = "Program changes not saved"
        ErrTables.Errs(PCERR).ErrTexts(43) = "Program protected"

        ErrTables.Errs(PCERR).ErrTexts(44) = "FFP to IEEE conversion failed"
        ' The last slot is indexed by the count constant so that it stays aligned with the array
        ' size.
        ErrTables.Errs(PCERR).ErrTexts(PCERR_NR) = "IEEE to FFP conversion failed"
    End Sub
End Module
