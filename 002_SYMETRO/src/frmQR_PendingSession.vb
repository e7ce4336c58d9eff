''' <summary>Asked of the server: request 1442 (no payload), reply 1542 with 20-byte rows.</summary>
Public Class frmQR_PendingSession
    Inherits frmQR_Base

    Public Sub New()
        MyBase.New("Pending Session Timing", 1442, 1542, "Session|E|4", "Start Time|T|8", "End Time|T|8")
    End Sub
End Class
