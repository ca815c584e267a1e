''' <summary>
''' I/O card definitions: where each signal of an I/O type sits in a card's setup value vector
''' (IOPOINTERS), what each card type offers (IOCARDDEF), the texts of the I/O setup values
''' (modSetup.Tabs(TAB_IO)) and the cIOCard objects of a unit.
''' </summary>
Friend Module modIOSetup

    Public Structure typIOPointer
        Public LTYPE As Integer
        Public LTEXT As String
        ''' <summary>
        ''' First vector index of signal i (1-based).
        ''' </summary>
        Public Start() As Integer
    End Structure

    Public Structure typIOPointers
        Public Nr As Integer
        Public IOPOINTER() As typIOPointer
    End Structure

    Public Structure typIOCardDef
        Public MaxMIn As Boolean
        Public NTCEX As Boolean
        Public SINGLEENDED As Boolean
    End Structure

    Public IOPOINTERS As typIOPointers
    ''' <summary>
    ''' Indexed by card type: 0 XC01 or SCC, 1 KX3, 2 XC03 (frmIOCardSet).
    ''' </summary>
    Public IOCARDDEF() As typIOCardDef

    ''' <summary>
    ''' Per I/O type 1 to 10 (AI pair, thermocouple, PT100, peak, DI, AO, PWM, pulse counter, high
    ''' precision counter, DO): caption, vector slots per signal (as cIO and frmAISetup step through
    ''' them) and signals per card type. The slots run from index 1 on and stay below 141 (card used)
    ''' and 266 (card type).
    ''' </summary>
    Private ReadOnly IOText() As String = {"", "Analog inputs", "Thermocouples", "PT100", "Peak inputs", "Digital inputs", "Analog outputs", "PWM outputs", "Pulse counters", "High prec. counters", "Digital outputs"}
    Private ReadOnly IOSize() As Integer = {0, 11, 3, 3, 3, 1, 2, 3, 2, 1, 1}
    Private ReadOnly IOCount(,) As Integer = {{0, 4, 0, 0, 0, 16, 4, 3, 4, 0, 16},
                                              {0, 4, 4, 4, 2, 16, 4, 3, 4, 2, 16},
                                              {0, 4, 4, 4, 2, 16, 4, 3, 4, 2, 16}}

    ''' <summary>
    ''' Sets up IOPOINTERS (laid out for card type 1, which has every signal) and IOCARDDEF; they must
    ''' stand before a cIOCard is made.
    ''' </summary>
    Public Sub InitIOSetup(ByVal u As cUnit)
        Dim t As Integer, i As Integer, p As Integer = 1
        IOPOINTERS.Nr = 10
        ReDim IOPOINTERS.IOPOINTER(IOPOINTERS.Nr)
        For t = 1 To IOPOINTERS.Nr
            With IOPOINTERS.IOPOINTER(t)
                .LTYPE = t
                .LTEXT = IOText(t)
                ReDim .Start(IOCount(1, t))
                For i = 1 To UBound(.Start)
                    .Start(i) = p
                    p = p + IOSize(t)
                Next
            End With
        Next
        ReDim IOCARDDEF(2)
        IOCARDDEF(1).MaxMIn = True
        IOCARDDEF(1).NTCEX = True
        IOCARDDEF(1).SINGLEENDED = True
        IOCARDDEF(2) = IOCARDDEF(1)
    End Sub

    ''' <summary>
    ''' Adds the unit's five I/O cards, keyed "ja" and their setup file number 1616 to 1620.
    ''' </summary>
    Public Sub InitIOCards(ByVal u As cUnit)
        Dim c As cIOCard, i As Integer
        For i = 1 To 5
            c = New cIOCard
            c.nr = i
            c.FileNr = 1615 + i
            c.Text = "I/O card " & i
            u.colIoCards.Add(c, "ja" & c.FileNr)
        Next
    End Sub

    ''' <summary>
    ''' Number of signals of IOType on a card of CardType.
    ''' </summary>
    Public Function GetNrIOTypes(ByVal CardType As Integer, ByVal IOType As Integer) As Integer
        Return IOCount(CardType, IOType)
    End Function

    ''' <summary>
    ''' Value texts of Tabs(TAB_IO) read by cIO.GetValue: table 0 no/yes, 1 mode, 2 channel type.
    ''' </summary>
    Public Sub InitTxtTablesIOSetup()
        Tabs(TAB_IO).Nr = SET_TABS_MAX
        ReDim Tabs(TAB_IO).Tabell(Tabs(TAB_IO).Nr)
        SetTab(Tabs(TAB_IO).Tabell(0), "no", "yes")
        SetTab(Tabs(TAB_IO).Tabell(1), "voltage", "current")
        SetTab(Tabs(TAB_IO).Tabell(2), "differential", "single ended")
    End Sub

    Private Sub SetTab(ByRef t As typTab, ByVal ParamArray Texts() As String)
        Dim i As Integer
        t.Nr = Texts.Length
        ReDim t.Values(t.Nr - 1)
        For i = 0 To t.Nr - 1
            t.Values(i).Text = Texts(i)
            t.Values(i).Value = i
        Next
    End Sub
End Module
