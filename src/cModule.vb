''' <summary>
''' A block (IsBlock, its modules in Modules keyed "ma" &amp; ModID) or a module of a function-diagram
''' program. c holds the module's wires as dWire objects in definition order (filled by
''' SRECMODDEF.GetModDef). Each input or parameter wire has its value or connection in
''' cWire_Renamed, an expandable wire has its ExpandNr expansions in cExpand instead. Wires are
''' named by kind (1 input, 2 output, 3 parameter), data type (1 real, 2 integer, 3 logical,
''' 4 text) and number Nr, counted from 1 among the wires of that kind and data type.
''' </summary>
Friend Class cModule
    Public ModID As Byte
    Public BlockID As Byte
    Public ProgID As Integer
    Public ModName As String
    Public ModType As Integer
    Public Size_Renamed As Integer
    Public IsBlock As Boolean
    Public IsNew As Boolean
    Public Changed As Boolean
    Public Selected As Boolean
    Public UpdateExpansions As Boolean
    Public NextMo As Byte
    Public Modules As Collection
    Public c As Collection
    Public Page As cPage
    Private SaveData() As Byte

    ''' <summary>
    ''' Empties the wire list before a definition is read into it.
    ''' </summary>
    Public Sub Clear()
        c = New Collection
    End Sub

    ''' <summary>
    ''' Writes the module record at b(Counter) and moves Counter past it, the way DecodeModule and
    ''' GetModuleFromSREC read it: a 10-byte header (86 module or 87 block, NextMo, ModType, ModID,
    ''' size of the whole record, 4 zero bytes), then per wire of c in order: WNUM and the count for
    ''' an expandable wire followed, for an input or parameter, by one entry per expansion; one
    ''' entry for any other input or parameter; nothing for an output. ByteOrder 0 writes the size
    ''' and the numbers high byte first (the unit's order), any other value low byte first.
    ''' </summary>
    Public Sub Compile(ByRef b() As Byte, ByRef Counter As Integer, ByVal ByteOrder As Integer)
        Dim dw As dWire, w As cWire
        Dim start As Integer = Counter
        b(Counter) = IIf(IsBlock, WMXC, WMX)
        b(Counter + 1) = NextMo
        b(Counter + 2) = ModType
        b(Counter + 3) = ModID
        For i As Integer = 4 To 9
            b(Counter + i) = 0
        Next
        Counter = Counter + 10
        For Each dw In c
            If dw.Expandable Then
                b(Counter) = WNUM
                b(Counter + 1) = dw.ExpandNr
                Counter = Counter + 2
                If dw.mtype <> 2 Then
                    For Each w In dw.cExpand
                        CompileWire(w, b, Counter, ByteOrder)
                    Next
                End If
            ElseIf dw.mtype <> 2 Then
                CompileWire(dw.cWire_Renamed, b, Counter, ByteOrder)
            End If
        Next
        Size_Renamed = Counter - start
        PutShort(b, start + 4, Size_Renamed, ByteOrder)
    End Sub

    ''' <summary>
    ''' A constant is written by the wire's data type (WFIXR, WFIXI, WFIXL, WTXT), a connection as
    ''' wwire/wxwire inside the module's block or wbwire/wxbwire to another block, the x forms when
    ''' it takes an expansion of the output. The loop variant adds WLOOP, inversion adds WInv.
    ''' Byte 1 of the sized entries is 0, so GetBytesM reads them 4 bytes short of their slot.
    ''' </summary>
    Private Sub CompileWire(ByVal w As cWire, ByRef b() As Byte, ByRef Counter As Integer, ByVal ByteOrder As Integer)
        Dim op As Integer, n As Integer, i As Integer
        If w.FixType = 1 Then
            Select Case w.DataType
                Case 1
                    Dim f() As Byte = BitConverter.GetBytes(CSng(w.Value))
                    b(Counter) = WFIXR
                    b(Counter + 1) = 0
                    For i = 0 To 3
                        If ByteOrder = 0 Then b(Counter + 2 + i) = f(3 - i) Else b(Counter + 2 + i) = f(i)
                    Next
                    n = 6
                Case 2
                    b(Counter) = WFIXI
                    b(Counter + 1) = 0
                    PutShort(b, Counter + 2, CShort(w.Value) And &HFFFF, ByteOrder)
                    n = 4
                Case 3
                    b(Counter) = WFIXL
                    b(Counter + 1) = 0
                    b(Counter + 2) = IIf(CBool(w.Value), 1, 0)
                    b(Counter + 3) = 0
                    n = 4
                Case Else
                    Dim s As String = CStr(w.Value)
                    b(Counter) = WTXT
                    For i = 1 To Len(s)
                        b(Counter + i) = Asc(Mid(s, i, 1))
                    Next
                    b(Counter + Len(s) + 1) = 0
                    n = Len(s) + 2
                    If n And 1 Then
                        b(Counter + n) = 0
                        n = n + 1
                    End If
            End Select
            op = b(Counter)
        Else
            b(Counter + 1) = 0
            b(Counter + 2) = w.ModuleID
            b(Counter + 3) = w.Number
            If w.BlID = BlockID Then
                If w.ExpNumber > 0 Then
                    op = wxwire
                    b(Counter + 4) = w.ExpNumber
                    b(Counter + 5) = 0
                    n = 6
                Else
                    op = wwire
                    n = 4
                End If
            Else
                If w.ExpNumber > 0 Then op = wxbwire_c Else op = wbwire
                b(Counter + 4) = w.ExpNumber
                b(Counter + 5) = w.BlID
                n = 6
            End If
            If w.mLoop Then op = op + WLOOP
        End If
        If w.mInv Then op = op + WInv
        b(Counter) = op
        Counter = Counter + n
    End Sub

    Private Sub PutShort(ByRef b() As Byte, ByVal Pos As Integer, ByVal Value As Integer, ByVal ByteOrder As Integer)
        If ByteOrder = 0 Then
            b(Pos) = (Value >> 8) And &HFF
            b(Pos + 1) = Value And &HFF
        Else
            b(Pos) = Value And &HFF
            b(Pos + 1) = (Value >> 8) And &HFF
        End If
    End Sub

    ''' <summary>
    ''' Takes from the module's record what DecodeModule does not read: the next-module byte of the
    ''' header.
    ''' </summary>
    Public Sub SetByteString(ByRef b() As Byte)
        On Error Resume Next
        NextMo = b(1)
    End Sub

    ''' <summary>
    ''' Gives every input and parameter wire that is not expandable a constant with the default
    ''' value of its data type, as a new module has before anything is set.
    ''' </summary>
    Public Sub UpdateCwireNew()
        On Error Resume Next
        Dim dw As dWire
        For Each dw In c
            If dw.mtype <> 2 And Not dw.Expandable Then
                dw.cWire_Renamed = NewConstant(dw, dw.Text)
            End If
        Next
    End Sub

    Private Function NewConstant(ByVal dw As dWire, ByVal Text As String) As cWire
        Dim w As New cWire
        w.Text = Text
        w.mtype = dw.mtype
        w.DataType = dw.mDataType
        w.FixType = 1
        w.Value = DefaultValue(dw.mDataType)
        Return w
    End Function

    ''' <summary>
    ''' modMain.GetDefaultValue of the wire data type, which it takes as SRECCONST DT code.
    ''' </summary>
    Private Function DefaultValue(ByVal DataType As Integer) As Object
        Select Case DataType
            Case 1
                Return GetDefaultValue(DTFLOAT)
            Case 2
                Return GetDefaultValue(DTINT)
            Case 3
                Return GetDefaultValue(DTBOOL)
            Case Else
                Return GetDefaultValue(DTTEXT)
        End Select
    End Function

    ''' <summary>
    ''' The Nr-th wire of kind wtype and data type DataType, or Nothing.
    ''' </summary>
    Public Function GetDWire(ByVal wtype As Integer, ByVal DataType As Integer, ByVal Nr As Integer) As dWire
        Dim dw As dWire, k As Integer
        For Each dw In c
            If dw.mtype = wtype And dw.mDataType = DataType Then
                k = k + 1
                If k = Nr Then Return dw
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The wire end of GetDWire, or its expansion ExpNr when ExpNr is above 0.
    ''' </summary>
    Public Function GetWireF(ByVal wtype As Integer, ByVal DataType As Integer, ByVal Nr As Integer, ByVal ExpNr As Integer) As cWire
        On Error Resume Next
        Dim dw As dWire = GetDWire(wtype, DataType, Nr)
        If dw Is Nothing Then Return Nothing
        If ExpNr > 0 Then
            If ExpNr > dw.cExpand.Count Then Return Nothing
            Return dw.cExpand(ExpNr)
        End If
        Return dw.cWire_Renamed
    End Function

    Public Function GetExpandables() As Collection
        Dim dw As dWire
        GetExpandables = New Collection
        For Each dw In c
            If dw.Expandable Then GetExpandables.Add(dw)
        Next
    End Function

    ''' <summary>
    ''' Sets the expansion count of dw. Missing expansions are added as "text.i" (inputs and
    ''' parameters with the default constant), surplus ones are taken off the end and put in col.
    ''' </summary>
    Public Sub SetExpansions(ByRef dw As dWire, ByVal Count As Integer, ByRef col As Collection)
        On Error Resume Next
        Dim w As cWire, i As Integer
        Do While dw.cExpand.Count > Count
            col.Add(dw.cExpand(dw.cExpand.Count))
            dw.cExpand.Remove(dw.cExpand.Count)
        Loop
        For i = dw.cExpand.Count + 1 To Count
            If dw.mtype = 2 Then
                w = New cWire
                w.Text = dw.Text & "." & CStr(i)
                w.mtype = dw.mtype
                w.DataType = dw.mDataType
            Else
                w = NewConstant(dw, dw.Text & "." & CStr(i))
            End If
            dw.cExpand.Add(w)
        Next
        dw.ExpandNr = Count
    End Sub

    ''' <summary>
    ''' Sets wire (wtype, DataType, Nr, ExpNr) to a constant; Value is converted to the wire's data
    ''' type ("0.02", "1", 10 ...). An output or a missing wire is left alone.
    ''' </summary>
    Public Sub SetValueRaw(ByVal wtype As Integer, ByVal DataType As Integer, ByVal Nr As Integer, ByVal ExpNr As Integer, ByVal Value As Object)
        On Error Resume Next
        Dim w As cWire = GetWireF(wtype, DataType, Nr, ExpNr)
        If w Is Nothing Then Exit Sub
        w.Value = ConvertValue(w.DataType, Value)
        w.FixType = 1
    End Sub

    ''' <summary>
    ''' Sets the value typed in the FD editor. WireNr counts the value rows of kind wtype in wire
    ''' order, an expandable wire giving one row per expansion.
    ''' </summary>
    Public Sub SetValueWire(ByVal wtype As Integer, ByVal WireNr As Integer, ByVal Value As String)
        On Error Resume Next
        Dim dw As dWire, w As cWire, k As Integer
        For Each dw In c
            If dw.mtype = wtype Then
                If dw.Expandable Then
                    For Each w In dw.cExpand
                        k = k + 1
                        If k = WireNr Then Exit For
                    Next
                Else
                    w = dw.cWire_Renamed
                    k = k + 1
                End If
                If k >= WireNr Then Exit For
            End If
        Next
        If k <> WireNr Or w Is Nothing Then Exit Sub
        w.Value = ConvertValue(w.DataType, Value)
        w.FixType = 1
        Changed = True
    End Sub

    Private Function ConvertValue(ByVal DataType As Integer, ByVal Value As Object) As Object
        Select Case DataType
            Case 1
                If TypeOf Value Is String Then Return CSng(Val(Value))
                Return CSng(Value)
            Case 2
                If TypeOf Value Is String Then Return CShort(Val(Value))
                Return CShort(Value)
            Case 3
                If TypeOf Value Is Boolean Then Return Value
                If TypeOf Value Is String Then Return Val(Value) <> 0
                Return CInt(Value) <> 0
            Case Else
                Return CStr(Value)
        End Select
    End Function

    ''' <summary>
    ''' The value of a constant as text: reals with a point, logicals as 1 or 0.
    ''' </summary>
    Private Function ValueText(ByVal w As cWire) As String
        Select Case w.DataType
            Case 1
                Return CSng(w.Value).ToString(Globalization.CultureInfo.InvariantCulture)
            Case 3
                Return IIf(CBool(w.Value), "1", "0")
            Case Else
                Return CStr(w.Value)
        End Select
    End Function

    ''' <summary>
    ''' A constant as ValueText, a connection as "connect &lt;block&gt; &lt;module&gt; &lt;output&gt;[.&lt;expansion&gt;]"
    ''' with " inv" and " loop" when set.
    ''' </summary>
    Private Function WireText(ByVal w As cWire) As String
        If w.FixType = 1 Then Return ValueText(w)
        WireText = "connect " & w.BlID & " " & w.ModuleID & " " & w.Number
        If w.ExpNumber > 0 Then WireText = WireText & "." & w.ExpNumber
        If w.mInv Then WireText = WireText & " inv"
        If w.mLoop Then WireText = WireText & " loop"
    End Function

    Public Function GetModuleText(ByVal wtype As Integer, ByVal DataType As Integer, ByVal Nr As Integer, ByVal ExpNr As Integer) As String
        On Error Resume Next
        GetModuleText = ""
        If ExpNr > 0 Then
            GetModuleText = GetWireF(wtype, DataType, Nr, ExpNr).Text
        Else
            GetModuleText = GetDWire(wtype, DataType, Nr).Text
        End If
    End Function

    ''' <summary>
    ''' The constant of the wire as text; "" for a connection, an output or a missing wire.
    ''' </summary>
    Public Function GetModuleValue(ByVal wtype As Integer, ByVal DataType As Integer, ByVal Nr As Integer, ByVal ExpNr As Integer) As String
        On Error Resume Next
        GetModuleValue = ""
        Dim w As cWire = GetWireF(wtype, DataType, Nr, ExpNr)
        If w Is Nothing Then Exit Function
        If w.FixType = 1 Then GetModuleValue = ValueText(w)
    End Function

    ''' <summary>
    ''' As GetModuleText, but an expansion of a Modelica module's wire is named by the model's
    ''' reference of the same direction and data type (the ExpNr-th of them).
    ''' </summary>
    Public Function GetWireText(ByVal wtype As Integer, ByVal DataType As Integer, ByVal Nr As Integer, ByVal ExpNr As Integer, ByVal m As cModel) As String
        On Error Resume Next
        If Not m Is Nothing And ExpNr > 0 Then
            Dim v As cModelVar, k As Integer
            For Each v In m.colrefs
                If v.CasTypeRef = wtype And v.DataType = DataType - 1 Then
                    k = k + 1
                    If k = ExpNr Then Return v.TagName
                End If
            Next
        End If
        Return GetModuleText(wtype, DataType, Nr, ExpNr)
    End Function

    ''' <summary>
    ''' Me and, for a block, its modules.
    ''' </summary>
    Private Function WithModules() As Collection
        Dim m As cModule
        WithModules = New Collection
        WithModules.Add(Me)
        If IsBlock And Not Modules Is Nothing Then
            For Each m In Modules
                WithModules.Add(m)
            Next
        End If
    End Function

    ''' <summary>
    ''' The input and parameter wire ends, expansions included.
    ''' </summary>
    Private Function InWires() As Collection
        Dim dw As dWire, w As cWire
        InWires = New Collection
        For Each dw In c
            If dw.mtype <> 2 Then
                If dw.Expandable Then
                    For Each w In dw.cExpand
                        InWires.Add(w)
                    Next
                ElseIf Not dw.cWire_Renamed Is Nothing Then
                    InWires.Add(dw.cWire_Renamed)
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' True when w is connected to an output of m (ModuleID 0 names a block).
    ''' </summary>
    Private Function IsConnectedTo(ByVal w As cWire, ByVal m As cModule) As Boolean
        If w.FixType <> 0 Or w.BlID <> m.BlockID Then Return False
        If m.IsBlock Then Return w.ModuleID = 0
        Return w.ModuleID = m.ModID
    End Function

    ''' <summary>
    ''' Adds to col each module (of a block: the block and its modules) other than m that has a
    ''' wire connected to m.
    ''' </summary>
    Public Sub GetConnectedToMod(ByRef m As cModule, ByRef col As Collection)
        On Error Resume Next
        Dim x As cModule, w As cWire
        For Each x In WithModules()
            If Not x Is m Then
                For Each w In x.InWires()
                    If IsConnectedTo(w, m) Then
                        col.Add(x)
                        Exit For
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds a cWireData to col for each wire (of a block: of the block and its modules) fed by
    ''' output lSigID, expansion lExpNr, of data type lDataType of module lModID in block lBlID.
    ''' </summary>
    Public Sub GetForwardRefs(ByVal lBlID As Integer, ByVal lModID As Integer, ByVal lSigID As Integer, ByVal lExpNr As Integer, ByVal lDataType As Integer, ByRef col As Collection)
        On Error Resume Next
        Dim x As cModule, w As cWire, d As cWireData
        For Each x In WithModules()
            For Each w In x.InWires()
                If w.FixType = 0 And w.BlID = lBlID And w.ModuleID = lModID And w.Number = lSigID And w.ExpNumber = lExpNr And w.DataType = lDataType Then
                    d = New cWireData
                    d.blID = x.BlockID
                    If Not x.IsBlock Then d.ModID = x.ModID
                    d.NameText = UCase(x.ModName) & "." & UCase(w.Text)
                    col.Add(d)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' After m's expansion counts changed: a wire of this module taking an expansion of m that no
    ''' longer exists becomes the default constant. True when a wire was changed so.
    ''' </summary>
    Public Function CheckInConn(ByRef m As cModule, ByVal b As Boolean) As Boolean
        On Error Resume Next
        Dim w As cWire, dw As dWire
        For Each w In InWires()
            If IsConnectedTo(w, m) And w.ExpNumber > 0 Then
                dw = Nothing
                dw = m.GetDWire(2, w.DataType, w.Number)
                If dw Is Nothing OrElse w.ExpNumber > dw.ExpandNr Then
                    w.FixType = 1
                    w.Value = DefaultValue(w.DataType)
                    w.BlID = 0
                    w.ModuleID = 0
                    w.Number = 0
                    w.ExpNumber = 0
                    w.mInv = False
                    w.mLoop = False
                    CheckInConn = True
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' False, after a message, when a text constant is longer than the 40 characters a WTXT entry
    ''' holds (WProps slot 12).
    ''' </summary>
    Public Function CheckModuleData(ByVal Title As String) As Boolean
        Dim w As cWire
        For Each w In InWires()
            If w.FixType = 1 And w.DataType = 4 Then
                If Len(CStr(w.Value)) > 40 Then
                    MsgBox(Title & ": " & UCase(w.Text) & " holds more than 40 characters.", MsgBoxStyle.Exclamation)
                    Return False
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Keeps the module's wires as its compiled record, for LoadModule.
    ''' </summary>
    Public Sub SaveModule()
        On Error Resume Next
        Dim n As Integer
        ReDim SaveData(100000)
        Compile(SaveData, n, 0)
        ReDim Preserve SaveData(n - 1)
    End Sub

    ''' <summary>
    ''' Rebuilds the wires from the record SaveModule kept.
    ''' </summary>
    Public Sub LoadModule()
        On Error Resume Next
        If SaveData Is Nothing Then Exit Sub
        Clear()
        GetModDef(Me)
        DecodeModule(SaveData, Me)
    End Sub

    ''' <summary>
    ''' The unit's edit text: "new &lt;type&gt; &lt;id&gt;" or, for an existing one, "old &lt;id&gt;", then one
    ''' line per entry of the compiled record: the count of an expandable wire, a constant, or a
    ''' connection (see WireText). Lines end with CR.
    ''' </summary>
    Public Function CreateEditString(ByVal Old As Boolean) As String
        On Error Resume Next
        Dim r As String = vbCr
        Dim dw As dWire, w As cWire, s As String
        If Old Then
            s = "old " & ModID & r
        Else
            s = "new " & ModName & " " & ModID & r
        End If
        For Each dw In c
            If dw.Expandable Then
                s = s & dw.ExpandNr & r
                If dw.mtype <> 2 Then
                    For Each w In dw.cExpand
                        s = s & WireText(w) & r
                    Next
                End If
            ElseIf dw.mtype <> 2 Then
                s = s & WireText(dw.cWire_Renamed) & r
            End If
        Next
        Return s
    End Function

    ''' <summary>
    ''' FirstDoc entry of a block: its list lines and those of its modules in strList, its page and
    ''' its module pages (MODS_PER_PAGE modules each) in strPages.
    ''' </summary>
    Public Sub CreateFirstDoc(ByRef strList As String, ByRef strPages As String, ByVal cu As cUnit)
        On Error Resume Next
        Dim m As cModule, k As Integer
        strList = strList & FirstDocList()
        strPages = strPages & "PA" & CR
        CreateFirstDocPage(strPages, cu)
        If Modules Is Nothing Then Exit Sub
        For Each m In Modules
            strList = strList & m.FirstDocList()
            If k Mod MODS_PER_PAGE = 0 Then strPages = strPages & "PA" & CR
            m.CreateFirstDocPage(strPages, cu)
            k = k + 1
        Next
    End Sub

    Private Function FirstDocList() As String
        Dim dw As dWire, w As cWire, s As String
        If IsBlock Then s = "BL " & BlockID & CR Else s = "MO " & ModID & CR
        s = s & "TY TYPE " & UCase(ModName) & CR
        s = s & "NE NEXT " & NextMo & CR
        For Each dw In c
            If dw.Expandable Then s = s & "EX " & UCase(dw.Text) & " " & dw.ExpandNr & CR
        Next
        For Each w In InWires()
            s = s & "WI " & UCase(w.Text) & " " & UCase(WireText(w)) & CR
        Next
        Return s
    End Function

    ''' <summary>
    ''' The lines of the module on a FirstDoc page: its description, if any, and "BL &lt;block&gt;" or
    ''' "MO &lt;module&gt;".
    ''' </summary>
    Public Sub CreateFirstDocPage(ByRef strPages As String, ByVal cu As cUnit)
        On Error Resume Next
        Dim desc As String
        If IsBlock Then
            desc = GetObjectDescription(ProgID, BlockID, 0, 0, 0, 0, cu)
        Else
            desc = GetObjectDescription(ProgID, BlockID, ModID, 0, 0, 0, cu)
        End If
        If desc <> "" Then strPages = strPages & "FU " & desc & CR
        If IsBlock Then
            strPages = strPages & "BL " & BlockID & CR
        Else
            strPages = strPages & "MO " & ModID & CR
        End If
    End Sub

    Public Sub New()
        c = New Collection
    End Sub
End Class
