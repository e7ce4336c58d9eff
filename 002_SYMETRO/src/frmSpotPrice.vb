''' <summary>The spot prices of SpotPriceArr, which the download and broadcast 1718 fill.</summary>
Public Class frmSpotPrice
    Inherits frmQR_Broadcast

    Public Sub New()
        MyBase.New("Spot Price", "Asset|S", "Location|S", "Price|R", "Trend|S")
    End Sub

    Protected Overrides Sub FillData()
        For Each Spot As tSpotPrice In Init.SpotPriceArr
            AddRow(Spot.AssetName, Spot.Location, Spot.Price, Spot.Trend)
        Next
    End Sub
End Class
