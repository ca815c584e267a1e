''' <summary>
''' One setup page of a unit: "ga" serial ports (file 1536), "ha" clocks (1538), "ia" network
''' (1621), registered by modSetup.Init*Setup. Settings are numbered 1 to Nr in AddSetup order,
''' which is the order the unit asks for them; the forms keep that number in each control's Tag.
''' ValueVect holds the Int32 values of the setup file (SREC.DecodeSrecordSetup); each setting
''' reads its value at index SetupID, an sIP setting the four bytes from SetupID on.
''' </summary>
Friend Class cSetup
    Public RefName As String
    Public SetupType As String
    Public Icon As String
    Public SetupTab As Integer
    Public Nr As Integer
    Public ValueVect() As Integer

    ' Text = TextString index of the caption, DataType = LType, Table = Tabell or Limits index.
    Private mDef() As typSetup
    Private mSetupID() As Integer

    Public Sub AddSetup(ByVal TextNr As Integer, ByVal LType As Integer, ByVal TabNr As Integer, ByVal SetupID As Integer)
        Nr = Nr + 1
        ReDim Preserve mDef(Nr)
        ReDim Preserve mSetupID(Nr)
        mDef(Nr).Text = TextNr
        mDef(Nr).DataType = LType
        mDef(Nr).Table = TabNr
        mSetupID(Nr) = SetupID
    End Sub

    Public Sub GetSetupDef(ByVal Index As Object, ByRef TabNr As Integer, ByRef SetupID As Integer, ByRef LType As Integer)
        TabNr = mDef(CInt(Index)).Table
        SetupID = mSetupID(CInt(Index))
        LType = mDef(CInt(Index)).DataType
    End Sub

    Public Function GetText(ByVal Index As Object) As String
        GetText = TextString(mDef(CInt(Index)).Text)
    End Function

    ''' <summary>
    ''' Choice settings (LType stxt) give their table text, sIP settings the dotted address, all
    ''' others the stored number; the base time (sBASE_TIM) is shown converted by its callers.
    ''' </summary>
    Public Function GetValueText(ByVal Index As Object) As String
        On Error Resume Next
        Dim i As Integer = CInt(Index)
        Dim id As Integer = mSetupID(i)
        Select Case mDef(i).DataType
            Case stxt
                GetValueText = GetTabText(SetupTab, mDef(i).Table, ValueVect(id))
            Case sIP
                GetValueText = ValueVect(id) & "." & ValueVect(id + 1) & "." & ValueVect(id + 2) & "." & ValueVect(id + 3)
            Case Else
                GetValueText = CStr(ValueVect(id))
        End Select
    End Function

    ''' <summary>
    ''' Reverse of GetValueText. The base time comes in ms as frmCLOCKSettings shows it: a whole
    ''' number is stored as it is, anything else negated in thousandths ("0.5" gives -500).
    ''' </summary>
    Public Sub SetValueText(ByVal Index As Object, ByVal s As String)
        On Error Resume Next
        Dim i As Integer = CInt(Index)
        Dim id As Integer = mSetupID(i)
        Dim k As Integer
        Select Case mDef(i).DataType
            Case stxt
                With Tabs(SetupTab).Tabell(mDef(i).Table)
                    For k = 0 To .Nr - 1
                        If .Values(k).Text = s Then ValueVect(id) = .Values(k).Value : Exit For
                    Next
                End With
            Case sIP
                Dim v() As String = Split(Trim(s), ".")
                For k = 0 To 3
                    ValueVect(id + k) = CInt(v(k))
                Next
            Case sBASE_TIM
                Dim ms As Single = Val(s)
                If ms = Int(ms) Then ValueVect(id) = CInt(ms) Else ValueVect(id) = -CInt(ms * 1000)
            Case Else
                ValueVect(id) = CInt(s)
        End Select
    End Sub

    ''' <summary>
    ''' Setup text for the unit: the page's command word, then one answer per setting in AddSetup
    ''' order; choices as the unit's lower-case words (TextString "yes", "none", "hardware", ...),
    ''' the base time in ms. The CAN settings are answered only on CAN drives (frmComm shows them
    ''' only there) and the unit number only where the network version has it (frmNetworksettings).
    ''' </summary>
    Public Function CreateEditString() As String
        On Error Resume Next
        Dim s As String
        Dim i, id As Integer
        Select Case SetupType
            Case "ga"
                s = "setup" & vbCr
            Case "ha"
                s = "clconf" & vbCr
            Case "ia"
                s = "ipconfig" & vbCr
        End Select
        For i = 1 To Nr
            id = mSetupID(i)
            If SetupType = "ga" And (id = SETUP_CAN_START Or id = SETUP_CAN_START + 1) And CurrentUnit.Controller_type <> DriveTypes.DT_ServoCan Then Continue For
            If SetupType = "ia" And id = 8 And GetNetVersion() = 0 Then Continue For
            If mDef(i).DataType = sBASE_TIM And ValueVect(id) < 0 Then
                s = s & (-ValueVect(id) / 1000).ToString(Globalization.CultureInfo.InvariantCulture) & vbCr
            Else
                s = s & LCase(GetValueText(i)) & vbCr
            End If
        Next
        CreateEditString = s
    End Function

    ''' <summary>
    ''' Opens the page's dialog (late-bound from frmMain.LVDBLCLICK); True when it saved to the unit.
    ''' </summary>
    Public Function ShowSetup(ByRef owner As Form, ByRef t As TelnetConnection) As Boolean
        Select Case SetupType
            Case "ga"
                ShowSetup = frmComm.ShowWindow(Me, owner, t)
            Case "ha"
                ShowSetup = frmCLOCKSettings.ShowWindow(Me, owner, t)
            Case "ia"
                ShowSetup = frmNetworksettings.ShowWindow(Me, owner, t)
        End Select
    End Function
End Class
