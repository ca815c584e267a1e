''' <summary>
''' Describes one wire for the decoder. SetDCode maps a one-byte code to a kind (mtype) and a data
''' type (mDataType), and marks some codes as expandable. The constructor creates the cExpand
''' collection, so it always exists.
''' </summary>
Friend Class dWire ' This class is only to be used by the decoder?

    Public mtype As Short
    Public Expandable As Boolean
    Public ExpandNr As Integer
    Public mDataType As Short
    Public Text As String
    ''' <summary>
    ''' Holds the last code passed to SetDCode.
    ''' </summary>
    Private mCode As Byte ' Internal default code
    Public cExpand As Collection 'Of Cexpand
    Public cWire_Renamed As cWire
    Public DCounter As Integer
    Public OldExpandNr As Integer
    Public WireNr As Byte ' Circuit number of this wire. For decoding.

    Public Sub SetDCode(ByVal bd As Byte)
        On Error Resume Next
        mCode = bd
        ' Codes 17 to 19 give mtype 1, codes 33 to 35 give mtype 2, and codes 49 to 52 give mtype
        ' 3. mDataType counts up from 1 within each group, e.g. 18 gives 2. Each expandable code
        ' is its plain counterpart plus 128, e.g. 145 = 17 + 128. An unlisted code leaves mtype
        ' and mDataType unchanged. Expandable is only ever set to True, never back to False, so a
        ' True value from an earlier call stays.
        Select Case bd
            Case 17
                mtype = 1
                mDataType = 1
            Case 145
                mtype = 1
                mDataType = 1
                Expandable = True
            Case 18
                mtype = 1
                mDataType = 2
            Case 146
                mtype = 1
                mDataType = 2
                Expandable = True
            Case 19
                mtype = 1
                mDataType = 3
            Case 147
                mtype = 1
                mDataType = 3
                Expandable = True

            Case 49
                mtype = 3
                mDataType = 1
            Case 177
                mtype = 3
                mDataType = 1
                Expandable = True
            Case 50
                mtype = 3
                mDataType = 2
            Case 178
                mtype = 3
                mDataType = 2
                Expandable = True
            Case 51
                mtype = 3
                mDataType = 3
            Case 179
                mtype = 3
                mDataType = 3
                Expandable = True
            Case 52
                mtype = 3
                mDataType = 4
            Case 180
                mtype = 3
                mDataType = 4
                Expandable = True

            Case 33
                mtype = 2
                mDataType = 1
            Case 161
                mtype = 2
                mDataType = 1
                Expandable = True
            Case 34
                mtype = 2
                mDataType = 2
            Case 162
                mtype = 2
                mDataType = 2
                Expandable = True
            Case 35
                mtype = 2
                mDataType = 3
            Case 163
                mtype = 2
                mDataType = 3
                Expandable = True
        End Select
    End Sub


    Private Sub Class_Initialize_Renamed()
        cExpand = New Collection
    End Sub

    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        cExpand = Nothing
    End Sub

End Class
