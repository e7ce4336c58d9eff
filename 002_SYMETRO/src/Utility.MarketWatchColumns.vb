' Builds the market-watch column table by filling entries 0 through 30 of the shared array
' Init.MWColArr with fixed metadata for each column. Each column gets an id, internal name,
' caption, a NUMERIC or CHARACTER kind, a STATIC_VAL or DYNAMIC_VAL subtype, a width, a current
' index, a .NET type name, a size, a visibility flag, a nullability flag and a scale. The single
' routine writes straight into the array through With blocks, so any code reading Init.MWColArr
' sees these values only after MakeMWColArr has run. Init.MWColArr must already be sized to hold
' index 30.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Math

Partial Module Utility

#Region "MakeMWColArr"
    ''' <summary>
    ''' Sets every field of all 31 entries in a fixed order and reads nothing, so calling it again
    ''' restores the same defaults over any earlier changes. ColId and ColCurrIdx are both set to
    ''' the array index for every entry. ColVisible is True for all of them. The function assigns no
    ''' return value, so callers use it only for its effect on Init.MWColArr.
    ''' </summary>
    Public Function MakeMWColArr()
        ' Each With block works on the array element itself, so the assignments inside it land
        ' directly in Init.MWColArr rather than in a separate copy.
        With Init.MWColArr(0)
            .ColId = 0
            .ColName = "ContractType"
            .ColDesc = "Contract Type"
            .ColType = Init.eMWColType.CHARACTER
            .ColSubType = Init.eMWColSubType.STATIC_VAL
            .ColWidth = 20
            .ColCurrIdx = 0
            .ColDataType = "System.String"
            ' ColDataSize is non-zero only for System.String columns. Here it is 1, while other
            ' string columns range up to 100 for ContractName. Numeric, date and decimal columns
            ' leave it at 0.
            .ColDataSize = 1
            .ColVisible = True
            .ColAllowDBNull = False
            .ColScale = 0
        End With
        With Init.MWColArr(1)
            .ColId = 1
            .ColName = "ContractCode"
            .ColDesc = "Contract Code"
            .ColType = Init.eMWColType.CHARACTER
            .ColSubType = Init.eMWColSubType.STATIC_VAL
            .ColWidth = 200
            .ColCurrIdx = 1
            .ColDataSize = 20
            .ColDataType = "System.String"
            .ColVisible = True
            .ColAllowDBNull = False
            .ColScale = 0
        End With
        ' ContractId is the first NUMERIC column, and it is held as System.Int32. Like
        ' ContractType and ContractCode it is STATIC_VAL and does not allow DBNull.
        With Init.MWColArr(2)
            .ColId = 2
            .ColName = "ContractId"
            .ColDesc = "Contract Id"
            .ColType = Init.eMWColType.NUMERIC
            .ColSubType = Init.eMWColSubType.STATIC_VAL
            .ColWidth = 70
            .ColCurrIdx = 2
            .ColDataSize = 0
            .ColDataType = "System.Int32"
            .ColVisible = True
            .ColAllowDBNull = False
            .ColScale = 0
        End With
        With Init.MWColArr(3)
            .ColId = 3
            .ColName = "ProductCode"
            .ColDesc = "Product Code"
            .ColType = Init.eMWColType.CHARACTER
            .ColSubType = Init.eMWColSubType.STATIC_VAL
            .ColWidth = 100
            .ColCurrIdx = 3
            .ColDataSize = 20
            .ColDataType = "System.String"
            .ColVisible = True
            .ColAllowDBNull = False
            .ColScale = 0
        End With
        ' BuySpread, BuyQty, SellSpread and SellQty are typed NUMERIC by ColType but carry
        ' System.String as ColDataType with size 15. Code that branches on ColType and code that
        ' branches on ColDataType will therefore treat these four columns differently.
        With Init.MWColArr(4)
            .ColId = 4
            .ColName = "BuySpread"
            .ColDesc = "Buy Spread"
            .ColType = Init.eMWColType.NUMERIC
            .ColSubType = Init.eMWColSubType.DYNAMIC_VAL
            .ColWidth = 100
            .ColCurrIdx = 4
            .ColDataSize = 15
            .ColDataType = "System.String"
            .ColVisible = True
            .ColAllowDBNull = True
            .ColScale = 0
        End With
        ' ColScale is non-zero only on System.Decimal columns in this table. Price columns such as
        ' BuyPrice, SellPrice, LastTrdPrice, ClosePrice, HighPrice, LowPrice, Multiplier and
        ' AvgTrdPrice use 4. DeviationPerc, CostOfCarry, UnderlyingValue and ValTraded use 2.
        With Init.MWColArr(5)
            .ColId = 5
            .ColName = "BuyPrice"
            .ColDesc = "Buy Price"
            .ColType = Init.eMWColType.NUMERIC
            .ColSubType = Init.eMWColSubType.DYNAMIC_VAL
            .ColWidth = 100
            .ColCurrIdx = 5
            .ColDataSize = 0
            .ColDataType = "System.Decimal"
            .ColVisible = True
            .ColAllowDBNull = True
            .ColScale = 4
        End With
        ' BuyQty is one of only two columns with width 50; SellQty is the other. These are the
        ' narrowest columns apart from ContractType at 20.
        With Init.MWColArr(6)
            .ColId = 6
            .ColName = "BuyQty"
            .ColDesc = "Buy Qty"
            .ColType = Init.eMWColType.NUMERIC
            .ColSubType = Init.eMWColSubType.DYNAMIC_VAL
            .ColWidth = 50
            .ColCurrIdx = 6
            .ColDataSize = 15
            .ColDataType = "System.String"
            .ColVisible = True
            .ColAllowDBNull = True
            .ColScale = 0
        End With
        With Init.MWColArr(7)
            .ColId = 7
            .ColName = "SellSpread"
            .ColDesc = "Sell Spread"
            .ColType = Init.eMWColType.NUMERIC
            .ColSubType = Init.eMWColSubType.DYNAMIC_VAL
            .ColWidth = 100
            .ColCurrIdx = 7
            .ColDataSize = 15
            .ColDataType = "System.String"
            .ColVisible = True
            .ColAllowDBNull = True
            .ColScale = 0
        End With
        With Init.MWColArr(8)
            .ColId = 8
            .ColName = "SellPrice"
            .ColDesc = "Sell Price"
            .ColType = Init.eMWColType.NUMERIC
            .ColSubType = Init.eMWColSubType.DYNAMIC_VAL
            .ColWidth = 100
            .ColCurrIdx = 8
            .ColDataSize = 0
            .ColDataType = "System.Decimal"
            .ColVisible = True
            .ColAllowDBNull = True
            .ColScale = 4
        End With
        With Init.MWColArr(9)
            .ColId = 9
            .ColName = "SellQty"
            .ColDesc = "Sell Qty"
            .ColType = Init.eMWColType.NUMERIC
            .ColSubType = Init.eMWColSubType.DYNAMIC_VAL
            .ColWidth = 50
            .ColCurrIdx = 9
            .ColDataSize = 15
            .ColDataType = "System.String"
            .ColVisible = True
            .ColAllowDBNull = True
            .ColScale = 0
        End With
        ' LastTrdPrice is DYNAMIC_VAL and allows DBNull, which matches the other dynamic price
        ' columns, HighPrice, LowPrice and AvgTrdPrice.
        With Init.MWColArr(10)
            .ColId = 10
            .ColName = "LastTrdPrice"
            .ColDesc = "Last Trade Price"
            .ColType = Init.eMWColType.NUMERIC
            .ColSubType = Init.eMWColSubType.DYNAMIC_VAL
            .ColWidth = 100
            .ColCurrIdx = 10
            .ColDataSize = 0
            .ColDataType = "System.Decimal"
            .ColVisible = True
            .ColAllowDBNull = True
            .ColScale = 4
        End With
        ' ClosePrice is the only price column with subtype STATIC_VAL. Every other price column
        ' (Buy, Sell, LastTrd, High, Low, AvgTrd) is DYNAMIC_VAL.
        With Init.MWColArr(11)
            .ColId = 11
            .ColName = "ClosePrice"
            .ColDesc = "Close Price"
            .ColType = Init.eMWColType.NUMERIC
            .ColSubType = Init.eMWColSubType.STATIC_VAL
            .ColWidth = 100
            .ColCurrIdx = 11
            .ColDataSize = 0
            .ColDataType = "System.Decimal"
            .ColVisible = True
            .ColAllowDBNull = True
            .ColScale = 4
        End With
        ' DeviationPerc is a DYNAMIC_VAL decimal column. It keeps 2 decimal places of scale rather
        ' than the 4 used by the price columns around it.
        With Init.MWColArr(12)
            .ColId = 12
            .ColName = "DeviationPerc"
            .ColDesc = "Deviation %"
            .ColType = Init.eMWColType.NUMERIC
            .ColSubType = Init.eMWColSubType.DYNAMIC_VAL
            .ColWidth = 100
            .ColCurrIdx = 12
            .ColDataSize = 0
            .ColDataType = "System.Decimal"
            .ColVisible = True
            .ColAllowDBNull = True
            .ColScale = 2
        End With
        With Init.MWColArr(13)
            .ColId = 13
            .ColName = "HighPrice"
            .ColDesc = "High Price"
            .ColType = Init.eMWColType.NUMERIC
            .ColSubType = Init.eMWColSubType.DYNAMIC_VAL
            .ColWidth = 100
            .ColCurrIdx = 13
            .ColDataSize = 0
            .ColDataType = "System.Decimal"
            .ColVisible = True
            .ColAllowDBNull = True
            .ColScale = 4
        End With
        With Init.MWColArr(14)
            .ColId = 14
            .ColName = "LowPrice"
            .ColDesc = "Low Price"
            .ColType = Init.eMWColType.NUMERIC
            .ColSubType = Init.eMWColSubType.DYNAMIC_VAL
            .ColWidth = 100
            .ColCurrIdx = 14
            .ColDataSize = 0
            .ColDataType = "System.Decimal"
            .ColVisible = True
            .ColAllowDBNull = True
            .ColScale = 4
        End With
        ' CostOfCarry, UnderlyingValue and ClosePrice are the STATIC_VAL decimal columns that
        ' still allow DBNull. In contrast, Multiplier, which is also STATIC_VAL decimal, is set to
        ' disallow it.
        With Init.MWColArr(15)
            .ColId = 15
            .ColName = "CostOfCarry"
            .ColDesc = "Cost Of Carry"
            .ColType = Init.eMWColType.NUMERIC
            .ColSubType = Init.eMWColSubType.STATIC_VAL
            .ColWidth = 80
            .ColCurrIdx = 15
            .ColDataSize = 0
            .ColDataType = "System.Decimal"
            .ColVisible = True
            .ColAllowDBNull = True
            .ColScale = 2
        End With
        ' MarketLot is the only column typed System.Int16. Any value stored through this column
        ' definition must therefore lie within -32768 to 32767.
        With Init.MWColArr(16)
            .ColId = 16
            .ColName = "MarketLot"
            .ColDesc = "Market Lot"
            .ColType = Init.eMWColType.NUMERIC
            .ColSubType = Init.eMWColSubType.STATIC_VAL
            .ColWidth = 70
            .ColCurrIdx = 16
            .ColDataSize = 0
            .ColDataType = "System.Int16"
            .ColVisible = True
            .ColAllowDBNull = False
            .ColScale = 0
        End With
        With Init.MWColArr(17)
            .ColId = 17
            .ColName = "ProductType"
            .ColDesc = "Prod. Type"
            .ColType = Init.eMWColType.CHARACTER
            .ColSubType = Init.eMWColSubType.STATIC_VAL
            .ColWidth = 60
            .ColCurrIdx = 17
            .ColDataSize = 4
            .ColDataType = "System.String"
            .ColVisible = True
            .ColAllowDBNull = False
            .ColScale = 0
        End With
        ' Maturity is marked CHARACTER in ColType but holds System.DateTime in ColDataType.
        ' ColType and ColDataType must not be assumed to agree when adding formatting or parsing
        ' by either field.
        With Init.MWColArr(18)
            .ColId = 18
            .ColName = "Maturity"
            .ColDesc = "Maturity"
            .ColType = Init.eMWColType.CHARACTER
            .ColSubType = Init.eMWColSubType.STATIC_VAL
            .ColWidth = 75
            .ColCurrIdx = 18
            .ColDataSize = 0
            .ColDataType = "System.DateTime"
            .ColVisible = True
            .ColAllowDBNull = False
            .ColScale = 0
        End With
        With Init.MWColArr(19)
            .ColId = 19
            .ColName = "UnderlyingCode"
            .ColDesc = "Underlying Code"
            .ColType = Init.eMWColType.CHARACTER
            .ColSubType = Init.eMWColSubType.STATIC_VAL
            .ColWidth = 200
            .ColCurrIdx = 19
            .ColDataSize = 20
            .ColDataType = "System.String"
            .ColVisible = True
            .ColAllowDBNull = False
            .ColScale = 0
        End With
        With Init.MWColArr(20)
            .ColId = 20
            .ColName = "UnderlyingValue"
            .ColDesc = "Underlying Value"
            .ColType = Init.eMWColType.NUMERIC
            .ColSubType = Init.eMWColSubType.STATIC_VAL
            .ColWidth = 100
            .ColCurrIdx = 20
            .ColDataSize = 0
            .ColDataType = "System.Decimal"
            .ColVisible = True
            .ColAllowDBNull = True
            .ColScale = 2
        End With
        ' ContractName has the largest width (500) and the largest ColDataSize (100) of all 31
        ' columns.
        With Init.MWColArr(21)
            .ColId = 21
            .ColName = "ContractName"
            .ColDesc = "Contract Name"
            .ColType = Init.eMWColType.CHARACTER
            .ColSubType = Init.eMWColSubType.STATIC_VAL
            .ColWidth = 500
            .ColCurrIdx = 21
            .ColDataSize = 100
            .ColDataType = "System.String"
            .ColVisible = True
            .ColAllowDBNull = False
            .ColScale = 0
        End With
        ' PrevOpenInt is STATIC_VAL, while the OpenInt and ChangeInOpenInt columns that follow it
        ' are DYNAMIC_VAL, even though all three share the same type.
        With Init.MWColArr(22)
            .ColId = 22
            .ColName = "PrevOpenInt"
            .ColDesc = "Prev. Open Int."
            .ColType = Init.eMWColType.NUMERIC
            .ColSubType = Init.eMWColSubType.STATIC_VAL
            .ColWidth = 90
            .ColCurrIdx = 22
            .ColDataSize = 0
            ' PrevOpenInt, OpenInt and ChangeInOpenInt share the System.Int32 type, so each is
            ' held within -2147483648 to 2147483647.
            .ColDataType = "System.Int32"
            .ColVisible = True
            .ColAllowDBNull = True
            .ColScale = 0
        End With
        With Init.MWColArr(23)
            .ColId = 23
            .ColName = "OpenInt"
            .ColDesc = "Open Int."
            .ColType = Init.eMWColType.NUMERIC
            .ColSubType = Init.eMWColSubType.DYNAMIC_VAL
            .ColWidth = 75
            .ColCurrIdx = 23
            .ColDataSize = 0
            .ColDataType = "System.Int32"
            .ColVisible = True
            .ColAllowDBNull = True
            .ColScale = 0
        End With
        With Init.MWColArr(24)
            .ColId = 24
            .ColName = "ChangeInOpenInt"
            .ColDesc = "Change in Open Int."
            .ColType = Init.eMWColType.NUMERIC
            .ColSubType = Init.eMWColSubType.DYNAMIC_VAL
            .ColWidth = 90
            .ColCurrIdx = 24
            .ColDataSize = 0
            .ColDataType = "System.Int32"
            .ColVisible = True
            .ColAllowDBNull = True
            .ColScale = 0
        End With
        ' PQF is a CHARACTER column of size 10 with DBNull disallowed. It takes the same
        ' STATIC_VAL settings as the other descriptive string columns such as ProductType and
        ' TradingUnit.
        With Init.MWColArr(25)
            .ColId = 25
            .ColName = "PQF"
            .ColDesc = "PQF"
            .ColType = Init.eMWColType.CHARACTER
            .ColSubType = Init.eMWColSubType.STATIC_VAL
            .ColWidth = 75
            .ColCurrIdx = 25
            .ColDataSize = 10
            .ColDataType = "System.String"
            .ColVisible = True
            .ColAllowDBNull = False
            .ColScale = 0
        End With
        With Init.MWColArr(26)
            .ColId = 26
            .ColName = "TradingUnit"
            .ColDesc = "Trading Unit"
            .ColType = Init.eMWColType.CHARACTER
            .ColSubType = Init.eMWColSubType.STATIC_VAL
            .ColWidth = 90
            .ColCurrIdx = 26
            .ColDataSize = 15
            .ColDataType = "System.String"
            .ColVisible = True
            .ColAllowDBNull = False
            .ColScale = 0
        End With
        ' Multiplier is STATIC_VAL System.Decimal with scale 4. It and ValTraded are the only
        ' decimal columns set to disallow DBNull.
        With Init.MWColArr(27)
            .ColId = 27
            .ColName = "Multiplier"
            .ColDesc = "Multiplier"
            .ColType = Init.eMWColType.NUMERIC
            .ColSubType = Init.eMWColSubType.STATIC_VAL
            .ColWidth = 120
            .ColCurrIdx = 27
            .ColDataSize = 0
            .ColDataType = "System.Decimal"
            .ColVisible = True
            .ColAllowDBNull = False
            .ColScale = 4
        End With
        ' VolTraded and ValTraded are the only DYNAMIC_VAL columns with ColAllowDBNull set to
        ' False. Every other dynamic column in the table allows DBNull.
        With Init.MWColArr(28)
            .ColId = 28
            .ColName = "VolTraded"
            .ColDesc = "Vol. Traded"
            .ColType = Init.eMWColType.NUMERIC
            .ColSubType = Init.eMWColSubType.DYNAMIC_VAL
            .ColWidth = 90
            .ColCurrIdx = 28
            .ColDataSize = 0
            .ColDataType = "System.Int32"
            .ColVisible = True
            .ColAllowDBNull = False
            .ColScale = 0
        End With
        With Init.MWColArr(29)
            .ColId = 29
            .ColName = "ValTraded"
            .ColDesc = "Val. Traded"
            .ColType = Init.eMWColType.NUMERIC
            .ColSubType = Init.eMWColSubType.DYNAMIC_VAL
            .ColWidth = 100
            .ColCurrIdx = 29
            .ColDataSize = 0
            .ColDataType = "System.Decimal"
            .ColVisible = True
            .ColAllowDBNull = False
            .ColScale = 2
        End With
        ' AvgTrdPrice at index 30 is the last entry written, so the array must have an upper bound
        ' of at least 30. A new column would need the next index in both ColId and ColCurrIdx to
        ' keep the pattern used by every entry.
        With Init.MWColArr(30)
            .ColId = 30
            .ColName = "AvgTrdPrice"
            .ColDesc = "Avg. Trade Price"
            .ColType = Init.eMWColType.NUMERIC
            .ColSubType = Init.eMWColSubType.DYNAMIC_VAL
            .ColWidth = 100
            .ColCurrIdx = 30
            .ColDataSize = 0
            .ColDataType = "System.Decimal"
            .ColVisible = True
            .ColAllowDBNull = True
            .ColScale = 4
        End With

    End Function
#End Region

End Module
