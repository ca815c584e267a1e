' Keeps one card's setup vector for a single IO type and renders it in two ways: as ListView
' columns and rows for display, and as a script with one value per line under an iosetup header.
' Setting IO_TYPE and then ValueVect drives everything. The ValueVect setter reads the card type
' from slot 266, and ReinitIO then takes the display flags and signal count from IOCARDDEF and
' GetNrIOTypes, so IO_TYPE must be set first or NrOfSignals is counted for the old type.
' SetColumns, SetValues and CreateEditString walk the vector from the per-signal start offsets in
' IOPOINTERS, and all of them turn slots into text through GetValue. ShowSetup hands the rows
' selected in the ListView to the setup window.
Option Compare Text
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Every method runs under On Error Resume Next, so a bad index or a missing array makes that
''' single step do nothing instead of raising, and results can come out partial rather than fail.
''' </summary>
Class cIO
    ''' <summary>
    ''' Card type read from slot 266 of the vector by the ValueVect setter; it picks the IOCARDDEF
    ''' entry that ReinitIO reads.
    ''' </summary>
    Public CARDTYPE As Integer
    ''' <summary>
    ''' Card number written into the iosetup header; together with Controller_type it decides
    ''' whether an extra blank line follows the header.
    ''' </summary>
    Public CardNR As Integer
    Public colSignals As Collection
    ''' <summary>
    ''' Set by ReinitIO from IOCARDDEF; these flags decide which optional analog-input fields appear
    ''' as columns, as subitems and as script lines, and SetColumns, SetValues and CreateEditString
    ''' must test them the same way so values land under the right headers.
    ''' </summary>
    Public ShowMaxMIn As Boolean
    Public ShowNTC As Boolean
    Public ShowSingleEnded As Boolean
    Public Text As String
    Public StartPointer As Integer
    ''' <summary>
    ''' Signal count of the current IO type on this card, set by ReinitIO; every loop runs 1 To this
    ''' value, so zero gives a header with no rows or lines.
    ''' </summary>
    Public NrOfSignals As Integer
    Private mIOType As Integer
    ''' <summary>
    ''' Setup vector that GetValue reads; CreateEditString swaps it out for the duration of a call,
    ''' and SetValues can write into it.
    ''' </summary>
    Private lVect() As Integer
    Private Selected(100) As Boolean
    Private elVect() As Integer
    ''' <summary>
    ''' Compared with 3 in CreateEditString: on controller type 3, card 1 also gets the extra blank
    ''' line that higher card numbers always get.
    ''' </summary>
    Public Controller_type As Integer
    Public FileNr As Integer
    ''' <summary>
    ''' Builds the script for vector b rather than the stored one: lVect is saved, replaced by b so
    ''' GetValue reads b, and put back at the end. Each value goes on its own line ending in vbCr,
    ''' in the same slot order SetValues uses. Under On Error Resume Next a failing step is skipped
    ''' and the restore still runs. With an mIOType outside 1 to 10 no case matches and no text is
    ''' built.
    ''' </summary>
    Public Function CreateEditString(ByRef b() As Integer) As String
        On Error Resume Next
        Dim Ptr As Integer
        Dim lAC As String
        Dim lTMP() As Integer
        Dim i As Integer
        lTMP = VB6.CopyArray(lVect)
        lVect = VB6.CopyArray(b)
        Select Case mIOType
            Case 1
                ' Each case writes the header, then one blank line when the card is not the first
                ' or is card 1 on controller type 3, then one more blank line always. For example,
                ' CardNR 2 gives "iosetup 2 ai" followed by two empty lines, while CardNR 1 with
                ' Controller_type 1 gives only one.
                CreateEditString = CreateEditString & "iosetup " & CardNR & " ai" & vbCr
                If ((CardNR = 1) And (Controller_type = 3)) Or CardNR > 1 Then
                    CreateEditString = CreateEditString & vbCr
                End If
                CreateEditString = CreateEditString & vbCr
                For i = 1 To NrOfSignals
                    ' Each analog-input signal uses a fixed block from Start(i): channel type,
                    ' active, max/min, NTC, mode and filter time, then five more slots for the
                    ' second channel. Ptr moves past max/min and NTC even when their flags hide
                    ' them, so the layout never shifts. With ShowMaxMIn False and ShowNTC True,
                    ' the first channel writes five lines from slots Start, +1, +3, +4 and +5.
                    Ptr = IOPOINTERS.IOPOINTER(1).Start(i)
                    ' The channel-type text is kept in lAC so that the second-channel decision
                    ' below tests the same text that was written.
                    lAC = GetValue(1, 2, Ptr)
                    CreateEditString = CreateEditString & GetValue(1, 2, Ptr) & vbCr
                    Ptr = Ptr + 1
                    CreateEditString = CreateEditString & GetValue(1, 0, Ptr) & vbCr
                    Ptr = Ptr + 1
                    If ShowMaxMIn = True Then CreateEditString = CreateEditString & GetValue(1, 0, Ptr) & vbCr
                    Ptr = Ptr + 1
                    If ShowNTC = True Then CreateEditString = CreateEditString & GetValue(1, 0, Ptr) & vbCr
                    Ptr = Ptr + 1
                    ' Mode is read through TabNr 1, the same table SetValues uses for the Mode
                    ' column.
                    CreateEditString = CreateEditString & GetValue(1, 1, Ptr) & vbCr
                    Ptr = Ptr + 1
                    ' SetupType 0 writes the raw number of the filter-time slot, not table text.
                    CreateEditString = CreateEditString & GetValue(0, 0, Ptr) & vbCr
                    Ptr = Ptr + 1

                    ' The second block is written only when the card supports single-ended inputs
                    ' and this channel's type text is not differential. The test ignores case
                    ' because of Option Compare Text. For a differential channel the Ptr steps are
                    ' skipped as well, but Ptr is reloaded from Start for the next signal, so the
                    ' next block is still read from its own offset.
                    If ShowSingleEnded = True Then
                        If lAC <> "differential" Then
                            CreateEditString = CreateEditString & GetValue(1, 0, Ptr) & vbCr
                            Ptr = Ptr + 1
                            If ShowMaxMIn = True Then CreateEditString = CreateEditString & GetValue(1, 0, Ptr) & vbCr
                            Ptr = Ptr + 1
                            If ShowNTC = True Then CreateEditString = CreateEditString & GetValue(1, 0, Ptr) & vbCr
                            Ptr = Ptr + 1
                            CreateEditString = CreateEditString & GetValue(1, 1, Ptr) & vbCr
                            Ptr = Ptr + 1
                            CreateEditString = CreateEditString & GetValue(0, 0, Ptr) & vbCr
                            Ptr = Ptr + 1
                        End If
                    End If

                Next i
            Case 2
                CreateEditString = CreateEditString & "iosetup " & CardNR & " tc" & vbCr
                If ((CardNR = 1) And (Controller_type = 3)) Or CardNR > 1 Then
                    CreateEditString = CreateEditString & vbCr
                End If
                CreateEditString = CreateEditString & vbCr
                For i = 1 To NrOfSignals
                    ' Thermocouple, PT100 and peak cases share one three-slot layout: two table
                    ' texts read with TabNr 0, then one raw number.
                    Ptr = IOPOINTERS.IOPOINTER(2).Start(i)
                    CreateEditString = CreateEditString & GetValue(1, 0, Ptr) & vbCr
                    Ptr = Ptr + 1
                    CreateEditString = CreateEditString & GetValue(1, 0, Ptr) & vbCr
                    Ptr = Ptr + 1
                    CreateEditString = CreateEditString & GetValue(0, 0, Ptr) & vbCr
                    Ptr = Ptr + 1
                Next i
            Case 3
                CreateEditString = CreateEditString & "iosetup " & CardNR & " pt" & vbCr
                If ((CardNR = 1) And (Controller_type = 3)) Or CardNR > 1 Then
                    CreateEditString = CreateEditString & vbCr
                End If
                CreateEditString = CreateEditString & vbCr
                For i = 1 To NrOfSignals
                    Ptr = IOPOINTERS.IOPOINTER(3).Start(i)
                    CreateEditString = CreateEditString & GetValue(1, 0, Ptr) & vbCr
                    Ptr = Ptr + 1
                    CreateEditString = CreateEditString & GetValue(1, 0, Ptr) & vbCr
                    Ptr = Ptr + 1
                    CreateEditString = CreateEditString & GetValue(0, 0, Ptr) & vbCr
                    Ptr = Ptr + 1
                Next i
            Case 4
                CreateEditString = CreateEditString & "iosetup " & CardNR & " pk" & vbCr
                If ((CardNR = 1) And (Controller_type = 3)) Or CardNR > 1 Then
                    CreateEditString = CreateEditString & vbCr
                End If
                CreateEditString = CreateEditString & vbCr
                For i = 1 To NrOfSignals
                    Ptr = IOPOINTERS.IOPOINTER(4).Start(i)
                    CreateEditString = CreateEditString & GetValue(1, 0, Ptr) & vbCr
                    Ptr = Ptr + 1
                    CreateEditString = CreateEditString & GetValue(1, 0, Ptr) & vbCr
                    Ptr = Ptr + 1
                    CreateEditString = CreateEditString & GetValue(0, 0, Ptr) & vbCr
                    Ptr = Ptr + 1
                Next i
            Case 6
                CreateEditString = CreateEditString & "iosetup " & CardNR & " ao" & vbCr
                If ((CardNR = 1) And (Controller_type = 3)) Or CardNR > 1 Then
                    CreateEditString = CreateEditString & vbCr
                End If
                CreateEditString = CreateEditString & vbCr
                For i = 1 To NrOfSignals
                    ' Analog outputs use two slots; the second is read with TabNr 1, so its text
                    ' comes from a different table than the first.
                    Ptr = IOPOINTERS.IOPOINTER(6).Start(i)
                    CreateEditString = CreateEditString & GetValue(1, 0, Ptr) & vbCr
                    Ptr = Ptr + 1
                    CreateEditString = CreateEditString & GetValue(1, 1, Ptr) & vbCr
                    Ptr = Ptr + 1
                Next i
            Case 5
                CreateEditString = CreateEditString & "iosetup " & CardNR & " di" & vbCr
                If ((CardNR = 1) And (Controller_type = 3)) Or CardNR > 1 Then
                    CreateEditString = CreateEditString & vbCr
                End If
                CreateEditString = CreateEditString & vbCr
                For i = 1 To NrOfSignals
                    ' Digital inputs write one raw number per signal.
                    Ptr = IOPOINTERS.IOPOINTER(5).Start(i)
                    CreateEditString = CreateEditString & GetValue(0, 0, Ptr) & vbCr
                    Ptr = Ptr + 1
                Next i
            Case 7
                ' IO types 7 and 10 both emit the " do" code. Type 7 writes three slots per signal
                ' (one table text and two raw numbers), while type 10 writes one table text.
                CreateEditString = CreateEditString & "iosetup " & CardNR & " do" & vbCr
                If ((CardNR = 1) And (Controller_type = 3)) Or CardNR > 1 Then
                    CreateEditString = CreateEditString & vbCr
                End If
                CreateEditString = CreateEditString & vbCr
                For i = 1 To NrOfSignals
                    Ptr = IOPOINTERS.IOPOINTER(7).Start(i)
                    CreateEditString = CreateEditString & GetValue(1, 0, Ptr) & vbCr
                    Ptr = Ptr + 1
                    CreateEditString = CreateEditString & GetValue(0, 0, Ptr) & vbCr
                    Ptr = Ptr + 1
                    CreateEditString = CreateEditString & GetValue(0, 0, Ptr) & vbCr
                    Ptr = Ptr + 1
                Next i
            Case 8
                ' Pulse counters write two table-text slots per signal.
                CreateEditString = CreateEditString & "iosetup " & CardNR & " pc" & vbCr
                If ((CardNR = 1) And (Controller_type = 3)) Or CardNR > 1 Then
                    CreateEditString = CreateEditString & vbCr
                End If
                CreateEditString = CreateEditString & vbCr
                For i = 1 To NrOfSignals
                    Ptr = IOPOINTERS.IOPOINTER(8).Start(i)
                    CreateEditString = CreateEditString & GetValue(1, 0, Ptr) & vbCr
                    Ptr = Ptr + 1
                    CreateEditString = CreateEditString & GetValue(1, 0, Ptr) & vbCr
                    Ptr = Ptr + 1
                Next i
            Case 10
                CreateEditString = CreateEditString & "iosetup " & CardNR & " do" & vbCr
                If ((CardNR = 1) And (Controller_type = 3)) Or CardNR > 1 Then
                    CreateEditString = CreateEditString & vbCr
                End If
                CreateEditString = CreateEditString & vbCr
                For i = 1 To NrOfSignals
                    Ptr = IOPOINTERS.IOPOINTER(10).Start(i)
                    CreateEditString = CreateEditString & GetValue(1, 0, Ptr) & vbCr
                    Ptr = Ptr + 1
                Next i
            Case 9
                ' IO type 9 writes one raw number per signal under the " pos" code.
                CreateEditString = CreateEditString & "iosetup " & CardNR & " pos" & vbCr
                If ((CardNR = 1) And (Controller_type = 3)) Or CardNR > 1 Then
                    CreateEditString = CreateEditString & vbCr
                End If
                CreateEditString = CreateEditString & vbCr
                For i = 1 To NrOfSignals
                    Ptr = IOPOINTERS.IOPOINTER(9).Start(i)
                    CreateEditString = CreateEditString & GetValue(0, 0, Ptr) & vbCr
                    Ptr = Ptr + 1
                Next i
        End Select
        ' Puts back the vector saved on entry, so building a script for b leaves the stored setup
        ' as it was.
        lVect = VB6.CopyArray(lTMP)
    End Function
    ''' <summary>
    ''' Collects the rows selected in lv and opens the setup window for them. The result is what
    ''' frmAISetup.ShowWindow returns for IO types 1 to 10, and False for any other type.
    ''' </summary>
    Public Function ShowSetup(ByRef owner As System.Windows.Forms.Form, ByRef lt As TelnetConnection, ByRef lv As System.Windows.Forms.ListView) As Boolean
        Dim SignalName As String
        ' Element 0 is never filled from a row and stays 0; selected signal numbers start at index
        ' 1, so with nothing selected the window gets a one-element array.
        Dim SelectedNR(0) As Integer
        Dim l As System.Windows.Forms.ListViewItem
        On Error Resume Next
        Dim UseThis As Boolean
        For Each l In lv.Items
            If l.Selected = True Then
                ' When several rows are selected, SignalName ends as the text of the last one in
                ' list order; with none selected it stays Nothing.
                SignalName = l.Text
                UseThis = True
                ' Grows the array by one for each selected row. SetValues keys rows as "R" plus
                ' the signal number, so Mid from position 2 gives the number back: key "R7" gives
                ' 7.
                ReDim Preserve SelectedNR(UBound(SelectedNR) + 1)
                SelectedNR(UBound(SelectedNR)) = CInt(Mid(l.Name, 2))
            End If
        Next l
        Select Case mIOType
            Case 1 To 10
                ' This object is passed in along with the selected numbers, and the same window
                ' serves every IO type from 1 to 10.
                ShowSetup = frmAISetup.ShowWindow(SelectedNR, Me, owner, lt, SignalName)
        End Select
    End Function
    ''' <summary>
    ''' Setting the vector also refreshes the card type, the display flags and the signal count.
    ''' Callers must set IO_TYPE before this so that NrOfSignals is counted for the right type.
    ''' </summary>
    Public Property ValueVect() As Integer()
        Get
            On Error Resume Next
            Return VB6.CopyArray(lVect)
        End Get
        Set(ByVal vNewValue As Integer())
            On Error Resume Next
            lVect = VB6.CopyArray(vNewValue)
            ' Slot 266 holds the card type. If the vector is shorter, the error is skipped,
            ' CARDTYPE keeps its previous value, and ReinitIO still runs with that value.
            CARDTYPE = lVect(266)
            ReinitIO()
        End Set
    End Property
    Public Property eValueVect() As Integer()
        Get
            On Error Resume Next
            Return VB6.CopyArray(elVect)
        End Get
        Set(ByVal vNewValue As Integer())
            On Error Resume Next
            elVect = VB6.CopyArray(vNewValue)
        End Set
    End Property

    ''' <summary>
    ''' Selects which signal family, 1 to 10, every Select Case block renders. Changing it does not
    ''' recount NrOfSignals; only ReinitIO does that.
    ''' </summary>
    Public Property IO_TYPE() As Integer
        Get
            On Error Resume Next
            Return mIOType
        End Get
        Set(ByVal vNewValue As Integer)
            On Error Resume Next
            mIOType = vNewValue
        End Set
    End Property
#Region "Helper functions"

    ''' <summary>
    ''' Takes the max/min, NTC and single-ended flags for the current card type from IOCARDDEF and
    ''' counts the signals of mIOType on that card. The ValueVect setter calls it; after changing
    ''' IO_TYPE or CARDTYPE directly, it has to run again or the flags and count stay stale.
    ''' </summary>
    Public Sub ReinitIO()
        On Error Resume Next

        With IOCARDDEF(CARDTYPE)
            ShowMaxMIn = .MaxMIn
            ShowNTC = .NTCEX
            ShowSingleEnded = .SINGLEENDED
            NrOfSignals = GetNrIOTypes(CARDTYPE, mIOType)

        End With
    End Sub
    ''' <summary>
    ''' Rebuilds the header row for the current IO type. Column 0 is the signal label and column 1
    ''' the description, matching the item text and first subitem that SetValues writes. The other
    ''' headers follow the same slot order and flag tests as SetValues, so adding or reordering a
    ''' column here needs the matching change there.
    ''' </summary>
    Public Sub SetColumns(ByRef lv As System.Windows.Forms.ListView)
        Dim col As System.Windows.Forms.ColumnHeader
        On Error Resume Next

        lv.Columns.Clear()
        Select Case mIOType
            Case 1
                col = lv.Columns.Add("Signal")
                col = lv.Columns.Add("Description")
                col = lv.Columns.Add("Channel type")
                col = lv.Columns.Add("Active")
                If ShowMaxMIn = True Then col = lv.Columns.Add("Max/Min")
                If ShowNTC = True Then col = lv.Columns.Add("NTC used")
                col = lv.Columns.Add("Mode")
                col = lv.Columns.Add("Filter time")
                ' The second-channel headers appear whenever the card is single-ended, but
                ' SetValues fills them only for rows that are not differential, so differential
                ' rows leave these columns blank.
                If ShowSingleEnded = True Then
                    col = lv.Columns.Add("Active2")
                    If ShowMaxMIn = True Then col = lv.Columns.Add("Max/Min2")
                    If ShowNTC = True Then col = lv.Columns.Add("NTC used2")
                    col = lv.Columns.Add("Mode2")
                    col = lv.Columns.Add("Filter time2")
                End If
            Case 2, 3, 4
                col = lv.Columns.Add("Signal")
                col = lv.Columns.Add("Description")
                col = lv.Columns.Add("Active")
                col = lv.Columns.Add("Max/Min")
                col = lv.Columns.Add("Filter time")
            Case 5
                col = lv.Columns.Add("Signal")
                col = lv.Columns.Add("Description")
                col = lv.Columns.Add("Debounce")
            Case 6
                col = lv.Columns.Add("Signal")
                col = lv.Columns.Add("Description")
                col = lv.Columns.Add("Active")
                col = lv.Columns.Add("Mode")
            Case 7
                col = lv.Columns.Add("Signal")
                col = lv.Columns.Add("Description")
                col = lv.Columns.Add("Used as PWM")
                col = lv.Columns.Add("Pulselength start")
                col = lv.Columns.Add("Pulselength max")
            Case 8
                col = lv.Columns.Add("Signal")
                col = lv.Columns.Add("Description")
                col = lv.Columns.Add("Used")
                col = lv.Columns.Add("Clock active")
            Case 9
                col = lv.Columns.Add("Signal")
                col = lv.Columns.Add("Description")
                col = lv.Columns.Add("Filer time")
            Case 10
                col = lv.Columns.Add("Signal")
                col = lv.Columns.Add("Description")
                col = lv.Columns.Add("Pulse used")
        End Select
    End Sub
    ''' <summary>
    ''' Clears lv and adds one row per signal. Each row is keyed "R" plus the signal number so
    ''' ShowSetup can recover it, and its Tag points back at this object. A newly added item has one
    ''' subitem holding its text, so each "Count &gt; l then set, else Insert" line inserts on the
    ''' first fill. The column index l and the vector pointer Ptr move separately, because hidden
    ''' fields advance Ptr but not l.
    ''' </summary>
    Public Sub SetValues(ByRef lv As System.Windows.Forms.ListView)
        Dim i As System.Windows.Forms.ListViewItem
        Dim l As Integer
        Dim lNr As Integer
        Dim lSub As Integer
        Dim Ptr As Integer
        On Error Resume Next

        lv.Items.Clear()
        Select Case mIOType
            Case 1
                Dim lvStart As Integer
                lvStart = 1
                For lNr = 1 To NrOfSignals
                    i = Nothing
                    ' Each analog-input row covers two input numbers, so lvStart steps by 2.
                    ' Signal 1 is labelled "AI 01-02"; signal 2 gets lvStart 3, the label "AI
                    ' 03-04" and the description "Analog in 3-4".
                    i = lv.Items.Add("R" & CStr(lNr), "AI " & VB6.Format(lvStart, "00") & "-" & VB6.Format(lvStart + 1, "00"), "io")
                    i.Tag = Me
                    If i.SubItems.Count > 1 Then i.SubItems(1).Text = "Analog in " & lvStart & "-" & lvStart + 1 Else i.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "Analog in " & lvStart & "-" & lvStart + 1))
                    Ptr = IOPOINTERS.IOPOINTER(1).Start(lNr)
                    ' On a card without single-ended support, the channel-type slot is set to 0 in
                    ' lVect itself before it is shown. The row then shows the table text for 0,
                    ' and a later ValueVect read also returns that 0.
                    If ShowSingleEnded = False Then lVect(Ptr) = 0
                    l = 2
                    If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(1, 2, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(1, 2, Ptr)))
                    Ptr = Ptr + 1
                    l = l + 1
                    If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(1, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(1, 0, Ptr)))
                    Ptr = Ptr + 1
                    l = l + 1
                    ' Max/min takes slot Start+2 whether or not it is shown; only the column step
                    ' is conditional, which keeps the subitems lined up with the headers
                    ' SetColumns added.
                    If ShowMaxMIn = True Then
                        If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(1, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(1, 0, Ptr)))
                        l = l + 1
                    End If
                    Ptr = Ptr + 1
                    If ShowNTC = True Then
                        If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(1, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(1, 0, Ptr)))
                        l = l + 1
                    End If
                    Ptr = Ptr + 1
                    If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(1, 1, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(1, 1, Ptr)))
                    Ptr = Ptr + 1
                    l = l + 1
                    If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(0, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(0, 0, Ptr)))
                    Ptr = Ptr + 1
                    l = l + 1
                    If ShowSingleEnded = True Then
                        ' Decides on the displayed channel-type text, ignoring case under Option
                        ' Compare Text, as CreateEditString does, so the list and the script agree
                        ' on when the second channel appears.
                        If i.SubItems(2).Text <> "differential" Then
                            If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(1, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(1, 0, Ptr)))
                            Ptr = Ptr + 1
                            l = l + 1
                            If ShowMaxMIn = True Then
                                If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(1, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(1, 0, Ptr)))
                                l = l + 1
                            End If
                            Ptr = Ptr + 1
                            If ShowNTC = True Then
                                If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(1, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(1, 0, Ptr)))
                                l = l + 1
                            End If
                            Ptr = Ptr + 1
                            If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(1, 1, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(1, 1, Ptr)))
                            Ptr = Ptr + 1
                            l = l + 1
                            If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(0, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(0, 0, Ptr)))
                            Ptr = Ptr + 1
                            l = l + 1
                        End If
                    End If

                    lvStart = lvStart + 2
                Next lNr
            Case 2
                For lNr = 1 To NrOfSignals
                    i = Nothing
                    ' Thermocouple, PT100 and peak rows use the same three fields, two table texts
                    ' and one raw number, under the Active, Max/Min and Filter time headers.
                    i = lv.Items.Add("R" & CStr(lNr), "TC " & lNr, "io")
                    i.Tag = Me
                    If i.SubItems.Count > 1 Then i.SubItems(1).Text = "Termo coupler " & lNr Else i.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "Termo coupler " & lNr))
                    Ptr = IOPOINTERS.IOPOINTER(2).Start(lNr)
                    l = 2
                    If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(1, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(1, 0, Ptr)))
                    Ptr = Ptr + 1
                    l = l + 1
                    If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(1, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(1, 0, Ptr)))
                    l = l + 1
                    Ptr = Ptr + 1
                    If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(0, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(0, 0, Ptr)))
                Next lNr
            Case 4
                For lNr = 1 To NrOfSignals
                    i = Nothing
                    i = lv.Items.Add("R" & CStr(lNr), "PK " & lNr, "io")
                    i.Tag = Me
                    If i.SubItems.Count > 1 Then i.SubItems(1).Text = "Peak " & lNr Else i.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "Peak " & lNr))
                    Ptr = IOPOINTERS.IOPOINTER(4).Start(lNr)
                    l = 2
                    If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(1, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(1, 0, Ptr)))
                    Ptr = Ptr + 1
                    l = l + 1
                    If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(1, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(1, 0, Ptr)))
                    l = l + 1
                    Ptr = Ptr + 1
                    If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(0, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(0, 0, Ptr)))
                Next lNr
            Case 3
                For lNr = 1 To NrOfSignals
                    i = Nothing
                    ' Every PT100 row gets the same label and description, so only the key tells
                    ' the rows apart.
                    i = lv.Items.Add("R" & CStr(lNr), "PT100 ", "io")
                    i.Tag = Me
                    If i.SubItems.Count > 1 Then i.SubItems(1).Text = "PT100 " Else i.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "PT100 "))
                    Ptr = IOPOINTERS.IOPOINTER(3).Start(lNr)
                    l = 2
                    If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(1, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(1, 0, Ptr)))
                    Ptr = Ptr + 1
                    l = l + 1
                    If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(1, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(1, 0, Ptr)))
                    l = l + 1
                    Ptr = Ptr + 1
                    If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(0, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(0, 0, Ptr)))
                Next lNr
            Case 5
                For lNr = 1 To NrOfSignals
                    i = Nothing
                    i = lv.Items.Add("R" & CStr(lNr), "DI " & VB6.Format(lNr, "00"), "io")
                    i.Tag = Me
                    If i.SubItems.Count > 1 Then i.SubItems(1).Text = "Digital in " & lNr Else i.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "Digital in " & lNr))
                    Ptr = IOPOINTERS.IOPOINTER(5).Start(lNr)
                    l = 2
                    ' Digital-input rows show one raw number under the Debounce header.
                    If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(0, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(0, 0, Ptr)))
                    Ptr = Ptr + 1
                    l = l + 1
                Next lNr
            Case 6
                For lNr = 1 To NrOfSignals
                    i = Nothing
                    i = lv.Items.Add("R" & CStr(lNr), "AO " & VB6.Format(lNr, "00"), "io")
                    i.Tag = Me
                    If i.SubItems.Count > 1 Then i.SubItems(1).Text = "Analog out " & lNr Else i.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "Analog out " & lNr))
                    Ptr = IOPOINTERS.IOPOINTER(6).Start(lNr)
                    l = 2
                    If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(1, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(1, 0, Ptr)))
                    Ptr = Ptr + 1
                    l = l + 1
                    ' The second analog-output field uses TabNr 1, as the Mode line in
                    ' CreateEditString does.
                    If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(1, 1, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(1, 1, Ptr)))
                Next lNr
            Case 7
                For lNr = 1 To NrOfSignals
                    i = Nothing
                    ' The label pairs the PWM number with a digital-output number 13 higher, so
                    ' PWM 1 shows as "PWM 1(DO 14)".
                    i = lv.Items.Add("R" & CStr(lNr), "PWM " & lNr & "(DO " & lNr + 13 & ")", "io")
                    i.Tag = Me
                    If i.SubItems.Count > 1 Then i.SubItems(1).Text = "PWM " & lNr Else i.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "PWM " & lNr))
                    Ptr = IOPOINTERS.IOPOINTER(7).Start(lNr)
                    l = 2
                    If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(1, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(1, 0, Ptr)))
                    Ptr = Ptr + 1
                    l = l + 1
                    If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(0, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(0, 0, Ptr)))
                    Ptr = Ptr + 1
                    l = l + 1
                    If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(0, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(0, 0, Ptr)))
                Next lNr
            Case 8
                For lNr = 1 To NrOfSignals
                    i = Nothing
                    i = lv.Items.Add("R" & CStr(lNr), "PC " & lNr, "io")
                    i.Tag = Me
                    If i.SubItems.Count > 1 Then i.SubItems(1).Text = "Pulse counter " & lNr Else i.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "Pulse counter " & lNr))
                    Ptr = IOPOINTERS.IOPOINTER(8).Start(lNr)
                    l = 2
                    ' Pulse-counter rows show two table texts, under the Used and Clock active
                    ' headers.
                    If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(1, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(1, 0, Ptr)))
                    Ptr = Ptr + 1
                    l = l + 1
                    If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(1, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(1, 0, Ptr)))
                    Ptr = Ptr + 1
                    l = l + 1
                Next lNr
            Case 9
                For lNr = 1 To NrOfSignals
                    i = Nothing
                    i = lv.Items.Add("R" & CStr(lNr), "Pos " & lNr, "io")
                    i.Tag = Me
                    If i.SubItems.Count > 1 Then i.SubItems(1).Text = "High prec. counter " & lNr Else i.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "High prec. counter " & lNr))
                    Ptr = IOPOINTERS.IOPOINTER(9).Start(lNr)
                    l = 2
                    ' High-precision counter rows show one raw number.
                    If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(0, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(0, 0, Ptr)))
                    Ptr = Ptr + 1
                Next lNr
            Case 10
                For lNr = 1 To NrOfSignals
                    i = Nothing
                    i = lv.Items.Add("R" & CStr(lNr), "DO " & VB6.Format(lNr, "00"), "io")
                    i.Tag = Me
                    If i.SubItems.Count > 1 Then i.SubItems(1).Text = "Digital out" & lNr Else i.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "Digital out" & lNr))
                    Ptr = IOPOINTERS.IOPOINTER(10).Start(lNr)
                    l = 2
                    ' Digital-output rows of IO type 10 show one table text under the Pulse used
                    ' header.
                    If i.SubItems.Count > l Then i.SubItems(l).Text = GetValue(1, 0, Ptr) Else i.SubItems.Insert(l, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetValue(1, 0, Ptr)))
                    Ptr = Ptr + 1
                    l = l + 1
                Next lNr
        End Select
    End Sub
    ''' <summary>
    ''' Turns one vector slot into display text. SetupType 1 passes the raw value to GetTabText with
    ''' group 4 and the given TabNr, SetupType 0 and 7 give the number itself, and any other
    ''' SetupType gives an empty string.
    ''' </summary>
    Public Function GetValue(ByVal SetupType As Integer, ByVal TabNr As Integer, ByVal lNR As Integer) As String
        On Error Resume Next
        Dim retVal As String
        retVal = ""
        Select Case SetupType
            Case 1
                ' If lNR is outside lVect or lVect is not set, the failing assignment is skipped
                ' and the empty string is returned.
                retVal = GetTabText(4, TabNr, lVect(lNR))
            Case 0
                retVal = CStr(lVect(lNR))
            Case 7
                retVal = CStr(lVect(lNR))
        End Select
        Return retVal
    End Function
#End Region
End Class
