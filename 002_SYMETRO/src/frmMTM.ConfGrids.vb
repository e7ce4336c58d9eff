Partial Public Class frmMTM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Daily MTM grid, columns in cMainGrid order.
    ''' </summary>
    Public Function ConfMainGrid()
        ' The name, width and letter lists each hold 19 entries, one per column, in cMainGrid
        ' order, which matches tmpTable_DGT built from that enum. Adding a column means extending
        ' all three lists.
        Utility.ConfGridCols(MainGrid,
            {"Trader Code", "Client Code", "Product", "Series", "Buy Qty", "Buy Value", "Avg. Buy Price", "Sell Qty", "Sell Value", "Avg. Sell Price",
             "Net Qty", "Net Value", "Net Price", "Market Price", "MTM Value of Position", "MTM Gain/Loss", "Client Type", "Group Id", "Series Id"},
            {80, 100, 80, 120, 70, 110, 90, 70, 110, 90, 70, 110, 90, 90, 120, 110, 50, 70, 70},
            "TTTTQPPQPPQPPPPPHHH")
    End Function

    ''' <summary>
    ''' Expiry MTM grid (previous positions and the day's trades), columns in cMainGrid_Expiry order.
    ''' </summary>
    Public Function ConfMainGrid_Expiry()
        ' The same scheme holds here, with 24 entries in cMainGrid_Expiry order. Group Id is the
        ' second column here, so a column index from the daily grid does not fit this one.
        Utility.ConfGridCols(MainGrid_Expiry,
            {"Trader Code", "Group Id", "Client Code", "Product", "Series", "Buy Qty", "Buy Value", "Avg. Buy Price", "Sell Qty", "Sell Value",
             "Avg. Sell Price", "Net Qty", "Net Value", "Net Price", "Market Price", "MTM Value of Position", "MTM Gain/Loss",
             "Prev. Buy Qty", "Prev. Sell Qty", "Prev. Close Price", "Today's Buy Qty", "Today's Sell Qty", "Client Type", "Series Id"},
            {80, 70, 100, 80, 120, 70, 110, 90, 70, 110, 90, 70, 110, 90, 90, 120, 110, 80, 80, 90, 90, 90, 50, 70},
            "TTTTTQPPQPPQPPPPPQQPQQHH")
    End Function

End Class
