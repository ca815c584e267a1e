''' <summary>
''' One pac (process data area) of the unit, as modPACS.DecodePacFile reads it from file 1539:
''' media ("G", "L" or "B"), name, type ("SPAC" or "SLIST") and signal counts. The *0 counts are
''' those of pac 0, the others those of pacs 1 to NrOfPacs of a list. The data vectors hold the
''' values of the one pac last read with datapac (DecodeDataPac), from index 1.
''' </summary>
Friend Class cPac
    Public Media As String
    Public OldMedia As String
    Public PacName As String
    Public PacType As String
    Public RefName As String
    Public NrOfPacs As Integer
    Public N_R As Integer
    Public N_I As Integer
    Public N_L As Integer
    Public N_T As Integer
    Public N_R0 As Integer
    Public N_I0 As Integer
    Public N_L0 As Integer
    Public N_T0 As Integer

    Private mR() As Single
    Private mI() As Short
    Private mL() As Boolean

    ''' <summary>
    ''' Definition text sent in the unit's pac mode (after "pac", before "q"). One answer per
    ''' line, in the order of the fields of a record of file 1539: name, type, media, the counts
    ''' of pac 0 and, for a list, the counts of the other pacs and their number. NewPac gives
    ''' "new"; otherwise "old" with the media the pac had when it was loaded (OldMedia).
    ''' </summary>
    Public Function CreateEditString(ByVal NewPac As Boolean) As String
        On Error Resume Next
        Dim s As String
        If NewPac Then
            s = "new" & vbCr & PacName & vbCr
        Else
            s = "old" & vbCr & PacName & vbCr & OldMedia & vbCr
        End If
        s = s & LCase(PacType) & vbCr & Media & vbCr
        s = s & N_R0 & vbCr & N_I0 & vbCr & N_L0 & vbCr & N_T0 & vbCr
        If PacType = "SLIST" Then
            s = s & N_R & vbCr & N_I & vbCr & N_L & vbCr & N_T & vbCr & NrOfPacs & vbCr
        End If
        CreateEditString = s
    End Function

    ''' <summary>
    ''' datapac command for the "r", "i" or "l" values of pac Nr, e.g. "datapac G P1 0 r" and CR.
    ''' Empty when the pac has no values of that type; ExecuteCommand then skips the exchange.
    ''' DecodeDataPac removes this text, without its CR, from the reply.
    ''' </summary>
    Public Function CreateEditStringData(ByVal Nr As Integer, ByVal DataType As String) As String
        On Error Resume Next
        Dim n As Integer
        Select Case UCase(DataType)
            Case "R"
                If Nr = 0 Then n = N_R0 Else n = N_R
            Case "I"
                If Nr = 0 Then n = N_I0 Else n = N_I
            Case "L"
                If Nr = 0 Then n = N_L0 Else n = N_L
        End Select
        If n = 0 Then Return ""
        CreateEditStringData = "datapac " & Media & " " & PacName & " " & Nr & " " & LCase(DataType) & vbCr
    End Function

    ''' <summary>
    ''' The Get* subs hand out copies of the stored values; before the first datapac v is left as
    ''' it is.
    ''' </summary>
    Public Sub GetDataVectR(ByRef v() As Single)
        On Error Resume Next
        v = mR.Clone
    End Sub

    Public Sub GetDataVectI(ByRef v() As Short)
        On Error Resume Next
        v = mI.Clone
    End Sub

    Public Sub GetDataVectL(ByRef v() As Boolean)
        On Error Resume Next
        v = mL.Clone
    End Sub

    Public Sub SetDataVectR(ByRef v() As Single)
        mR = v.Clone
    End Sub

    Public Sub SetDataVectI(ByRef v() As Short)
        mI = v.Clone
    End Sub

    Public Sub SetDataVectL(ByRef v() As Boolean)
        mL = v.Clone
    End Sub
End Class
