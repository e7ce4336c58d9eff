Imports System.IO

''' <summary>Every trade of the download, as frmDownload writes them to the trade file.</summary>
Public Class frmQR_MemberTrades
    Inherits frmQR_Base

    Public Sub New()
        MyBase.New("Member's Trades", "Contract|S", "Trade Id|S", "Order Id|S", "Client Code|S", "Client Type|S", "Buy/Sell|S", _
                   "Quantity|I", "Price|R", "Time|S")
    End Sub

    Protected Overrides Sub FillData()
        If Not File.Exists(Init.PathStr & "\" & Init.TradeFileName) Then Exit Sub
        For Each Line As String In File.ReadAllLines(Init.PathStr & "\" & Init.TradeFileName)
            Dim F() As String = Line.Split("|"c)
            AddRow(Utility.GetSeriesCode(Val(F(0))), Trim(F(1)), Trim(F(5)), Trim(F(8)), F(9), F(10), Val(F(2)), _
                   Val(F(3)) / Init.SeriesArr(Utility.FindSeriesArrIndex(Val(F(0)))).PriceDenom, F(6))
        Next
    End Sub
End Class
