''' <summary>The day's figures of each contract in MWArr, prices scaled by the contract's PriceDenom.</summary>
Public Class frmQR_MarketSummary
    Inherits frmQR_Base

    Public Sub New()
        MyBase.New("Market Summary", "Contract Code|S", "Open|R", "High|R", "Low|R", "Close|R", "Last Traded Price|R", _
                   "Last Traded Qty|I", "Last Trade Time|S", "Volume|I", "Value|R", "No. of Trades|I", "Open Interest|I")
    End Sub

    Protected Overrides Sub FillData()
        If Init.MWArr Is Nothing Then Exit Sub
        For i As Integer = 1 To Init.MWArr.GetLength(0) - 1
            Dim Denom As Double = Init.SeriesArr(i).PriceDenom
            With Init.MWArr(i)
                AddRow(.SeriesCode, .OpenPrice / Denom, .HighPrice / Denom, .LowPrice / Denom, .ClosePrice / Denom, _
                       .LastTradePrice / Denom, .LastTradeQty, .LastTrdTime, .TotVol, .TotValue / 100, .NoOfTrades, .OpenInt)
            End With
        Next
    End Sub
End Class
