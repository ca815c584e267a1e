Option Compare Text
Option Explicit On 

Imports VB = Microsoft.VisualBasic
Module modLog
    '******************************************************************************
    '*** The following functions are used for the log part
    '*** They are for the smart client
    '*** The server sends a part in a udp-packet  to the smart client
    '*** - the available log's (maximal 8)
    '*** The smart client stores the available log's in a Collection (cLogValue)
    '*** It then displays the value's in a grid
    '*** They need monitoring to display the log's in a monitoring curve 
    '*** When that is not selected only the actual value is shown
    '*** Form frmShowLogCurve is used for the display of the curve
    '*** This file contains the stuff for the udp packet - about the log udp-packet
    '*** 
    '*** udp-packettype = 2
    '*** part = 1 
    '*** format: ( for the packets) ( collection)
    '*** byte 0 - packet type
    '*** byte 1 - part
    '*** byte 2 - Laenge
    '*** bytes 3,4,5 - reserve
    '*** bytes 6 - Daten Item count
    '*** bytes 7 - first cycle Item counter (for the 0 modbus part)
    '*** bytes  - data ( F/INT (modbusid/Control (1,2,3,4) / block, ID, data
    '*** for this part value = 1 allways the first data must be the log's   
    '*******************************************************************************
    '******************************************************************************

    '********************************************************************************************    
    '** Everything for a log - there will only be a maximum of 8 logs 
    '** there is a collection in the object ctrInputTop.Logs , containing the logs
    'Declarations for global log handling collection
    Public Const MAXSIZEBUFFER As Integer = 1000
    ''' <summary>
    ''' Upper limit for LogCollection, enforced in CheckLog. It also bounds the packet size in
    ''' SendLogCollection.
    ''' </summary>
    Public Const MAXLOGS As Integer = 8

    '*** The collection object for the log data - holds the actual log's
    '*** one is for the log set (on the bottom)
    '*** the other is the collection containing the used log's (only 8)
    Public LogCollection As VB.Collection
    Public LogGraphCollection As VB.Collection
    Private Const HeadSize As Int32 = 6

    '*** Some defines for the calculation of the log values in the udp-packet
    Public Const UDP_DATADEF_BIGENDIAN As Byte = 0
    Public Const UDP_DATADEF_LITTLEENDIAN As Byte = 1

    '********************************************************************************************    
    '** Log monitoring curve code
    '** for the code a form frmShowLogCurve is used. There is one log to show - small fonts
    '** There are objects for the chart control needed in a separate form frmShowLogCurve
    '** Important part of the code: modLogCurve.bas  (code for the log curves)
    '** A collection (Tag parameter) stores an object for each possible log to show 
    '*** the cLogSwitch object is used for every log - the cLogSwitch object stores i.e.
    '** the simulation buttons / Min-max values / Position of mouse-pointer...
    '** there is in the form Object of the type cLogChart, there are chart controls for the log
    '** there is an object in the collection: cLogSwitch, a clsLogChart for every field (value)
    '** at last the log objects
    '********************************************************************************************    
    Public LogVersion As Integer
    ''' <summary>
    ''' Maximum number of time rows kept in the log list.
    ''' </summary>
    Public Const LOGMAXSIZEWINDOW As Integer = 100

    ''' <summary>
    ''' The structure is written and read as raw binary in lg.dat. Adding or reordering fields
    ''' changes how an existing file is read.
    ''' </summary>
    Public Structure typLogSet
        Dim UpdateTime As Integer
    End Structure
    Public LogSet As typLogSet
    Public lvLog As ListView
    Public Const LabelUpdateTimeGlobal As Integer = 1000

    Private Structure SYSTEMTIME
        Dim wYear As Short
        Dim wMonth As Short
        Dim wDayOfWeek As Short
        Dim wDay As Short
        Dim wHour As Short
        Dim wMinute As Short
        Dim wSecond As Short
        Dim wMilliseconds As Short
    End Structure
    ' kernel32 GetLocalTime is not to be had under Mono: the fields come from Now.
    Private Sub GetLocalTime(ByRef lpSystemTime As SYSTEMTIME)
        Dim n As Date = Now
        lpSystemTime.wYear = n.Year : lpSystemTime.wMonth = n.Month : lpSystemTime.wDay = n.Day : lpSystemTime.wDayOfWeek = n.DayOfWeek
        lpSystemTime.wHour = n.Hour : lpSystemTime.wMinute = n.Minute : lpSystemTime.wSecond = n.Second : lpSystemTime.wMilliseconds = n.Millisecond
    End Sub

    '**************************************************************************************
    '*** There will be a user program to select the logs
    '*** This will be done on the server side
    '*** readout of the log value is a command by the smart client.
    '*** then the server sends the data for the log

    '*** SET_MAIN_LOGS true = the defined log's will be stored in the flash of the main interface
    '*** TSET_MAIN_LOGS 0500 - spezial - TSET_MAIN_LOGS value  ... 

    '*** GET_LOG_VALUES is the command for the read out of the log values
    '*** TGET_LOG_VALUES 0500  the modbus part + the control model + the id of the logs  
    '**************************************************************************************
    '********************************************************************************************    
    '** CheckLog - sub 
    '** handle menu log click + ...
    '** this is a click for the sub menu (context menu) of the numeric value window:
    '**  - i_log
    '**  if it exists : delete (CheckLog toggles)
    '**  if log available  - add          (CheckLog toggles)
    '******************************************************
    Public Sub CheckLog(ByVal DType As Byte, ByVal ProgID As Byte, ByVal BlID As Byte, ByVal mid As Byte, ByVal oid As Byte, ByVal eid As Byte, ByVal strIP As String, ByVal sText As String)
        Dim tL As cLogValue
        Dim RefName As String
        Dim TagName As String = ""

        On Error Resume Next
        '*** Check is a log is present
        If LogCollection Is Nothing Then
            Exit Sub
        End If
        ' The key joins all six address bytes. For example, DType 1, ProgID 2, BlID 3, mid 4, oid
        ' 5, eid 0 gives "R1:2:3:4:5:0". GetLogObject builds the same key, so both must stay
        ' identical.
        RefName = "R" & DType & ":" & ProgID & ":" & BlID & ":" & mid & ":" & oid & ":" & eid
        If LogCollection.Contains(RefName) Then
            tL = LogCollection(RefName)
        Else
            tL = Nothing
        End If
        If tL Is Nothing Then
            '*** Check the log size (only 8 logs)
            If LogCollection.Count >= MAXLOGS Then
                MsgBox("Only " & MAXLOGS & " logs allowed.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            '*** We had an empty cell
            tL = New cLogValue
            With tL
                .DType = DType
                .ProgID = ProgID
                .BlockID = BlID
                .ModID = mid
                .OutId = oid
                .ExpId = eid
                .RefName = RefName
                .Text = sText
                If eid > 0 Then
                    TagName = eid.ToString
                Else
                    TagName = ""
                End If
                ' TagName leaves the last field empty when eid is 0, so the example above gives
                ' "2:3:4:5:".
                .TagName = ProgID & ":" & BlID & ":" & mid & ":" & oid & ":" & TagName
            End With
            LogCollection.Add(tL, RefName)
            tL.Init()
            tL = Nothing
        Else
            '*** Entry exists - log off (delete entry)
            Dim X As Form
            ' Curve windows for this log are found by form name "fLogCurve" and a Tag equal to the
            ' key. They are closed before the entry is removed.
            For Each X In Application.OpenForms
                If X.Name = "fLogCurve" Then
                    If X.Tag = tL.RefName Then
                        X.Close()
                    End If
                End If
            Next
            LogCollection.Remove(RefName)
            If Not (lvLog Is Nothing) Then
                Call UpdateLogTabHead(lvLog)
            End If
        End If
        ' The full list is sent after both adding and removing, so the server always gets the
        ' current set and order. The early exits above send nothing.
        Call SendLogCollection(strIP)
    End Sub
    '********************************************************************************************    
    '** Function GetLogObject
    '** The given variable are used to retrieve a log object (cLogValue)
    '******************************************************
    Public Function GetLogObject(ByVal DType As Byte, ByVal ProgID As Byte, ByVal BlID As Byte, ByVal mid As Byte, ByVal oid As Byte, ByVal eid As Byte, ByVal strIP As String, ByVal sText As String) As cLogValue
        Dim RefName As String = ""
        Dim tL As cLogValue = Nothing

        '*** Check is a log is present
        If LogCollection Is Nothing Then
            Return (tL)
        End If
        RefName = "R" & DType & ":" & ProgID & ":" & BlID & ":" & mid & ":" & oid & ":" & eid
        If LogCollection.Contains(RefName) Then
            tL = LogCollection(RefName)
        End If
        Return (tL)
    End Function
    '********************************************************************************************    
    '** Log function - decode log value answer
    '** is called in the sub loadudp in the module modNet
    '** is used to read out the answer to the udp packettype 2 = log
    '****************************************************************
    Public Sub DecodeLogAnswer(ByRef b() As Byte)
        Dim sLen As Integer
        Dim l As Integer
        Dim i As Integer
        Dim k As Integer
        Dim bf As Byte
        Dim hlb As Single
        Dim hli As Int32
        Dim tL As cLogValue
        Dim m_type As Byte
        Dim tm As Double
        Dim ttm As String

        ' A short packet or a count beyond the collection does not stop the loop. The failing
        ' statements are skipped and the remaining values are still processed.
        On Error Resume Next
        l = UBound(b) + 1
        If l < 1 Then Exit Sub

        '*** The answer values are in the same order as we have send them
        '*** 6 bytes (BlockID, ID...) have been send - first is : 1
        '*** The split is cyclic per UDP packet
        '*** We increase the value counter each coll
        '*** 0+1+2+3 is the start 2+3 is the block id   
        m_type = b(1) 'Big or Little ; Target endian or SB Endian)
        i = 6
        sLen = 0
        sLen = ssrvGetI4B(b, i, l, m_type)
        ' One timestamp is taken for the whole packet, so all values of one answer carry the same
        ' time in NewValue and in the list row.
        tm = GetTime()
        ttm = GetTimeMS()
        '*** Get the value out of the package
        For k = 1 To sLen
            tL = Nothing
            ' Values are matched to logs by position only. The k-th value belongs to the k-th
            ' entry of LogCollection, so the collection must keep the order SendLogCollection used
            ' for the request. If the collection changes between request and answer, values land
            ' on the wrong log.
            tL = LogCollection(k)
            bf = b(i)
            ' Two bytes are skipped here. The first is kept in bf and passed as the switch to
            ' NewValue with the value.
            i = i + 2 '*** We just cut away the switch
            ' DType 0 is read as Single and any other DType as Int32. This is the same split each
            ' entry announces in SendLogCollection.
            If tL.DType = 0 Then
                hlb = ssrvGetR4B(b, i, l, m_type)
                tL.NewValue(hlb, bf, tm)
            Else
                hli = ssrvGetI4B(b, i, l, m_type)
                tL.NewValue(hli, bf, tm)
            End If
        Next
        '*** Update the display
        If lvLog Is Nothing = False Then
            UpdateLogTab(lvLog, ttm)
        End If
    End Sub
    '********************************************************************************************    
    '** GetTime - Sub 
    '** Returns the actual time as double
    '** is used for the readout of the time 
    '*****************************************
    Public Function GetTime() As Double
        Dim m As SYSTEMTIME
        On Error Resume Next
        ' The result is an OLE Automation date: whole days from Today plus the local time as a
        ' fraction of a day. For example, 12:30:00.500 adds 0.5 + 0.0208333 + 0.0000058 =
        ' 0.5208391.
        GetTime = CDate(VB.DateAndTime.Today).ToOADate
        GetLocalTime(m)
        GetTime = GetTime + m.wHour / 24 + m.wMinute / 1440 + m.wSecond / 86400 + m.wMilliseconds / 86400000.0#
    End Function
    '********************************************************************************************    
    '** Get the time in MS as string 
    Public Function GetTimeMS() As String
        Dim m As SYSTEMTIME
        On Error Resume Next
        GetLocalTime(m)
        ' The result looks like "09:05:07,042": two-digit fields and a comma before three-digit
        ' milliseconds. It becomes the first column of each list row.
        GetTimeMS = Format(m.wHour, "00") & ":" & Format(m.wMinute, "00") & ":" & Format(m.wSecond, "00") & "," & Format(m.wMilliseconds, "000")
    End Function

    '********************************************************************************************    
    '** Init Log - the object log collection in the ctrlInputTop object
    '**            the log object is created 
    '***************************************************************************
    Public Sub InitLog()
        On Error Resume Next
        LogCollection = New VB.Collection
        Call ReadLogSet()

    End Sub
    '********************************************************************************************    
    '** ReadLogSet - Sub 
    '** read the log set parameter
    '*****************************************
    Public Sub ReadLogSet()
        Dim f As Short
        On Error Resume Next
        If LCase(Dir(AppSettingsPath & "\lg.dat", FileAttribute.Normal)) = "" Then
            ' Without a saved file the update time defaults to LabelUpdateTimeGlobal (1000).
            LogSet.UpdateTime = LabelUpdateTimeGlobal
        Else
            f = FreeFile
            FileOpen(f, AppSettingsPath & "\lg.dat", OpenMode.Binary)
            FileGet(f, LogSet)
            FileClose(f)
        End If

    End Sub
    '********************************************************************************************    
    '** SaveLogSet - Sub 
    '** Save the log set parameter
    '*****************************************
    Public Sub SaveLogSet()
        Dim f As Short
        On Error Resume Next
        f = FreeFile
        FileOpen(f, AppSettingsPath & "\lg.dat", OpenMode.Binary)
        FilePut(f, LogSet)
        FileClose(f)
    End Sub
    '********************************************************************************************    
    '** SendLogCollection - Sub 
    '** send the active logs to the appropriate program (smart client (or server))
    '*****************************************
    Public Sub SendLogCollection(ByVal strIP As String)
        Dim tL As cLogValue
        Dim l As Integer
        Dim ib(3) As Byte
        Dim b() As Byte
        Dim l1 As Integer

        '* setup the first part for a DT_UDP_LOG udp-packet (udp-packettype 2) part 1
        On Error Resume Next
        ' 2001 bytes is far above the largest packet, which is 8 + 8 * 6 = 56 bytes with MAXLOGS
        ' entries.
        ReDim b(2000)

        ' Header: byte 0 is packet type 2, byte 1 is part 1, bytes 2 to 5 hold the total length,
        ' and bytes 6 and 7 hold the entry count. Entries start at byte 8.
        b(0) = 2
        b(1) = 1
        l = 8
        l1 = 0
        '*** collect the log objects and sample the important values (v in ModBusid 0)
        '*** i is the item counter
        For Each tL In LogCollection
            l1 = l1 + 1
            ' Each entry is six bytes in this order. For Each runs in insertion order, which is
            ' the order DecodeLogAnswer uses to assign the returned values.
            b(l) = tL.DType  '*** is float (0) or Integer (other)(depends on the value to log)
            l = l + 1
            b(l) = tL.ProgID
            l = l + 1
            b(l) = tL.BlockID
            l = l + 1
            b(l) = tL.ModID
            l = l + 1
            b(l) = tL.OutId
            l = l + 1
            b(l) = tL.ExpId
            l = l + 1
        Next
        '*** Setup the number of value's
        b(6) = l1
        b(7) = l1

        ' BitConverter uses the machine byte order. Example: three logs give l = 8 + 3 * 6 = 26,
        ' count bytes 3 and 3, and a 26-byte packet after the ReDim.
        ib = BitConverter.GetBytes(l)
        b(2) = ib(0)
        b(3) = ib(1)
        b(4) = ib(2)
        b(5) = ib(3)
        ReDim Preserve b(l - 1)
        frmUDP2.SendData(b, strIP)
    End Sub
    '********************************************************************************************    
    '** UpdateLogTab - Sub 
    '** Update the log display
    '** the function is called by udp decode packet (udp-packettype 2)
    '*****************************************
    Public Sub UpdateLogTab(ByRef lv As ListView, ByVal lTime As String)
        Dim tL As cLogValue
        Dim l1 As Integer
        Dim v As String
        Dim lvI As ListViewItem


        On Error Resume Next
        '*** Check if all fields are present
        If lv.Columns.Count - 1 <> LogCollection.Count Then
            Call UpdateLogTabHead(lv)
        End If
        '*** We need to find the first time value
        '*** Insert a new time line at the top
        lvI = lv.Items.Insert(0, lTime)

        For Each tL In LogCollection
            l1 = l1 + 1
            v = tL.GetValue2
            ' A fresh row holds only the time subitem, so each value is inserted at index l1,
            ' which matches column l1.
            If lvI.SubItems.Count > l1 Then
                lvI.SubItems(l1).Text = v
            Else
                lvI.SubItems.Insert(l1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, v))
            End If
        Next
        '*** Remove the last item
        If lv.Items.Count > LOGMAXSIZEWINDOW Then
            lv.Items.RemoveAt(lv.Items.Count - 1)
        End If
    End Sub
    '********************************************************************************************    
    '** UpdateLogTabHead - Sub 
    '** Updates the log header - is called by UpdateLogTab (above sub) and logcheck
    '*****************************************
    Public Sub UpdateLogTabHead(ByRef lv As ListView)
        Dim str As String
        Dim tL As cLogValue
        Dim l1 As Integer
        Dim g As Graphics
        Dim lS As String

        On Error Resume Next
        If lv Is Nothing Then Exit Sub
        If lv.Columns.Count - 1 > LogCollection.Count Then
            ' Surplus columns are removed from the right, keeping the time column plus one per
            ' log. Example: 5 columns and 2 logs remove indexes 4 and 3, leaving 3.
            For l1 = lv.Columns.Count To LogCollection.Count + 2 Step -1
                lv.Columns.RemoveAt(l1 - 1)
            Next
            ' With no logs left the old rows are cleared as well, since they no longer match any
            ' column.
            If LogCollection.Count = 0 Then
                '*** Remove the items
                lv.Items.Clear()
            End If
        End If
        If lv.Columns.Count() - 1 < LogCollection.Count Then
            ' Example: with only the time column and 3 logs, l1 runs from 1 to 3 and adds three
            ' columns.
            For l1 = lv.Columns.Count To LogCollection.Count
                lv.Columns.Add(" ")
            Next
        End If
        g = lv.CreateGraphics()
        If g Is Nothing Then Exit Sub
        '*** the grid colums are used for the values
        '*** the grid lines (rows are the time)
        For l1 = 1 To LogCollection.Count
            tL = Nothing
            tL = LogCollection(l1)
            If tL.ExpId = 0 Then
                str = tL.ProgID & ":" & tL.BlockID & ":" & tL.ModID & "." & tL.OutId
            Else
                str = tL.ProgID & ":" & tL.BlockID & ":" & tL.ModID & "." & tL.OutId & "." & tL.ExpId
            End If
            lS = GetFDText(tL.ProgID, tL.BlockID, tL.ModID, tL.OutId, tL.ExpId, tL.DType + 1)
            ' The header has two lines: the address, with ".ExpId" only when it is non-zero, and
            ' the text from GetFDText.
            lv.Columns(l1).Text = str & vbCrLf & lS

            ' Columns only widen to fit the header text; they are never narrowed here.
            If lv.Columns(l1).Width < g.MeasureString(lv.Columns(l1).Text, lv.Font).Width Then
                lv.Columns(l1).Width = g.MeasureString(lv.Columns(l1).Text, lv.Font).Width
            End If
        Next
        g.Dispose()
    End Sub


End Module
