''' <summary>
''' Protocol object that a Connected_renamed handler may attach to ssrvTCPClientText2.objProtoCol;
''' the client hands it the timers of its hidden form and calls Terminate on disconnect. No
''' handler in the program attaches one.
''' </summary>
Friend Class ssrvProtoCol
    Public Parent As ssrvTCPClientText2
    Public tmrSlow As Timer
    Public tmrFast As Timer
    Public CheckInterval As Integer

    Public Sub Terminate()
        tmrSlow = Nothing
        tmrFast = Nothing
    End Sub
End Class
