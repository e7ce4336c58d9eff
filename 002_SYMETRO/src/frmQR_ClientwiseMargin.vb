''' <summary>Each client's margin on each contract, from dsCLRM's ClientOpenPosMargin.</summary>
Public Class frmQR_ClientwiseMargin
    Inherits frmQR_Base

    Public Sub New()
        ' No request id is passed, so PacketRequestId stays 0 and every Query runs FillData over
        ' the program's own data instead of asking the server.
        MyBase.New("Clientwise Margin", "Client Code|S", "Client Type|S", "Contract|S", "Net Quantity|I", "Initial Margin|R", _
                   "ELM|R", "MTM|R", "Total Margin|R", "Pending Order Margin|R")
    End Sub

    Protected Overrides Sub FillData()
        ' Values go in by position, so these names must keep the order of the columns set in New.
        AddRows(CLRM.dsCLRM.Tables("ClientOpenPosMargin"), "ClientCode", "ClientType", "ContractId", "NetQty", "IMAmt", _
                "ELMAmt", "CryMTMAmt", "TotalMargin", "PendOrdMargin")
    End Sub
End Class
