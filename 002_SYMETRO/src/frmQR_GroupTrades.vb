''' <summary>
''' frmMTM's group trades query: request 1469 (no payload), reply 1569 in frmMTM's FldReply and
''' FldReplyDet layout (76-byte rows, 5 to a packet).
''' </summary>
Public Class frmQR_GroupTrades
    Inherits frmQR_Base

    Public Sub New()
        MyBase.New("Group Trades", 1469, 1569, "Group Id|I|4", "Contract|C|4", "Trade Id|I|4", "Quantity|I|4", "Price|R|4", _
                   "Order Id|S|16", "Trader Code|S|7", "Trade Time|T|8", "Order Time|T|8", "Client Code|S|12", _
                   "Buy/Sell|S|1", "Client Type|S|1", "Transaction Type|S|1", "|X|2")
    End Sub
End Class
