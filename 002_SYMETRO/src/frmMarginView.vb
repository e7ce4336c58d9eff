''' <summary>The VaR and volatility of each asset, from broadcast 1714 (AssetViewArr).</summary>
Public Class frmMarginView
    Inherits frmQR_Broadcast

    ''' <summary>
    ''' Seven columns, in the same order as the arguments of AddRow below.
    ''' </summary>
    Public Sub New()
        MyBase.New("Margin View", "Asset Id|I", "Asset Code|S", "Current VaR %|R", "Day High VaR %|R", "Day Low VaR %|R", _
                   "Daily Volatility|R", "Annual Volatility|R")
    End Sub

    Protected Overrides Sub FillData()
        ' Nothing is shown until AssetViewArr exists. The loop starts at index 1, so element 0 is
        ' never listed.
        If Init.AssetViewArr Is Nothing Then Exit Sub
        For i As Integer = 1 To Init.AssetViewArr.GetLength(0) - 1
            With Init.AssetViewArr(i)
                ' Each figure is divided by 100, so a stored 250 shows as 2.5.
                AddRow(.AssetId, .AssetCode, .CurrVaRPerc / 100, .DayHighVaRPerc / 100, .DayLowVaRPerc / 100, .DayVol / 100, .AnnVol / 100)
            End With
        Next
    End Sub
End Class
