''' <summary>Asked of the server: request 1446 (no payload), reply 1546 with 12-byte rows.</summary>
Public Class frmMemberTurnOver
    Inherits frmQR_Base

    Public Sub New()
        MyBase.New("Member Turnover", 1446, 1546, "Product|P|4", "Traded Quantity|I|4", "Turnover|I|4")
    End Sub
End Class
