''' <summary>
''' Hidden form that owns the timers of ssrvTCPClientText2: tmr ticks once a second (TickSec and
''' the connect/alive/reconnect countdowns), tmrSlow and tmrFast (off) are handed to a protocol object to use.
''' NrOfUsers counts the clients using it; the client closes it when the count drops below 1.
''' </summary>
Friend Class ssrvfTCPCLient
    Inherits System.Windows.Forms.Form

    Public NrOfUsers As Integer
    Public tmr As New Timer With {.Interval = 1000, .Enabled = True}
    Public tmrSlow As New Timer With {.Interval = 1000}
    Public tmrFast As New Timer With {.Interval = 100}
End Class
