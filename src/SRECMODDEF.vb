Option Compare Text

''' <summary>
''' Module definitions read from Mod.def (ReadMod): which module types exist, their names, and the
''' inputs, outputs and parameters of each, plus the texts and byte helpers of the program binary.
''' </summary>
Friend Module SRECMODDEF

    ''' <summary>
    ''' Output names of one module type per data type, 1-based by output number (index 0 unused).
    ''' </summary>
    Public Structure typModTexts
        Public ROUT() As String
        Public IOUT() As String
        Public LOUT() As String
        Public TOUT() As String
    End Structure

    ''' <summary>
    ''' One module type: Code(i) is the dWire.SetDCode byte of wire i (16 * kind + data type, plus 128
    ''' when expandable) and Text(i) its name, in the order the module binary holds them.
    ''' </summary>
    Public Structure typModDef
        Public Defined As Boolean
        Public IsBlock As Boolean
        Public ModName As String
        Public Code() As Byte
        Public Text() As String
    End Structure

    Public ModDefs(255) As typModDef
    Public ModTexts(255) As typModTexts

    Private ReadOnly ClockTexts() As String = {"time_1", "time_2", "pulse_1", "pulse_2"}
    Private ReadOnly ModeTexts() As String = {"stopped", "running", "unloaded", "unsorted"}
    Private ReadOnly ProtectedTexts() As String = {"unprotected", "soft_1", "soft_2", "soft_3", "soft_4", "soft_5", "soft_6", "soft_7", "soft_8", "protected"}

    ''' <summary>
    ''' Loads the module definitions. One module type per line: "type name B|M wire wire ...", B for
    ''' a block (header) type. A wire is kind I/O/P (input, output, parameter), data type R/I/L/T,
    ''' an optional + for expandable, then ":" and its name, e.g. "IR+:in". Blank lines and lines
    ''' starting with ";" are skipped. The names also go to SREC.SigStr.
    ''' </summary>
    Public Sub ReadMod(ByVal FileName As String)
        Dim f() As String, i As Integer, t As Integer, w As String, code As Byte
        Dim defs(255) As typModDef, texts(255) As typModTexts
        For Each l As String In System.IO.File.ReadAllLines(FileName)
            f = l.Split(New Char() {" "c, vbTab}, StringSplitOptions.RemoveEmptyEntries)
            If f.Length < 3 OrElse f(0).StartsWith(";") Then Continue For
            t = CInt(f(0))
            defs(t).Defined = True
            defs(t).ModName = f(1)
            defs(t).IsBlock = (f(2) = "B")
            ReDim defs(t).Code(f.Length - 4)
            ReDim defs(t).Text(f.Length - 4)
            ReDim texts(t).ROUT(0) : ReDim texts(t).IOUT(0) : ReDim texts(t).LOUT(0) : ReDim texts(t).TOUT(0)
            For i = 3 To f.Length - 1
                w = f(i)
                code = 16 * ("IOP".IndexOf(Left(w, 1)) + 1) + "RILT".IndexOf(Mid(w, 2, 1)) + 1
                If Mid(w, 3, 1) = "+" Then code = code + 128
                defs(t).Code(i - 3) = code
                defs(t).Text(i - 3) = Mid(w, InStr(w, ":") + 1)
                If Left(w, 1) = "O" Then AddOutText(texts(t), Mid(w, 2, 1), defs(t).Text(i - 3))
            Next
            SigStr(t) = f(1)
        Next
        ModDefs = defs
        ModTexts = texts
    End Sub

    Private Sub AddOutText(ByRef mt As typModTexts, ByVal DataType As String, ByVal Text As String)
        Select Case DataType
            Case "R" : ReDim Preserve mt.ROUT(mt.ROUT.Length) : mt.ROUT(mt.ROUT.Length - 1) = Text
            Case "I" : ReDim Preserve mt.IOUT(mt.IOUT.Length) : mt.IOUT(mt.IOUT.Length - 1) = Text
            Case "L" : ReDim Preserve mt.LOUT(mt.LOUT.Length) : mt.LOUT(mt.LOUT.Length - 1) = Text
            Case "T" : ReDim Preserve mt.TOUT(mt.TOUT.Length) : mt.TOUT(mt.TOUT.Length - 1) = Text
        End Select
    End Sub

    ''' <summary>
    ''' Gives m a new wire list (m.c, dWire) from the definition of m.ModType and sets its name. A type
    ''' without a definition gets an empty list.
    ''' </summary>
    Public Sub GetModDef(ByRef m As cModule)
        Dim dw As dWire, i As Integer
        m.c = New Collection
        With ModDefs(m.ModType)
            If Not .Defined Then Exit Sub
            m.ModName = .ModName
            For i = 0 To UBound(.Code)
                dw = New dWire
                dw.SetDCode(.Code(i))
                dw.Text = .Text(i)
                m.c.Add(dw)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Name of a module type, "" when Mod.def does not define it. hdr tells whether it is a block type.
    ''' </summary>
    Public Function GetModName(ByVal ModType As Integer, ByRef hdr As Boolean) As String
        hdr = ModDefs(ModType).IsBlock
        Return ModDefs(ModType).ModName & ""
    End Function

    Public Function GetProgramClock(ByVal cltype As Byte) As String
        If cltype > UBound(ClockTexts) Then Return ""
        Return ClockTexts(cltype)
    End Function

    Public Function GetProgramMode(ByVal Mode As Byte) As String
        If Mode > UBound(ModeTexts) Then Return ""
        Return ModeTexts(Mode)
    End Function

    Public Function GetProgramProtected(ByVal ptype As Byte) As String
        If ptype > UBound(ProtectedTexts) Then Return ""
        Return ProtectedTexts(ptype)
    End Function

    ''' <summary>
    ''' 1 R, 2 I, 3 L, 4 T (the words modPACS.DecodePacImport reads back); other codes give "".
    ''' </summary>
    Public Function GetDataTypeText(ByVal DataType As Byte) As String
        Select Case DataType
            Case 1 To 4 : Return Mid("RILT", DataType, 1)
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Wire kind (dWire.mtype): 1 input, 2 output, 3 parameter.
    ''' </summary>
    Public Function GetTypeText(ByVal mtype As Short) As String
        Select Case mtype
            Case 1 : Return "Input"
            Case 2 : Return "Output"
            Case 3 : Return "Parameter"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Controller byte order (high byte first) to Short: &amp;HFF, &amp;HFE gives -2.
    ''' </summary>
    Public Function conv2pcShort(ByVal b1 As Byte, ByVal b2 As Byte) As Short
        Return BitConverter.ToInt16(New Byte() {b2, b1}, 0)
    End Function

    Public Function conv2pcUShort(ByVal b1 As Byte, ByVal b2 As Byte) As Integer
        Return b1 * 256 + b2
    End Function

    ''' <summary>
    ''' Four bytes in controller order (b1 highest) to Single: &amp;H3F, &amp;H80, 0, 0 gives 1.0.
    ''' </summary>
    Public Function conv2pcI(ByVal b1 As Byte, ByVal b2 As Byte, ByVal b3 As Byte, ByVal b4 As Byte) As Single
        Return BitConverter.ToSingle(New Byte() {b4, b3, b2, b1}, 0)
    End Function

    ''' <summary>
    ''' Writes the 8-byte program header at Counter, as SREC.DecodeSrecordData reads it: WPCHEAD,
    ''' version, byModDraw as the 2-byte size (high first), mode, priority, clock type, protection.
    ''' </summary>
    Public Sub SetPCHead(ByRef b() As Byte, ByRef Counter As Integer, ByVal byModDraw As Integer, ByVal version As Byte, ByVal Mode As Byte, ByVal prior As Byte, ByVal cltype As Byte, ByVal ptype As Byte)
        b(Counter) = WPCHEAD
        b(Counter + 1) = version
        b(Counter + 2) = (byModDraw \ 256) And 255
        b(Counter + 3) = byModDraw And 255
        b(Counter + 4) = Mode
        b(Counter + 5) = prior
        b(Counter + 6) = cltype
        b(Counter + 7) = ptype
        Counter = Counter + 8
    End Sub

    ''' <summary>
    ''' Writes a 2-byte level marker: WLEVELBEG when Down (one level deeper), else WLEVELEND.
    ''' </summary>
    Public Sub SetLevel(ByRef b() As Byte, ByRef Counter As Integer, ByVal Down As Boolean)
        If Down Then b(Counter) = WLEVELBEG Else b(Counter) = WLEVELEND
        b(Counter + 1) = 0
        Counter = Counter + 2
    End Sub

    ''' <summary>
    ''' Writes Value as 4 bytes at Pos in the machine's order, as modLog.SendLogCollection does.
    ''' </summary>
    Public Sub GetIntBytes(ByRef b() As Byte, ByVal Pos As Integer, ByVal Value As Integer)
        Array.Copy(BitConverter.GetBytes(Value), 0, b, Pos, 4)
    End Sub
End Module
