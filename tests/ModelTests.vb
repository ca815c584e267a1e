Imports System.IO

''' <summary>
''' Builds a small program, compiles it, and checks that decoding and recompiling give the same
''' bytes, and how expansions and wire values behave.
''' </summary>
Public Class ModelTests

    Private Shared Function NewModule(ByVal ModType As Integer, ByVal BlockID As Byte, ByVal ModID As Byte) As cModule
        Dim m As New cModule
        m.ModType = ModType
        GetModDef(m)
        ' The wires come from GetModDef first; the block and module ids are set only after
        ' UpdateCwireNew.
        m.UpdateCwireNew()
        m.BlockID = BlockID
        m.ModID = ModID
        Return m
    End Function

    Private Shared Function Connect(ByVal w As cWire, ByVal BlID As Byte, ByVal ModuleID As Byte, ByVal Number As Byte, ByVal ExpNumber As Byte) As cWire
        ' FixType 0 makes the wire a connection to output Number, expansion ExpNumber, of module
        ' ModuleID in block BlID; once that connection is cut, the wire shows FixType 1 with a
        ' fixed value.
        w.FixType = 0
        w.BlID = BlID
        w.ModuleID = ModuleID
        w.Number = Number
        w.ExpNumber = ExpNumber
        Return w
    End Function

    Private Shared Sub LoadDefinitions()
        InitWprops()
        ReadMod(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Mod.def"))
    End Sub

    ' Two cycle blocks; block 1 holds lpar (22), sr_ (18), sum (23), plt (75) and idiv (28),
    ' block 2 an and_ (16) fed from block 1.
    Private Shared Function SampleProgram() As cProgram
        Dim p As New cProgram
        ' nr 5 is the number under which the program is written and then found again as "pa5".
        p.nr = 5
        p.version = 1
        p.prior = 3
        For bl As Byte = 1 To 2
            Dim b As cModule = NewModule(9, bl, bl)
            b.IsBlock = True
            b.Modules = New Collection
            ' InsertBlock stores the blocks under "b1" and the block id, hence "b11" and "b12"
            ' below.
            p.InsertBlock(b)
        Next
        Dim b1 As cModule = p.Blocks("b11"), b2 As cModule = p.Blocks("b12")
        b1.SetValueRaw(1, 3, 1, 0, "1")
        b1.SetValueRaw(3, 2, 1, 0, 100)
        Connect(b2.GetWireF(1, 3, 1, 0), 1, 2, 1, 0).mInv = True

        Dim lpar As cModule = NewModule(22, 1, 1)
        ' The wire needs 3 expansions before values can be set on expansions 1 and 3.
        lpar.SetExpansions(lpar.GetDWire(3, 3, 1), 3, New Collection)
        lpar.SetValueRaw(3, 3, 1, 1, "1")
        lpar.SetValueRaw(3, 3, 1, 3, 1)
        lpar.SetExpansions(lpar.GetDWire(2, 3, 1), 3, New Collection)
        lpar.NextMo = 2
        Dim sr As cModule = NewModule(18, 1, 2)
        Connect(sr.GetWireF(1, 3, 1, 0), 1, 1, 1, 2)
        Connect(sr.GetWireF(1, 3, 2, 0), 1, 2, 1, 0).mLoop = True
        Dim sum As cModule = NewModule(23, 1, 3)
        sum.SetExpansions(sum.GetDWire(1, 1, 1), 2, New Collection)
        sum.SetValueRaw(1, 1, 1, 1, "1.5")
        sum.SetValueRaw(1, 1, 1, 2, "-2.25")
        Dim plt As cModule = NewModule(75, 1, 4)
        Connect(plt.GetWireF(1, 3, 1, 0), 1, 2, 1, 0).mInv = True
        plt.SetValueRaw(3, 4, 1, 0, "ABC")
        Dim idiv As cModule = NewModule(28, 1, 5)
        idiv.SetValueRaw(1, 2, 1, 0, -2)
        idiv.SetValueRaw(1, 2, 2, 0, "7")
        Dim and2 As cModule = NewModule(16, 2, 1)
        and2.SetExpansions(and2.GetDWire(1, 3, 1), 2, New Collection)
        Connect(and2.GetWireF(1, 3, 1, 1), 1, 1, 1, 3)
        Connect(and2.GetWireF(1, 3, 1, 2), 1, 2, 1, 0).mLoop = True
        For Each m As cModule In {lpar, sr, sum, plt, idiv, and2}
            ' Each module goes into its block's Modules under "ma" and its ModID, the keys the
            ' assertions use.
            CType(p.Blocks("b1" & m.BlockID), cModule).Modules.Add(m, "ma" & m.ModID)
        Next
        Return p
    End Function

    Private Shared Function CompileProgram(ByVal p As cProgram) As Byte()
        ' From index 1: CreateSrecords and the decoder leave index 0 out.
        Dim b(100000) As Byte, n As Integer = 1
        p.Compile(0, b, n)
        ReDim Preserve b(n - 1)
        Return b
    End Function

    <Fact>
    Public Sub ProgramDecodedFromSRecordsCompilesToTheSameBytes()
        LoadDefinitions()
        Dim b() As Byte = CompileProgram(SampleProgram())
        Dim s As String = ""
        SREC.CreateSrecords(b, s, 5, 0, True, True)
        Dim f As String = Path.GetTempFileName()
        File.WriteAllText(f, s & "END" & vbCrLf)
        Dim col As New Collection
        SREC.DecodeFile(f, col, True)
        Dim d As cProgram = col("pa5")

        ' The decoded program must compile byte for byte to the same array.
        Assert.Equal(b, CompileProgram(d))
        Dim b1 As cModule = d.Blocks("b11")
        Assert.Equal(-2.25F, CType(b1.Modules("ma3"), cModule).GetWireF(1, 1, 1, 2).Value)
        Assert.Equal("ABC", CType(b1.Modules("ma4"), cModule).GetModuleValue(3, 4, 1, 0))
        Assert.Equal(CShort(-2), CType(b1.Modules("ma5"), cModule).GetWireF(1, 2, 1, 0).Value)
        Assert.Equal(CByte(2), CType(b1.Modules("ma1"), cModule).NextMo)
        Dim w As cWire = CType(d.Blocks("b12"), cModule).GetWireF(1, 3, 1, 0)
        Assert.Equal({1, 2, 1, 0}, {w.BlID, w.ModuleID, w.Number, w.FixType})
        Assert.True(w.mInv)
        w = CType(CType(d.Blocks("b12"), cModule).Modules("ma1"), cModule).GetWireF(1, 3, 1, 1)
        Assert.Equal({1, 1, 1, 3}, {w.BlID, w.ModuleID, w.Number, w.ExpNumber})
        ' DecodeSortingOrder reads the next-module links again from the same bytes.
        CType(b1.Modules("ma1"), cModule).NextMo = 0
        DecodeSortingOrder(b, d, 0)
        Assert.Equal(CByte(2), CType(b1.Modules("ma1"), cModule).NextMo)

        ' InitDefMods/GetNewMB: a module compiled low byte first is read back as a template (its
        ' wires; the header's next-module byte is not read there).
        For Each m As cModule In b1.Modules
            ' The next-module link is cleared because the template read does not restore it, and
            ' the two compiles would differ.
            m.NextMo = 0
            Dim t(1000) As Byte, k As Integer = 0
            ' Here writing starts at index 0, and the template read starts there too.
            m.Compile(t, k, 1)
            ReDim Preserve t(k - 1)
            Dim copy As cModule = GetModuleFromSREC(t, 0, 5, 1, Nothing, 1)
            Dim t2(1000) As Byte, k2 As Integer = 0
            copy.Compile(t2, k2, 1)
            ReDim Preserve t2(k2 - 1)
            Assert.Equal(t, t2)
        Next
    End Sub

    <Fact>
    Public Sub ExpansionsFollowTheirCountAndCutConnectionsToRemovedOnes()
        LoadDefinitions()
        Dim src As cModule = NewModule(22, 1, 1)
        Dim dst As cModule = NewModule(18, 1, 2)
        Dim blk As cModule = NewModule(9, 1, 1)
        blk.IsBlock = True
        blk.Modules = New Collection
        blk.Modules.Add(src, "ma1")
        blk.Modules.Add(dst, "ma2")
        Dim outs As dWire = src.GetDWire(2, 3, 1), removed As New Collection
        ' With 3 expansions the third output is named "out.3".
        src.SetExpansions(outs, 3, removed)
        Assert.Equal("out.3", src.GetModuleText(2, 3, 1, 3))
        ' dst input 1 is fed from out.3 and input 2 from out.1, both on src.
        Connect(dst.GetWireF(1, 3, 1, 0), 1, 1, 1, 3)
        Connect(dst.GetWireF(1, 3, 2, 0), 1, 1, 1, 1)
        Dim connected As New Collection
        blk.GetConnectedToMod(src, connected)
        Assert.Same(dst, connected(1))
        Assert.Equal(1, connected.Count)

        ' Cutting to 2 expansions moves out.3 into removed; input 1 on dst should then lose its
        ' connection and input 2 keep it.
        src.SetExpansions(outs, 2, removed)
        Assert.Equal(2, outs.ExpandNr)
        Assert.Equal("out.3", CType(removed(1), cWire).Text)
        ' The asserts expect the first call to report a cut (input 1 becomes FixType 1 with
        ' False), and a second call to find nothing left to cut.
        Assert.True(dst.CheckInConn(src, False))
        Assert.Equal(1, dst.GetWireF(1, 3, 1, 0).FixType)
        Assert.Equal(False, dst.GetWireF(1, 3, 1, 0).Value)
        Assert.Equal(0, dst.GetWireF(1, 3, 2, 0).FixType)
        Assert.False(dst.CheckInConn(src, False))

        ' Nr counts per kind and data type; SetValueRaw converts to the wire's type.
        Dim mo As cModule = NewModule(Module_Types.ModelicaModule, 1, 3)
        Assert.Equal("i", mo.GetDWire(2, 2, 2).Text)
        ' "0.02" becomes the Single 0.02 on a kind 3 wire, and "1" becomes True on a Boolean wire.
        mo.SetValueRaw(3, 1, 1, 0, "0.02")
        mo.SetValueRaw(1, 3, 2, 0, "1")
        Assert.Equal(0.02F, mo.GetWireF(3, 1, 1, 0).Value)
        Assert.Equal(True, mo.GetWireF(1, 3, 2, 0).Value)
    End Sub


    <Fact>
    Public Sub TextFillingItsSlotAndUnknownEntriesDoNotStopTheDecoding()
        LoadDefinitions()
        ' A text of 41 characters leaves no closing zero in its slot.
        Dim b(41) As Byte
        For i As Integer = 1 To 41 : b(i) = 65 : Next
        ' Run on a task with a 5 s limit, so a read that never stops fails the test instead of
        ' hanging it.
        Dim text As Threading.Tasks.Task(Of String) = Threading.Tasks.Task.Run(Function() GetText(b, 1))
        Assert.True(text.Wait(5000))
        Assert.Equal(New String("A"c, 41), text.Result)
        ' An entry kind that the decoder does not know is passed over.
        Dim m As cModule = NewModule(23, 1, 1)
        ' Entry kind 80 followed by one zero byte; the decode must return within 5 s.
        Assert.True(Threading.Tasks.Task.Run(Sub() DecodeModule(New Byte() {80, 0}, m)).Wait(5000))
    End Sub
End Class
