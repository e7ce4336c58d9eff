Partial Public Class frmPendingOrders
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pending order grid, columns in cMainGrid order. Prices keep 4 decimals, as SaveToFile reads
    ''' them back from the cell text.
    ''' </summary>
    Public Function ConfMainGrid()
        Utility.ConfGridCols(MainGrid,
            {"Buy/Sell", "Symbol", "Product Code", "Underlying Code", "Maturity", "Call/Put", "Strike Price", "Quantity", "Price", "Protection",
             "Retention", "Days", "Order Id", "Order Type", "Client Type", "Client", "RR Flag", "Time", "Series Id", "Order Type Init", "Reply Code"},
            {50, 120, 80, 90, 80, 50, 80, 70, 90, 90, 60, 40, 130, 80, 50, 100, 50, 70, 60, 60, 60},
            "TTTTTTRQRRTQTTTTTTHHH")
    End Function

End Class
