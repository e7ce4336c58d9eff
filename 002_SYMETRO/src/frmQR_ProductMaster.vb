''' <summary>The product master as loaded into ProdArr from product.mas.</summary>
Public Class frmQR_ProductMaster
    Inherits frmQR_Base

    Public Sub New()
        MyBase.New("Product Master", "Product Id|I", "Product Type|S", "Product Code|S", "Underlying Id|I", "Underlying Code|S", _
                   "Underlying Type|S", "Multiplier|R", "Market Lot|I", "Settlement Type|S", "Price Quotation Factor|S", _
                   "Tick Size|I", "Price Denominator|I", "Trading Unit|S")
    End Sub

    Protected Overrides Sub FillData()
        If Init.ProdArr Is Nothing Then Exit Sub
        For i As Integer = 1 To Init.ProdArr.GetLength(0) - 1
            With Init.ProdArr(i)
                AddRow(.ProdId, .ProdType, .ProdCode, .AssetId, .AssetCode, .AssetType, .Multiplier, .MarketLot, .SettleType, _
                       .PQFactStr, .TickSize, .PriceDenom, .TreadingUnit)
            End With
        Next
    End Sub
End Class
