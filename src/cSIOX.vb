' Holds the configuration of 60 SIOX module slots, each a cSIOXMOD object in colSiox with a type
' code and three channel settings. A flat integer vector with five entries per slot is written
' through ValueVect, which keeps a copy and pushes each slot's values into the matching collection
' object. GetLimits and GetLimitsS map a module type and a setting index (0 AI, 1 AO, 2 digital
' inputs) to a range, and a 0..0 range means the setting does not apply to that type.
' CreateEditString, SettingVisible and SetValues all decide what to emit or show from that rule.
' SetColumns must run before SetValues so the ListView has the five columns whose sub-items
' SetValues fills.
Option Compare Text
' ***************************************************************************************** 
'  cSIOX
' ----------------------------------------------------------------------------------
Option Explicit On
Imports System.Windows.Forms
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class cSIOX
	' Siox-Module anpassen
	Const SIOX_MODTYPE_NONE As Integer = 0
	''' <summary>
	''' Type codes shared by the value vector, GetSioxModText and GetSioxModNR; 0 marks an empty
	''' slot.
	''' </summary>
	Const SIOX_MODTYPE_S45 As Integer = 1
	Const SIOX_MODTYPE_S27 As Integer = 2
	Const SIOX_MODTYPE_S48 As Integer = 3
	Const SIOX_MODTYPE_S49 As Integer = 4
	Const SIOX_MODTYPE_S12 As Integer = 5
	Const SIOX_MODTYPE_SA1 As Integer = 6

	''' <summary>
	''' Keyed "R1".."R60" by the constructor; the ValueVect setter finds each slot's object through
	''' these keys.
	''' </summary>
	Public colSiox As Collection
	''' <summary>
	''' Read 1-based: slot i starts at (i-1)*5+1 and holds type, AI, AO and digital-input count, so
	''' slot 60 reads up to index 299; the fifth entry per slot is not read here.
	''' </summary>
	Dim lVect() As Integer
	Public FileNr As Integer

	''' <summary>
	''' Builds a line-per-value text: a "sioxset" header, then for each slot its type name followed
	''' only by the settings whose range is not 0..0. For example, an S48 slot gives "S48", its AI
	''' value and its AO value, but no digital-input line; an empty slot gives just "None". Anything
	''' reading this text must apply the same visibility rules to know how many lines belong to each
	''' slot.
	''' </summary>
	Public Function CreateEditString(ByRef b() As Integer) As String
		On Error Resume Next

		Dim a As String

		a = "sioxset" & vbCr
		Dim i As Integer
		For i = 1 To 60
			' For example, i=1 gives 1, i=2 gives 6, i=60 gives 296.
			Dim nextPosInArray As Integer = (i - 1) * 5 + 1			' Offset in der SIOX-Liste
			Dim lMod As Integer = b(nextPosInArray)					' Modultyp
			Dim s As String = GetSioxModText(lMod)
			a = a & s & vbCr
			If SIOX_MODTYPE_NONE <> lMod Then
				If SettingVisible(lMod, 0) Then
					a = a & b(nextPosInArray + 1) & vbCr
				End If
				If SettingVisible(lMod, 1) Then
					a = a & b(nextPosInArray + 2) & vbCr
				End If
				If SettingVisible(lMod, 2) Then
					a = a & b(nextPosInArray + 3) & vbCr
				End If
			End If
		Next i
		Return a
	End Function
	''' <summary>
	''' Same table as GetLimits, reached through the type name; unknown text converts to 0 and so
	''' yields 0..0. Both tables must be changed together to keep them in step. For an nr outside
	''' 0..2, lMin and lmax are left unchanged.
	''' </summary>
	Public Sub GetLimitsS(ByVal ModTypeS As String, ByVal nr As Integer, ByRef lMin As Integer, ByRef lmax As Integer)
		On Error Resume Next

		Dim modType As Integer = GetSioxModNR(ModTypeS)
		Select Case modType
			Case SIOX_MODTYPE_NONE
				lMin = 0
				lmax = 0
			Case SIOX_MODTYPE_S45
				lMin = 0
				lmax = 0
			Case SIOX_MODTYPE_S27
				Select Case nr
					Case 0 ' AI	0 
						lMin = 0
						lmax = 0
					Case 1 ' AO	0 
						lMin = 0
						lmax = 0
					' Only the bounds are returned; the steps listed in these trailing comments
					' are not enforced here.
					Case 2 ' DI 	8	16	24	32	40	48	56	64	
						lMin = 0
						lmax = 64
				End Select
			Case SIOX_MODTYPE_S48
				Select Case nr
					Case 0 ' AI	0	1	2	3	4	5	6	7	8	9	10	11	12	13	14	15	16	
						lMin = 0
						lmax = 16
					Case 1 ' AO	0	1	2	
						lMin = 0
						lmax = 2
					Case 2 ' DI 	   
						lMin = 0
						lmax = 0
				End Select
			Case SIOX_MODTYPE_S49
				Select Case nr
					Case 0 ' AI 
						lMin = 0
						lmax = 0
					Case 1 ' AO 	0	2	4	6	8	
						lMin = 0
						lmax = 8
					Case 2 ' DI 	   
						lMin = 0
						lmax = 0
				End Select
			Case SIOX_MODTYPE_S12
				Select Case nr
					Case 0 ' AI 0 2 4 6 8 
						lMin = 0
						lmax = 8
					Case 1 ' AO	0	1	2	3	
						lMin = 0
						lmax = 3
					Case 2 ' DI 0 2 4 6 8
						lMin = 0
						lmax = 8
				End Select
			Case SIOX_MODTYPE_SA1
				Select Case nr
					Case 0 ' AI	0	1	2	3	4	5	6	7	8	9	10	11	12	13	14	15	16	
						lMin = 0
						lmax = 16
					Case 1 ' AO	0	1	2	
						lMin = 0
						lmax = 2
					Case 2 ' DI 
						lMin = 0
						lmax = 0
				End Select
			Case Else
		End Select
	End Sub

	''' <summary>
	''' Every listed range starts at 0, so a setting applies exactly when lmax is above 0. None and
	''' S45 have no settings at all. For an unknown type code or an nr outside 0..2, the ByRef
	''' arguments are left as the caller passed them.
	''' </summary>
	Public Sub GetLimits(ByVal modType As Integer, ByVal nr As Integer, ByRef lMin As Integer, ByRef lmax As Integer)
		On Error Resume Next

		Select Case modType
			Case SIOX_MODTYPE_NONE
				lMin = 0
				lmax = 0
			Case SIOX_MODTYPE_S45
				lMin = 0
				lmax = 0
			Case SIOX_MODTYPE_S27
				Select Case nr
					Case 0 ' AI	0 
						lMin = 0
						lmax = 0
					Case 1 ' AO	0 
						lMin = 0
						lmax = 0
					Case 2 ' DI 	8	16	24	32	40	48	56	64	
						lMin = 0
						lmax = 64
				End Select
			Case SIOX_MODTYPE_S48
				Select Case nr
					Case 0 ' AI	0	1	2	3	4	5	6	7	8	9	10	11	12	13	14	15	16	
						lMin = 0
						lmax = 16
					Case 1 ' AO	0	1	2	
						lMin = 0
						lmax = 2
					Case 2 ' DI 	   
						lMin = 0
						lmax = 0
				End Select
			Case SIOX_MODTYPE_S49
				Select Case nr
					Case 0 ' AI 
						lMin = 0
						lmax = 0
					Case 1 ' AO 	0	2	4	6	8	
						lMin = 0
						lmax = 8
					Case 2 ' DI 	   
						lMin = 0
						lmax = 0
				End Select
			Case SIOX_MODTYPE_S12
				Select Case nr
					Case 0 ' AI 0 2 4 6 8 
						lMin = 0
						lmax = 8
					Case 1 ' AO	0	1	2	3	
						lMin = 0
						lmax = 3
					Case 2 ' DI 0 2 4 6 8
						lMin = 0
						lmax = 8
				End Select
			Case SIOX_MODTYPE_SA1
				Select Case nr
					Case 0 ' AI	0	1	2	3	4	5	6	7	8	9	10	11	12	13	14	15	16	
						lMin = 0
						lmax = 16
					Case 1 ' AO	0	1	2	
						lMin = 0
						lmax = 2
					Case 2 ' DI 
						lMin = 0
						lmax = 0
				End Select
			Case Else
		End Select
	End Sub
    ''' <summary>
    ''' Inverse of GetSioxModNR for codes 0 to 6; any other code gives "Invalid value", which
    ''' GetSioxModNR turns back into 0.
    ''' </summary>
    Public Function GetSioxModText(ByVal modType As Integer) As String
        On Error Resume Next

        Select Case modType
            Case SIOX_MODTYPE_NONE
                Return "None"
            Case SIOX_MODTYPE_S45
                Return "S45"
            Case SIOX_MODTYPE_S27
                Return "S27"
            Case SIOX_MODTYPE_S48
                Return "S48"
            Case SIOX_MODTYPE_S49
                Return "S49"
            Case SIOX_MODTYPE_S12
                Return "S12"
            Case SIOX_MODTYPE_SA1
                Return "SA1"
            Case Else
                Return "Invalid value"
        End Select
    End Function

	''' <summary>
	''' Trims and upper-cases the name first; unrecognised text falls through without assignment and
	''' returns the default 0, the same as "None".
	''' </summary>
	Public Function GetSioxModNR(ByVal str1 As String) As Integer
		On Error Resume Next

		str1 = UCase(str1)
		str1 = Trim(str1)
		Select Case str1
			Case "NONE"
				GetSioxModNR = SIOX_MODTYPE_NONE
			Case "S45"
				GetSioxModNR = SIOX_MODTYPE_S45
			Case "S27"
				GetSioxModNR = SIOX_MODTYPE_S27
			Case "S48"
				GetSioxModNR = SIOX_MODTYPE_S48
			Case "S49"
				GetSioxModNR = SIOX_MODTYPE_S49
			Case "S12"
				GetSioxModNR = SIOX_MODTYPE_S12
			Case "SA1"
				GetSioxModNR = SIOX_MODTYPE_SA1
			Case Else
		End Select
	End Function

	''' <summary>
	''' Column order matches the sub-item indexes 1 to 4 that SetValues fills; the address is the
	''' item text itself.
	''' </summary>
	Public Sub SetColumns(ByRef lv As ListView)
		On Error Resume Next

		lv.Columns.Clear()
		lv.Items.Clear()
		lv.View = View.Details
		lv.Columns.Add("Address")
		lv.Columns.Add("Module type")
		lv.Columns.Add("AI active until channel")
		lv.Columns.Add("AO active until channel")
		lv.Columns.Add("Number of digital inputs")
	End Sub

	''' <summary>
	''' True when the range is not 0..0. With every range starting at 0, that means its maximum is
	''' above 0.
	''' </summary>
	Public Function SettingVisibleS(ByVal ModTypeS As String, ByVal nr As Integer) As Boolean
		On Error Resume Next

		Dim lMin As Integer
		Dim lmax As Integer
		GetLimitsS(ModTypeS, nr, lMin, lmax)
		If lMin = 0 And lmax = 0 Then
			SettingVisibleS = False
		Else
			SettingVisibleS = True
		End If
	End Function
	''' <summary>
	''' Starts from zeroed locals, so an unknown type or nr, which GetLimits leaves untouched, gives
	''' False.
	''' </summary>
	Public Function SettingVisible(ByVal modType As Integer, ByVal nr As Integer) As Boolean
		On Error Resume Next

		Dim lMin As Integer
		Dim lmax As Integer
		GetLimits(modType, nr, lMin, lmax)
		If lMin = 0 And lmax = 0 Then
			SettingVisible = False
		Else
			SettingVisible = True
		End If
	End Function

    ''' <summary>
    ''' Collects the Tag of each selected row, which SetValues set to the slot's cSIOXMOD object,
    ''' and opens the setup form only when at least one row is selected. Otherwise it returns the
    ''' default False.
    ''' </summary>
    Public Function ShowSetup(ByRef owner As Windows.Forms.Form, _
                              ByRef lt As TelnetConnection, _
                              ByRef lv As ListView) As Boolean
        On Error Resume Next

        Dim myCol As New Collection
        ' first build a sub collection of selected items
        For Each itm As ListViewItem In lv.Items
            If itm.Selected Then
                myCol.Add(itm.Tag)
            End If
        Next
        If myCol.Count > 0 Then
            ShowSetup = frmSioxSetup.ShowWindow(Me, myCol, owner, lt, "")
        End If
    End Function

    ''' <summary>
    ''' The getter hands out a copy, so a caller editing the returned array does not change the
    ''' stored vector.
    ''' </summary>
    Public Property ValueVect() As Integer()
        Get
            On Error Resume Next
            ' 60 Module mit je 5 Parameter
            ValueVect = CType(VB6.CopyArray(lVect), Integer())
        End Get
        Set(ByVal Value As Integer())
            On Error Resume Next

            ' The setter stores a copy, then writes each slot's first four values into the object
            ' keyed "R" & i; the fifth value stays only in lVect.
            lVect = CType(VB6.CopyArray(Value), Integer())
            Dim i As Integer
            For i = 1 To 60
                Dim nIdx As Integer = (i - 1) * 5 + 1
                Dim x As cSIOXMOD
                x = Nothing
                x = colSiox("R" & i)
                x.ModType = lVect(nIdx)
                x.AIActive = lVect(nIdx + 1)
                x.AOActive = lVect(nIdx + 2)
                x.NrDigitalIn = lVect(nIdx + 3)
            Next i
        End Set
    End Property
    ''' <summary>
    ''' Rebuilds one row per collection object in collection order, which is address order 1 to 60.
    ''' Each row's Tag keeps the object for ShowSetup. A fresh item has only its text sub-item, so
    ''' columns 1 to 4 are inserted; the overwrite branches handle rows that already have them.
    ''' </summary>
    Public Sub SetValues(ByRef lv As ListView)
        On Error Resume Next

        lv.Items.Clear()
        For Each x As cSIOXMOD In colSiox
            Dim li As ListViewItem
            li = lv.Items.Add(VB6.Format(x.Address, "00"), "r5")
            li.Tag = x
            ' modtype
            If li.SubItems.Count > 1 Then
                li.SubItems(1).Text = GetSioxModText(x.ModType)
            Else
                li.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, GetSioxModText(x.ModType)))
            End If
            Dim tmpMin As Integer
            Dim tmpMax As Integer
            ' AI active
            GetLimits(x.ModType, 0, tmpMin, tmpMax)
            ' A setting the module type does not use is shown as "N/A" instead of its stored
            ' number.
            If tmpMin = 0 And tmpMax = 0 Then
                If li.SubItems.Count > 2 Then
                    li.SubItems(2).Text = "N/A"
                Else
                    li.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, "N/A"))
                End If
            Else
                If li.SubItems.Count > 2 Then
                    li.SubItems(2).Text = x.AIActive
                Else
                    li.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, x.AIActive))
                End If
            End If

            ' AO active
            GetLimits(x.ModType, 1, tmpMin, tmpMax)
            If tmpMin = 0 And tmpMax = 0 Then
                If li.SubItems.Count > 3 Then
                    li.SubItems(3).Text = "N/A"
                Else
                    li.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, "N/A"))
                End If
            Else
                If li.SubItems.Count > 3 Then
                    li.SubItems(3).Text = x.AOActive
                Else
                    li.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, x.AOActive))
                End If
            End If

            ' nr digital in
            GetLimits(x.ModType, 2, tmpMin, tmpMax)
            If tmpMin = 0 And tmpMax = 0 Then
                If li.SubItems.Count > 4 Then
                    li.SubItems(4).Text = "N/A"
                Else
                    li.SubItems.Insert(4, New ListViewItem.ListViewSubItem(Nothing, "N/A"))
                End If
            Else
                If li.SubItems.Count > 4 Then
                    li.SubItems(4).Text = x.NrDigitalIn
                Else
                    li.SubItems.Insert(4, New ListViewItem.ListViewSubItem(Nothing, x.NrDigitalIn))
                End If
            End If

        Next
    End Sub

#Region "Class Events"
	Private Sub Class_Initialize_Renamed()
		On Error Resume Next

		' Creates all 60 slot objects up front with addresses 1 to 60, so every key the ValueVect
		' setter looks up exists.
		colSiox = New Collection
		FileNr = 1622
		Dim i As Integer
		For i = 1 To 60
			Dim x As cSIOXMOD
			x = Nothing
			x = New cSIOXMOD
			x.Address = i
			colSiox.Add(x, "R" & x.Address)
		Next
	End Sub
	''' <summary>
	''' Runs the initialization so colSiox is filled before any other member is used.
	''' </summary>
	Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub

	Private Sub Class_Terminate_Renamed()
		colSiox = Nothing
	End Sub
#End Region

End Class
