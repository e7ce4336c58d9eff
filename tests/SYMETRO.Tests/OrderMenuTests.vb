Imports System.Windows.Forms

''' <summary>
''' Futures > Place Buy Orders with no market watch open: the order entry opens with no contract.
''' </summary>
<Collection("Init")>
Public Class OrderMenuTests

    <Fact>
    Public Sub OrderEntryWithNoContractOpens()
        ' As the download leaves them: entry 0 of both arrays is empty (contract 0, denominator 0).
        Init.SeriesArr = {New Init.tSeries, New Init.tSeries With {.SeriesId = 101, .SeriesCode = "GOLDDEC2026", .PriceDenom = 100}}
        Init.MWArr = {New Init.tMW, New Init.tMW With {.SeriesId = 101, .SeriesCode = "GOLDDEC2026", .AssetCode = "GOLD", .BBOArr = New Init.tBBO(4) {}}}
        Dim f As New frmOrder With {.FormType = "B"c}
        f.Show()
        Assert.Equal("Buy Order Entry", f.Text)
        ' Load ran to its end: the client type is chosen after the contract.
        Assert.Equal(0, f.cmbClientType.SelectedIndex)
        f.Close()
    End Sub

End Class
