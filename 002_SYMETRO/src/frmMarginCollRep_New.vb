''' <summary>Margin utilisation and MTM of each client, from dsCLRM's ClientLevelMargin.</summary>
Public Class frmMarginCollRep_New
    Inherits frmQR_Base

    ''' <summary>
    ''' The title comes first, then eight columns written as "heading|letter". Each letter is passed
    ''' on to frmQR_Base as given.
    ''' </summary>
    Public Sub New()
        MyBase.New("Margin Utilization / MTM", "Client Code|S", "Client Type|S", "Collateral|R", "Trading Limit|R", _
                   "Total Margin|R", "MTM|R", "Pending Order Margin|R", "Status|S")
    End Sub

    ''' <summary>
    ''' Table columns are listed in heading order. Adding a column means changing both lists in
    ''' step.
    ''' </summary>
    Protected Overrides Sub FillData()
        AddRows(CLRM.dsCLRM.Tables("ClientLevelMargin"), "ClientCode", "ClientType", "CollateralAmt", "TradingLimit", _
                "TotalMargin", "CryMTMAmt", "PendOrdMargin", "Status")
    End Sub
End Class
