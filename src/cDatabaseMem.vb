''' <summary>
''' Size of the unit's local pac area in bytes (local_size of file 1539), edited by frmDBMemSet.
''' </summary>
Friend Class cDatabaseMem
    Public Size_Renamed As Integer

    ''' <summary>
    ''' "config" of the unit's pac mode: the new size, then the two serial communication answers
    ''' as the last read of file 1539 left them (modPACS.Conf), then back to the unit prompt.
    ''' </summary>
    Public Function CreateEditString() As String
        On Error Resume Next
        CreateEditString = "pac" & vbCr & "config" & vbCr & Size_Renamed & vbCr & _
            IIf(Conf.s1_enable <> 0, "yes", "no") & vbCr & IIf(Conf.s2_enable <> 0, "yes", "no") & vbCr & "q " & vbCr
    End Function
End Class
