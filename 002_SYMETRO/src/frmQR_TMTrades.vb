''' <summary>The trades in dsCLRM's TradeBook: the download's and those made since.</summary>
Public Class frmQR_TMTrades
    Inherits frmQR_Base

    Public Sub New()
        MyBase.New("TM's Trades", "Contract|S", "Trade Id|S", "Order Id|S", "Client Code|S", "Client Type|S", "Buy/Sell|S", _
                   "Quantity|I", "Price|R", "Trade Value|R", "Time|S")
    End Sub

    Protected Overrides Sub FillData()
        AddRows(CLRM.dsCLRM.Tables("TradeBook"), "ContractId", "TradeId", "OrderId", "ClientCode", "ClientType", "BuySellFlag", _
                "Quantity", "Price", "TradeValue", "TimeStamp")
    End Sub
End Class
