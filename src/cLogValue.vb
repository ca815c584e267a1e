''' <summary>
''' Keeps the last 1000 samples of one logged value in parallel ring buffers, each sample with a
''' timestamp and an Info source code. Init must run first because it sizes the buffers according to
''' DType. NewValue then writes at pLastValue, widens the running min and max, refreshes the decimal
''' format and asks for a throttled label update. GetValue and GetValue2 format the newest sample
''' with a status marker, while GetRawValue and GetBuffers hand samples to plotting code.
''' </summary>
Friend Class cLogValue
    'Based on number
    Public DType As Byte
    Public ProgID As Byte
    Public BlockID As Byte
    Public ModID As Byte
    Public OutId As Byte
    Public ExpId As Byte

    Public RefName As String
    Public Text As String
    Public TagName As String

    'Latest value readed only statuses come in here
    Private ValueBufferR() As Single
    Private ValueBufferI() As Integer
    Private TimeBuffer() As Double
    Public Initated As Boolean

    Private mMax As Single
    Private mMin As Single
    Public k As Double
    Public m As Double
    Private InfoBuffer() As Byte
    'Pointer to view
    Public oLabel As cLabel
    ''' <summary>
    ''' Index of the newest sample; -1 means empty, which GetValue, Nr and GetBuffers check before
    ''' reading.
    ''' </summary>
    Public pLastValue As Integer = -1
    Public pEndValue As Integer     'End of day
    'Pointer to where last data is saved
    Public BufferFull As Boolean
    Public HasInit As Boolean = False
    Public RecalcVersion As Integer
    Public DoRecalc As Boolean = False

    Public NDec As Integer = 0
    Public sFormat As String = "0"
    Public YMax As Single = 100
    Public YMin As Single = 0


    Private OldUpdateTime As Integer = 0
    Private LabelUpdateTime As Integer = 0
    Private LabelUpdateCounter As Integer = 0


    Public Sub Init()
        On Error Resume Next
        HasInit = False
        If (DType = Value.MCRValue) Then
            ReDim ValueBufferI(0)
            ReDim ValueBufferR(999)
            ReDim TimeBuffer(999)
            ReDim InfoBuffer(999)
        Else
            ReDim ValueBufferI(999)
            ReDim ValueBufferR(0)
            ReDim TimeBuffer(999)
            ReDim InfoBuffer(999)
        End If
        mMax = 0
        mMin = 0
        k = 1
        m = 0
        pLastValue = -1
        pEndValue = 0
        RecalcVersion = 0
        DoRecalc = False
    End Sub
    Public Sub NewValue(ByVal s As Object, ByVal Info As Byte, ByVal lTime As Double)
        On Error Resume Next
        ' Samples with Info 0 are dropped without moving the write index.
        If Info = 0 Then Exit Sub

        ' The index advances before writing so it always marks the newest sample; after slot 999
        ' it wraps to 0 and starts overwriting the oldest.
        pLastValue = pLastValue + 1
        If pLastValue >= 1000 Then
            BufferFull = True
            pLastValue = 0
        End If

        If (DType = Value.MCRValue) Then
            ValueBufferR(pLastValue) = s     'Last value readed
        Else
            ValueBufferI(pLastValue) = s     'Last value readed
        End If
        Dim x As Double
        'Check if this is the first value
        x = s

        ' The first stored sample seeds both bounds, later ones only widen them, and every change
        ' recomputes the decimal format from mMax.
        If HasInit = False Then
            mMin = x
            mMax = x
            CalcNewMaxMin()
        Else
            If x > mMax Then
                mMax = x
                CalcNewMaxMin()
            End If
            If x < mMin Then
                mMin = x
                CalcNewMaxMin()
            End If
        End If
        HasInit = True 'Now Has Max and Min

        TimeBuffer(pLastValue) = lTime
        InfoBuffer(pLastValue) = Info
        UpdateLabel(False, Nothing)
    End Sub
    ''' <summary>
    ''' Widens the observed range by a third on each side and maps it to 0..100. Example: mMin 0 and
    ''' mMax 30 give a difference of 30, bounds -10 and 40, k = 100 / 50 = 2 and m = 20, so 40 maps
    ''' to 100. The bounds are overwritten, so each call widens them again.
    ''' </summary>
    Public Sub RecalcK()
        Dim difference As Double
        difference = mMax - mMin
        If mMax - mMin = 0 Then
            k = 1
            m = 0
        Else
            mMax = mMax + difference / 3
            mMin = mMin - difference / 3
            k = 100 / (mMax - mMin)
            m = -k * mMin
        End If
    End Sub
    Public Function GetValue() As String
        On Error Resume Next
        Dim lStatus As String

        If pLastValue < 0 Then
            GetValue = "#init"
        Else
            With Me

                ' Any Info code not listed leaves lStatus as Nothing, which concatenates as an
                ' empty string, so only the number is shown.
                Select Case .InfoBuffer(.pLastValue)
                    Case InfoValue.InfoKeyBoard
                        'Keyboard this value has been written by key
                        lStatus = "s"

                    Case InfoValue.InfoControllerPush
                        'Controller pushed this value
                        lStatus = "="

                    Case InfoValue.InfoAutomatic
                        'Controller pushed automatically
                        lStatus = "="

                    Case InfoValue.InfoServiceMode
                        'Controller set in service mode
                        lStatus = "#"

                    Case InfoValue.InfoSentFromStation
                        'Controller Has send to program but has not accepted it
                        lStatus = "*"

                End Select
                If .DType = Value.MCRValue Then
                    'Real value
                    GetValue = .ValueBufferR(.pLastValue) & lStatus
                Else
                    GetValue = .ValueBufferI(.pLastValue) & lStatus
                End If

            End With
        End If
    End Function

    Public Function GetValue2() As String
        On Error Resume Next
        Dim s As String
        Dim lStatus As String
        Dim lv As Integer = pLastValue

        If pLastValue < 0 Then
            GetValue2 = "#init"
        Else
            Select Case InfoBuffer(lv)
                Case InfoValue.InfoKeyBoard
                    'Keyboard this value has been written by key
                    lStatus = "s"

                Case InfoValue.InfoControllerPush
                    'Controller pushed this value
                    lStatus = "="

                ' Unlike GetValue, automatic pushes show a blank marker here, and the marker comes
                ' before the number, e.g. "*42".
                Case InfoValue.InfoAutomatic
                    'Controller pushed automatically
                    lStatus = " "

                Case InfoValue.InfoServiceMode
                    'Controller set in service mode
                    lStatus = "#"

                Case InfoValue.InfoSentFromStation
                    'Controller Has send to program but has not accepted it
                    lStatus = "*"

            End Select
            If DType = Value.MCRValue Then
                'Real value
                GetValue2 = lStatus & ValueBufferR(lv)
            Else
                GetValue2 = lStatus & ValueBufferI(lv)
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the newest sample's time in X and its value in Y, scaled by k and m when DoScale is
    ''' True. When pLastValue equals pEndValue, which Init sets to 0, it returns False and leaves X
    ''' and Y untouched.
    ''' </summary>
    Public Function GetRawValue(ByRef X As Double, ByRef Y As Double, ByVal DoScale As Boolean) As Boolean
        On Error Resume Next
        Dim i As Integer

        'Get a new value from buffer
        i = pLastValue
        If pLastValue = pEndValue Then
            GetRawValue = False
            Exit Function
        Else

            If DType = Value.MCRValue Then
                X = TimeBuffer(i)
                Y = ValueBufferR(i)
            Else
                X = TimeBuffer(i)
                Y = ValueBufferI(i)
            End If
            If DoScale Then Y = k * Y + m 'Rescale Y value to display
            GetRawValue = True
        End If
    End Function
    Public Sub UpdateLabel(ByVal lRefresh As Boolean, ByVal lg As System.Drawing.Graphics)
        Dim s As String = ""
        Dim x As Double
        On Error Resume Next

        ' The refresh interval is recomputed only when LogSet.UpdateTime changes. Example:
        ' UpdateTime 250 gives LabelUpdateTime 4, and the counter then runs 3, 2, 1, 0, -1, so the
        ' label is refreshed on one call in five, starting with the first call after a change.
        If Not OldUpdateTime = LogSet.UpdateTime Then
            OldUpdateTime = LogSet.UpdateTime
            LabelUpdateTime = CInt(Fix(1000 / LogSet.UpdateTime))
            LabelUpdateCounter = 0
        End If
        If oLabel Is Nothing Then Exit Sub

        LabelUpdateCounter = LabelUpdateCounter - 1

        ' The shared LogVersion counter advances once per call that has a label, whether or not it
        ' refreshes, and wraps from 1000000 back to 1.
        LogVersion = LogVersion + 1
        If LogVersion >= 1000000 Then
            LogVersion = 1
        End If
        If LabelUpdateCounter < 0 Then
            'Refresh Label
            LabelUpdateCounter = LabelUpdateTime
            s = GetValue()
            oLabel.SetValue(s, lRefresh, lg)
        End If
    End Sub

    Private Sub Class_Terminate_Renamed()
        On Error Resume Next
        oLabel = Nothing

    End Sub
    ''' <summary>
    ''' Number of valid samples: 0 when empty, pLastValue + 1 before the first wrap, 1000 after.
    ''' </summary>
    Public ReadOnly Property Nr() As Integer
        Get
            If pLastValue < 0 Then
                Return 0
            Else
                If Not BufferFull Then
                    Dim res As Integer
                    res = pLastValue + 1
                    Return res
                Else
                    Return 1000
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Copies every sample written after index lLastPtr, oldest first, into new Double arrays and
    ''' returns how many it copied. It leaves lLastPtr on the last index copied, so the next call
    ''' continues from there. Pass -1 for a first read: an unwrapped buffer yields slots 0 to
    ''' pLastValue, a full one all 1000 starting just after pLastValue.
    ''' </summary>
    Public Function GetBuffers(ByRef lTimeBuffer() As Double, ByRef rValBuffer() As Double, ByRef lLastPtr As Integer) As Integer
        Dim NValues As Integer
        Dim i As Integer
        Dim Ptr As Integer
        If pLastValue < 0 Then
            Return 0
        End If
        If BufferFull Then
            'Get everything as we are not synchrone...
            If lLastPtr = -1 Then
                'Get everything
                NValues = 1000
                lLastPtr = pLastValue
            Else
                ' A negative difference means the writer wrapped since the last read. Example:
                ' lLastPtr 998 and pLastValue 2 give -996 + 1000 = 4 samples, slots 999, 0, 1 and
                ' 2.
                NValues = pLastValue - lLastPtr
                If NValues < 0 Then NValues = 1000 + NValues
            End If
        Else
            If lLastPtr = -1 Then
                NValues = pLastValue + 1
                lLastPtr = -1
            Else
                NValues = pLastValue - lLastPtr
            End If
        End If
        Dim k As Integer
        k = 0
        i = lLastPtr
        ' With no new samples NValues is 0, so the arrays come back empty, the loop does not run
        ' and lLastPtr is unchanged.
        ReDim lTimeBuffer(NValues - 1)
        ReDim rValBuffer(NValues - 1)
        Do Until k = NValues
            i = i + 1
            If i >= 1000 Then i = 0
            lTimeBuffer(k) = TimeBuffer(i)
            If DType = Value.MCRValue Then
                rValBuffer(k) = ValueBufferR(i)
            Else
                rValBuffer(k) = ValueBufferI(i)
            End If
            k = k + 1
        Loop
        lLastPtr = i
        Return NValues
    End Function
    ''' <summary>
    ''' Sets NDec to two minus the truncated base-10 exponent of mMax, never below zero. Example:
    ''' mMax 7 gives Log10 0.85, truncated to 0, so NDec 2 and "0.00". mMax 345 gives 2 and "0", and
    ''' mMax 0.05 gives -1.3, truncated to -1, so NDec 3 and "0.000".
    ''' </summary>
    Private Sub CalcNewMaxMin()
        'CalcNew Decimals
        If mMax = 0 Then Return
        Dim x As Double
        x = Math.Log10(Math.Abs(mMax))
        x = Fix(x) 'Truncate
        x = x * -1 + 2
        If x < 0 Then x = 0

        NDec = CInt(x)
        sFormat = Nothing
        If NDec = 0 Then
            sFormat = "0"
        Else
            sFormat = New String("0"c, NDec)
            sFormat = "0." & sFormat
        End If
    End Sub

End Class
