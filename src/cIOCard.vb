' Models one I/O card with its number, card type, controller type and a collection of cIO points,
' one per entry of the global IOPOINTERS table, built at construction. Assigning ValueVect stores
' a copy of an integer vector and reads the card type from it. It then pushes a copy of the
' vector, plus Controller_type, nr and FileNr, into every point, so set those fields before
' assigning the vector. CreateEditString and GetUnitTypeText turn the number, card type and used
' flag into text.
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class cIOCard
    Public Text As String
    Public nr As Integer
    Public CARDTYPE As Integer
    Public FileNr As Integer
    Public colIOS As Collection
    Public Controller_type As Integer 'Types is defined as in modIOSetup
    Public CardUsed As Boolean

    Private lVect() As Integer

    Public Function CreateEditString() As String
        On Error Resume Next
        Dim s As String
        Dim i As Integer

        'Denhet och text
        s = "iosetup " & nr & " pt" & vbCr
        ' Card 1 gets a unit type line only when Controller_type is 3, while any other card always
        ' gets one. Example: nr 2, CARDTYPE 0 and CardUsed True give "iosetup 2 pt", "SCC", "yes",
        ' then six bare carriage returns.
        If nr = 1 Then
            If Controller_type = 3 Then
                'Only controller 3 has startup in egenkort
                s = s & GetUnitTypeText() & vbCr
            End If
        Else
            s = s & GetUnitTypeText() & vbCr
        End If

        If CardUsed Then
            s = s & "yes" & vbCr
        Else
            s = s & "no" & vbCr
        End If
        s = s & vbCr 'Text enter

        'Skip warning statuses
        Dim k As Integer
        For k = 1 To 4
            s = s & vbCr
        Next k

        CreateEditString = s
    End Function
    Public Function GetCardUsed() As String
        On Error Resume Next
        If lVect(141) = 1 Then
            GetCardUsed = "Yes"
        Else
            GetCardUsed = "No"
        End If
    End Function
    ''' <summary>
    ''' Called from New while nr is still 0, so every point starts with CardNR 0 until ValueVect is
    ''' assigned.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        On Error Resume Next
        Dim i As Integer
        Dim j As Integer
        Dim c As cIO
        colIOS = New Collection
        For j = 1 To IOPOINTERS.Nr
            c = Nothing
            c = New cIO
            c.IO_TYPE = IOPOINTERS.IOPOINTER(j).LTYPE
            c.Text = IOPOINTERS.IOPOINTER(j).LTEXT
            c.CardNR = nr
            colIOS.Add(c)
        Next
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub
    Public Property ValueVect() As Integer()
        Get
            On Error Resume Next
            ValueVect = VB6.CopyArray(lVect)
        End Get
        Set(ByVal Value As Integer())
            On Error Resume Next
            lVect = VB6.CopyArray(Value)
            ' GetUnitTypeText reads CARDTYPE, so the unit type text follows element 266 of the
            ' last vector assigned.
            CARDTYPE = lVect(266)
            Dim c As cIO
            For Each c In colIOS
                'Give cards vect in order to make it's own citys
                c.ValueVect = VB6.CopyArray(lVect)
                c.Controller_type = Controller_type
                c.CardNR = nr
                c.FileNr = FileNr
            Next

        End Set
    End Property
    ''' <summary>
    ''' Card 1 reports XC01 or XC03 and other cards SCC or KX3; any nonzero CARDTYPE selects the
    ''' second name.
    ''' </summary>
    Public Function GetUnitTypeText() As String
        On Error Resume Next
        Dim i As Integer

        i = CARDTYPE
        If nr = 1 Then
            If i = 0 Then
                GetUnitTypeText = "XC01"
            Else
                GetUnitTypeText = "XC03"
            End If
        Else
            If i = 0 Then
                GetUnitTypeText = "SCC"
            Else
                GetUnitTypeText = "KX3"
            End If
        End If
    End Function
End Class
