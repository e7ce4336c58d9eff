''' <summary>The contract master as loaded into SeriesArr from series.mas.</summary>
Public Class frmQR_SeriesMaster
    Inherits frmQR_Base

    Public Sub New()
        MyBase.New("Contract Master", "Contract Id|I", "Contract Code|S", "Contract Name|S", "Contract Type|S", "Product Id|I", _
                   "Product Code|S", "Product Type|S", "Underlying Id|I", "Multiplier|R", "Price Denominator|I", "Market Lot|I", _
                   "Depth|I", "Call/Put|S", "Option Type|S", "Strike Price|R", "Near Contract Id|I", "Far Contract Id|I", _
                   "Start Date|S", "Expiry Date|S", "DPR High %|R", "DPR Low %|R", "Contract Month|S")
    End Sub

    Protected Overrides Sub FillData()
        If Init.SeriesArr Is Nothing Then Exit Sub
        For i As Integer = 1 To Init.SeriesArr.GetLength(0) - 1
            With Init.SeriesArr(i)
                AddRow(.SeriesId, .SeriesCode, .SeriesName, .SeriesType, .ProdId, .ProdCode, .ProdType, .AssetId, .Multiplier, _
                       .PriceDenom, .MarketLot, .C_Depth, .Call_Put, .OptionType, .StrikePrice, .NearSeriesId, .FarSeriesId, _
                       .SeriesStartDate, .SeriesExpDate, .DPRPerc_High, .DPRPerc_Low, .ContractMonth)
            End With
        Next
    End Sub
End Class
