''' <summary>Asked of the server: request 1443 (no payload), reply 1543 with 12-byte rows.</summary>
Public Class frmGroupLimit
    Inherits frmQR_Base

    Public Sub New()
        MyBase.New("Group Limits", 1443, 1543, "Group Id|I|4", "Trading Limit|I|4", "Utilised Limit|I|4")
    End Sub
End Class
