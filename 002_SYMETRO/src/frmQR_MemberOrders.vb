''' <summary>The pending orders, normal and stop-loss, that dsCLRM keeps from the download and since.</summary>
Public Class frmQR_MemberOrders
    Inherits frmQR_Base

    Public Sub New()
        MyBase.New("Member's Orders", "Contract|S", "Order Id|S", "Client Code|S", "Client Type|S", "Buy/Sell|S", "Order Type|S", _
                   "Order Quantity|I", "Pending Quantity|I", "Price|R", "Retention|S", "Time|S")
    End Sub

    Protected Overrides Sub FillData()
        AddRows(CLRM.dsCLRM.Tables("Orders"), "ContractId", "OrderId", "ClientCd", "ClientType", "BSFlag", "OrdType", _
                "OrgOrdQty", "PendOrdQty", "OrdPrice", "OrdRetention", "TimeStamp")
        AddRows(CLRM.dsCLRM.Tables("Orders_SL"), "ContractId", "OrderId", "ClientCd", "ClientType", "BSFlag", "OrdType", _
                "OrgOrdQty", "PendOrdQty", "OrdPrice", "OrdRetention", "TimeStamp_Ent")
    End Sub
End Class
