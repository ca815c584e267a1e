Imports System.IO

''' <summary>
''' Loads the real Mod.def and checks the names, wires and templates it yields, in the form the rest
''' of the program reads them.
''' </summary>
Public Class ModDefTests

    Private Shared Sub LoadModDef()
        ' InitWprops runs before ReadMod, the same order StartProgram uses.
        InitWprops()
        ReadMod(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Mod.def"))
    End Sub

    <Fact>
    Public Sub ModDefGivesModulesTheWiresTheirCallersUse()
        LoadModDef()
        Dim hdr As Boolean
        ' hdr is set by GetModName: True for type 9, False for type 23; type 0 gives an empty
        ' name.
        Assert.Equal("cycle", GetModName(9, hdr))
        Assert.True(hdr)
        Assert.Equal("sum", GetModName(23, hdr))
        Assert.False(hdr)
        Assert.Equal("", GetModName(0, hdr))

        ' {type, kind, data type, Nr, expandable} as modMain.GetNewMPAC/GetNewMMODELICA/GetNewMPYTHON,
        ' modPACS.GetPacInfo/GetPacConnetionValue and cProgram.UpdateModels take them.
        Dim uses(,) As Integer = {{52, 1, 2, 3, 0}, {52, 2, 3, 3, 1}, {52, 2, 2, 1, 1}, {52, 2, 1, 1, 1}, {52, 3, 4, 2, 0},
                                  {73, 1, 2, 4, 0}, {73, 2, 3, 2, 1}, {73, 2, 2, 1, 1}, {73, 2, 1, 1, 1},
                                  {53, 1, 3, 3, 1}, {53, 1, 2, 4, 1}, {53, 1, 1, 1, 1}, {53, 3, 2, 1, 0},
                                  {72, 1, 3, 4, 1}, {72, 1, 2, 5, 1}, {72, 1, 1, 1, 1}, {72, 1, 2, 4, 0},
                                  {68, 3, 2, 1, 1},
                                  {189, 1, 3, 3, 1}, {189, 1, 2, 1, 1}, {189, 1, 1, 1, 1}, {189, 2, 3, 1, 1}, {189, 2, 2, 2, 1}, {189, 2, 1, 2, 1}, {189, 3, 1, 2, 0},
                                  {190, 1, 3, 3, 1}, {190, 2, 3, 2, 1}, {190, 2, 2, 4, 1}, {190, 2, 1, 2, 1}, {190, 3, 2, 4, 0}, {190, 3, 4, 2, 0}}
        Dim m As cModule, dw As dWire
        ' Each row gets a fresh module whose wires GetModDef fills, then looks its wire up by
        ' kind, data type and Nr.
        For i As Integer = 0 To uses.GetUpperBound(0)
            m = New cModule
            m.ModType = uses(i, 0)
            GetModDef(m)
            dw = m.GetDWire(uses(i, 1), uses(i, 2), uses(i, 3))
            Assert.True(dw IsNot Nothing, "wire " & i)
            ' Column 4 holds 1 where the caller expects the wire to be expandable.
            Assert.Equal(uses(i, 4) = 1, dw.Expandable)
        Next
        m = New cModule
        m.ModType = Module_Types.ModelicaModule
        GetModDef(m)
        Assert.Equal("modelname", m.GetDWire(3, 4, 1).Text)

        ' Output names reach cProgram.GetBackwardRefName by data type and number.
        Dim p As New cProgram, b As New cModule, lModName As String = "", lSigName As String = ""
        b.Modules = New Collection
        ' The keys "b11" and "ma4" are the ones that arguments 1 and 4 of GetBackwardRefName find;
        ' 2 and 3 are the data type and number.
        p.Blocks.Add(b, "b11")
        m = New cModule
        m.ModType = Module_Types.DiPacModule
        GetModDef(m)
        b.Modules.Add(m, "ma4")
        p.GetBackwardRefName(1, 4, 2, 3, lModName, lSigName)
        Assert.Equal("rspac", lModName)
        Assert.Equal("err", lSigName)
    End Sub

    <Fact>
    Public Sub InitDefModsBuildsATemplateOfEveryModuleType()
        LoadModDef()
        InitDefMods()
        ' Every type number from 0 to 255 is checked.
        For t As Integer = 0 To 255
            ' A template is defined exactly for types that Mod.def defines and that are not
            ' blocks.
            Assert.True(DefMods.DefMod(t).Def = (ModDefs(t).Defined And Not ModDefs(t).IsBlock), "type " & t)
        Next
        ' A new module starts as a copy of its template (modMain.GetNewMB).
        Dim m As cModule = GetModuleFromSREC(DefMods.DefMod(23).b, 0, 1, 1, Nothing, 1)
        Assert.Equal(23, m.ModType)
        ' The template of type 23 starts with 2 expansions on its wire 1,1,1.
        Assert.Equal(2, m.GetDWire(1, 1, 1).cExpand.Count)
    End Sub

    <Fact>
    Public Sub ProgramHeaderAndByteHelpersRoundTrip()
        LoadModDef()
        Dim p As New cProgram, b(99) As Byte, n As Integer = 1, progs As New Collection
        p.Mode = 1 : p.prior = 3 : p.cltype = 1 : p.ptype = 2
        ' Compiles from index 1, since index 0 is left out on decoding, and the bytes are then
        ' decoded as program 7, which is stored under "pa7".
        p.Compile(0, b, n)
        DecodeSrecordData(b, 7, progs)
        Dim d As cProgram = progs("pa7")
        Assert.Equal({"running", "time_2", "soft_2"}, {d.MODE_TEXT, d.cltype_text, d.Ptype_text})
        Assert.Equal(CByte(3), d.prior)

        ' The bytes are read high byte first: &HFFFE is 65534 unsigned and -2 as a Short.
        Assert.Equal(CShort(-2), conv2pcShort(&HFF, &HFE))
        Assert.Equal(65534, conv2pcUShort(&HFF, &HFE))
        ' BitConverter gives the bytes low byte first here, and reversing them gives the
        ' high-byte-first order conv2pcI reads.
        Dim f() As Byte = BitConverter.GetBytes(-12.5F)
        Array.Reverse(f)
        Assert.Equal(-12.5F, conv2pcI(f(0), f(1), f(2), f(3)))
        ' GetIntBytes writes 70000 at index 2 in the order BitConverter.ToInt32 reads, unlike the
        ' high-byte-first reads above.
        GetIntBytes(b, 2, 70000)
        Assert.Equal(70000, BitConverter.ToInt32(b, 2))
    End Sub

    <Fact>
    Public Sub IOCardSetupFileReachesEachSignalThroughIOPOINTERS()
        InitSetups()
        Dim u As New cUnit
        ' The data begins with one zero byte, then each of the 300 setup values as 4 bytes high
        ' byte first.
        Dim v(299) As Integer, d As New List(Of Byte) From {0}
        v(266) = 1 : v(141) = 1
        v(1) = 1 : v(2) = 1 : v(4) = 1 : v(5) = 1 : v(6) = 50
        For Each x As Integer In v
            Dim x4() As Byte = BitConverter.GetBytes(x)
            Array.Reverse(x4)
            d.AddRange(x4)
        Next
        Dim s As String = ""
        SREC.CreateSrecords(d.ToArray(), s, 1616, 0, True, True)
        DecodeSRECSetupFile(s & "1>", u, 1616)

        ' The card decoded from file 1616 is stored under "ja1616".
        Dim card As cIOCard = u.colIoCards("ja1616")
        Assert.Equal("Yes", card.GetCardUsed())
        Dim ai As cIO = card.colIOS(1)
        Assert.Equal(4, ai.NrOfSignals)
        ' The edit string is built as lines joined by vbCr; only its start is compared.
        Assert.StartsWith(Join({"iosetup 1 ai", "", "single ended", "yes", "no", "yes", "current", "50", ""}, vbCr), ai.CreateEditString(ai.ValueVect))
    End Sub
End Class
