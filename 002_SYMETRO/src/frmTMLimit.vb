''' <summary>Asked of the server: request 1444 (no payload), reply 1544 with 16-byte rows.</summary>
Public Class frmTMLimit
    Inherits frmQR_Base

    Public Sub New()
        MyBase.New("TM Limits", 1444, 1544, "Member Code|S|7", "|X|1", "Trading Limit|I|4", "Utilised Limit|I|4")
    End Sub
End Class
