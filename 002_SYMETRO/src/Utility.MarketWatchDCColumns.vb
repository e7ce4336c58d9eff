' Builds two module-level tables of market-watch column descriptors and provides linear lookups
' into them. MakeMWColArr1 fills 31 entries of MWColArr with an id, a name, a caption, a
' character/numeric type, a static/dynamic sub-type and a width. MakeMWDCColArr fills 20 entries
' of MWDCColArr with the same fields plus a .NET type name, size, scale, nullability, visibility
' and a ColCurrIdx. In every entry, ColCurrIdx equals the MWColArr position of the corresponding
' field. Both fill routines write into arrays that must already exist with enough elements, and
' name lookups only find names once the matching fill routine has run. The four Find functions
' scan one table from position 0 and return the first matching position, or -1, either by
' case-insensitive name or by ColCurrIdx.
Option Strict Off
Option Explicit On

Partial Module Utility
    ''' <summary>
    ''' Populates positions 0 through 19 of MWDCColArr in place, so the array must already hold at
    ''' least 20 elements or an assignment past its end throws IndexOutOfRangeException. Every entry
    ''' here has ColVisible True and a ColId equal to its own position.
    ''' </summary>
    Function MakeMWDCColArr()
        MWDCColArr(0).ColId = 0
        MWDCColArr(0).ColName = "ContractId"
        MWDCColArr(0).ColDesc = "Contract Id"
        MWDCColArr(0).ColType = eMWColType.NUMERIC
        MWDCColArr(0).ColSubType = eMWColSubType.STATIC_VAL
        MWDCColArr(0).ColWidth = 70
        ' ColCurrIdx 2 is the position of SeriesId in MWColArr, so this contract id lines up with
        ' that series id column.
        MWDCColArr(0).ColCurrIdx = 2
        MWDCColArr(0).ColDataSize = 0
        MWDCColArr(0).ColDataType = "System.Int32"
        MWDCColArr(0).ColVisible = True
        ' Static descriptive entries disallow DBNull; only the dynamic price and quantity entries
        ' 5 to 11 and the average price at 19 set ColAllowDBNull True.
        MWDCColArr(0).ColAllowDBNull = False
        MWDCColArr(0).ColScale = 0

        MWDCColArr(1).ColId = 1
        MWDCColArr(1).ColName = "ContractCode"
        MWDCColArr(1).ColDesc = "Contract Code"
        MWDCColArr(1).ColType = eMWColType.CHARACTER
        MWDCColArr(1).ColSubType = eMWColSubType.STATIC_VAL
        MWDCColArr(1).ColWidth = 200
        MWDCColArr(1).ColCurrIdx = 1
        ' ColDataSize is nonzero exactly on the System.String entries (20 here, up to 100 for
        ' ContractName), and every numeric type name is paired with size 0.
        MWDCColArr(1).ColDataSize = 20
        MWDCColArr(1).ColDataType = "System.String"
        MWDCColArr(1).ColVisible = True
        MWDCColArr(1).ColAllowDBNull = False
        MWDCColArr(1).ColScale = 0

        MWDCColArr(2).ColId = 2
        MWDCColArr(2).ColName = "FContractId"
        MWDCColArr(2).ColDesc = "FContract Id"
        MWDCColArr(2).ColType = eMWColType.NUMERIC
        MWDCColArr(2).ColSubType = eMWColSubType.STATIC_VAL
        MWDCColArr(2).ColWidth = 70
        ' FContractId carries the same ColCurrIdx 2 as ContractId, so two entries of this table
        ' map to one MWColArr position.
        MWDCColArr(2).ColCurrIdx = 2
        MWDCColArr(2).ColDataSize = 0
        MWDCColArr(2).ColDataType = "System.Int32"
        MWDCColArr(2).ColVisible = True
        MWDCColArr(2).ColAllowDBNull = False
        MWDCColArr(2).ColScale = 0

        MWDCColArr(3).ColId = 3
        MWDCColArr(3).ColName = "FContractCode"
        MWDCColArr(3).ColDesc = "Fut.Cont. Code"
        MWDCColArr(3).ColType = eMWColType.CHARACTER
        MWDCColArr(3).ColSubType = eMWColSubType.STATIC_VAL
        MWDCColArr(3).ColWidth = 200
        ' FContractCode likewise shares ColCurrIdx 1 with ContractCode, which maps to SeriesCode
        ' at MWColArr position 1.
        MWDCColArr(3).ColCurrIdx = 1
        MWDCColArr(3).ColDataSize = 20
        MWDCColArr(3).ColDataType = "System.String"
        MWDCColArr(3).ColVisible = True
        MWDCColArr(3).ColAllowDBNull = False
        MWDCColArr(3).ColScale = 0

        MWDCColArr(4).ColId = 4
        MWDCColArr(4).ColName = "ProductCode"
        MWDCColArr(4).ColDesc = "Product Code"
        MWDCColArr(4).ColType = eMWColType.CHARACTER
        MWDCColArr(4).ColSubType = eMWColSubType.STATIC_VAL
        MWDCColArr(4).ColWidth = 100
        ' ProductCode points at MWColArr position 3, which also carries the name ProductCode, so a
        ' name lookup and an index lookup meet on the same field here.
        MWDCColArr(4).ColCurrIdx = 3
        MWDCColArr(4).ColDataSize = 20
        MWDCColArr(4).ColDataType = "System.String"
        MWDCColArr(4).ColVisible = True
        MWDCColArr(4).ColAllowDBNull = False
        MWDCColArr(4).ColScale = 0

        MWDCColArr(5).ColId = 5
        MWDCColArr(5).ColName = "BuyPrice"
        MWDCColArr(5).ColDesc = "Buy Price"
        MWDCColArr(5).ColType = eMWColType.NUMERIC
        MWDCColArr(5).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWDCColArr(5).ColWidth = 100
        ' ColCurrIdx 5 equals this entry's own ColId, but the two numbers part ways from SellPrice
        ' onward, so neither can stand in for the other.
        MWDCColArr(5).ColCurrIdx = 5
        MWDCColArr(5).ColDataSize = 0
        MWDCColArr(5).ColDataType = "System.Decimal"
        MWDCColArr(5).ColVisible = True
        MWDCColArr(5).ColAllowDBNull = True
        ' Every System.Decimal entry in this table uses ColScale 4 except ValTraded, which uses 2;
        ' non-decimal entries use 0.
        MWDCColArr(5).ColScale = 4

        MWDCColArr(6).ColId = 6
        MWDCColArr(6).ColName = "BuyQty"
        MWDCColArr(6).ColDesc = "Buy Qty"
        MWDCColArr(6).ColType = eMWColType.NUMERIC
        MWDCColArr(6).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWDCColArr(6).ColWidth = 50
        MWDCColArr(6).ColCurrIdx = 6
        ' ColType and ColDataType are set independently: BuyQty is classed NUMERIC while its
        ' ColDataType is System.String of size 15, the same pairing SellQty uses.
        MWDCColArr(6).ColDataSize = 15
        MWDCColArr(6).ColDataType = "System.String"
        MWDCColArr(6).ColVisible = True
        MWDCColArr(6).ColAllowDBNull = True
        MWDCColArr(6).ColScale = 0

        MWDCColArr(7).ColId = 7
        MWDCColArr(7).ColName = "SellPrice"
        MWDCColArr(7).ColDesc = "Sell Price"
        MWDCColArr(7).ColType = eMWColType.NUMERIC
        MWDCColArr(7).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWDCColArr(7).ColWidth = 100
        ' SellPrice is position 7 here but 8 in MWColArr, because MWColArr has SellSpread at 7
        ' with no counterpart in this table; a position in one table therefore does not address
        ' the same field in the other.
        MWDCColArr(7).ColCurrIdx = 8
        MWDCColArr(7).ColDataSize = 0
        MWDCColArr(7).ColDataType = "System.Decimal"
        MWDCColArr(7).ColVisible = True
        MWDCColArr(7).ColAllowDBNull = True
        MWDCColArr(7).ColScale = 4

        MWDCColArr(8).ColId = 8
        MWDCColArr(8).ColName = "SellQty"
        MWDCColArr(8).ColDesc = "Sell Qty"
        MWDCColArr(8).ColType = eMWColType.NUMERIC
        MWDCColArr(8).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWDCColArr(8).ColWidth = 50
        MWDCColArr(8).ColCurrIdx = 9
        MWDCColArr(8).ColDataSize = 15
        MWDCColArr(8).ColDataType = "System.String"
        MWDCColArr(8).ColVisible = True
        MWDCColArr(8).ColAllowDBNull = True
        MWDCColArr(8).ColScale = 0

        MWDCColArr(9).ColId = 9
        MWDCColArr(9).ColName = "LastTrdPrice"
        MWDCColArr(9).ColDesc = "Last Trade Price"
        MWDCColArr(9).ColType = eMWColType.NUMERIC
        MWDCColArr(9).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWDCColArr(9).ColWidth = 100
        MWDCColArr(9).ColCurrIdx = 10
        MWDCColArr(9).ColDataSize = 0
        MWDCColArr(9).ColDataType = "System.Decimal"
        MWDCColArr(9).ColVisible = True
        MWDCColArr(9).ColAllowDBNull = True
        MWDCColArr(9).ColScale = 4

        MWDCColArr(10).ColId = 10
        MWDCColArr(10).ColName = "HighPrice"
        MWDCColArr(10).ColDesc = "High Price"
        MWDCColArr(10).ColType = eMWColType.NUMERIC
        MWDCColArr(10).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWDCColArr(10).ColWidth = 100
        ' High and low prices map to MWColArr positions 13 and 14, passing over ClosePrice (11)
        ' and DeviationPerc (12), which have no entry in this table.
        MWDCColArr(10).ColCurrIdx = 13
        MWDCColArr(10).ColDataSize = 0
        MWDCColArr(10).ColDataType = "System.Decimal"
        MWDCColArr(10).ColVisible = True
        MWDCColArr(10).ColAllowDBNull = True
        MWDCColArr(10).ColScale = 4

        MWDCColArr(11).ColId = 11
        MWDCColArr(11).ColName = "LowPrice"
        MWDCColArr(11).ColDesc = "Low Price"
        MWDCColArr(11).ColType = eMWColType.NUMERIC
        MWDCColArr(11).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWDCColArr(11).ColWidth = 100
        MWDCColArr(11).ColCurrIdx = 14
        MWDCColArr(11).ColDataSize = 0
        MWDCColArr(11).ColDataType = "System.Decimal"
        MWDCColArr(11).ColVisible = True
        MWDCColArr(11).ColAllowDBNull = True
        MWDCColArr(11).ColScale = 4

        MWDCColArr(12).ColId = 12
        MWDCColArr(12).ColName = "MarketLot"
        MWDCColArr(12).ColDesc = "Market Lot"
        MWDCColArr(12).ColType = eMWColType.NUMERIC
        MWDCColArr(12).ColSubType = eMWColSubType.STATIC_VAL
        MWDCColArr(12).ColWidth = 70
        ' MarketLot is the only System.Int16 entry; it maps to MWColArr position 16, passing over
        ' CostOfCarry at 15.
        MWDCColArr(12).ColCurrIdx = 16
        MWDCColArr(12).ColDataSize = 0
        MWDCColArr(12).ColDataType = "System.Int16"
        MWDCColArr(12).ColVisible = True
        MWDCColArr(12).ColAllowDBNull = False
        MWDCColArr(12).ColScale = 0

        MWDCColArr(13).ColId = 13
        MWDCColArr(13).ColName = "ContractName"
        MWDCColArr(13).ColDesc = "Contract Name"
        MWDCColArr(13).ColType = eMWColType.CHARACTER
        MWDCColArr(13).ColSubType = eMWColSubType.STATIC_VAL
        MWDCColArr(13).ColWidth = 500
        ' ContractName maps to SeriesName at MWColArr position 21, passing over positions 17 to
        ' 20; its width of 500 is double the 250 that MWColArr gives SeriesName.
        MWDCColArr(13).ColCurrIdx = 21
        MWDCColArr(13).ColDataSize = 100
        MWDCColArr(13).ColDataType = "System.String"
        MWDCColArr(13).ColVisible = True
        MWDCColArr(13).ColAllowDBNull = False
        MWDCColArr(13).ColScale = 0

        MWDCColArr(14).ColId = 14
        MWDCColArr(14).ColName = "PQF"
        MWDCColArr(14).ColDesc = "PQF"
        MWDCColArr(14).ColType = eMWColType.CHARACTER
        MWDCColArr(14).ColSubType = eMWColSubType.STATIC_VAL
        MWDCColArr(14).ColWidth = 75
        ' PQF jumps to MWColArr position 25, so the open-interest columns at 22 to 24 have no
        ' entry in this table.
        MWDCColArr(14).ColCurrIdx = 25
        MWDCColArr(14).ColDataSize = 10
        MWDCColArr(14).ColDataType = "System.String"
        MWDCColArr(14).ColVisible = True
        MWDCColArr(14).ColAllowDBNull = False
        MWDCColArr(14).ColScale = 0

        MWDCColArr(15).ColId = 15
        MWDCColArr(15).ColName = "TradingUnit"
        MWDCColArr(15).ColDesc = "Trading Unit"
        MWDCColArr(15).ColType = eMWColType.CHARACTER
        MWDCColArr(15).ColSubType = eMWColSubType.STATIC_VAL
        MWDCColArr(15).ColWidth = 90
        MWDCColArr(15).ColCurrIdx = 26
        MWDCColArr(15).ColDataSize = 15
        MWDCColArr(15).ColDataType = "System.String"
        MWDCColArr(15).ColVisible = True
        MWDCColArr(15).ColAllowDBNull = False
        MWDCColArr(15).ColScale = 0

        MWDCColArr(16).ColId = 16
        MWDCColArr(16).ColName = "Multiplier"
        MWDCColArr(16).ColDesc = "Multiplier"
        MWDCColArr(16).ColType = eMWColType.NUMERIC
        MWDCColArr(16).ColSubType = eMWColSubType.STATIC_VAL
        ' Multiplier is 120 wide here but 80 in MWColArr; widths belong to each table and are not
        ' copied from one to the other.
        MWDCColArr(16).ColWidth = 120
        MWDCColArr(16).ColCurrIdx = 27
        MWDCColArr(16).ColDataSize = 0
        MWDCColArr(16).ColDataType = "System.Decimal"
        MWDCColArr(16).ColVisible = True
        MWDCColArr(16).ColAllowDBNull = False
        MWDCColArr(16).ColScale = 4

        MWDCColArr(17).ColId = 17
        MWDCColArr(17).ColName = "VolTraded"
        MWDCColArr(17).ColDesc = "Vol. Traded"
        MWDCColArr(17).ColType = eMWColType.NUMERIC
        MWDCColArr(17).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWDCColArr(17).ColWidth = 90
        MWDCColArr(17).ColCurrIdx = 28
        MWDCColArr(17).ColDataSize = 0
        MWDCColArr(17).ColDataType = "System.Int32"
        MWDCColArr(17).ColVisible = True
        ' VolTraded and ValTraded are dynamic yet disallow DBNull, unlike the dynamic entries 5 to
        ' 11 and 19.
        MWDCColArr(17).ColAllowDBNull = False
        MWDCColArr(17).ColScale = 0

        MWDCColArr(18).ColId = 18
        MWDCColArr(18).ColName = "ValTraded"
        MWDCColArr(18).ColDesc = "Val. Traded"
        MWDCColArr(18).ColType = eMWColType.NUMERIC
        MWDCColArr(18).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWDCColArr(18).ColWidth = 100
        MWDCColArr(18).ColCurrIdx = 29
        MWDCColArr(18).ColDataSize = 0
        MWDCColArr(18).ColDataType = "System.Decimal"
        MWDCColArr(18).ColVisible = True
        MWDCColArr(18).ColAllowDBNull = False
        ' ValTraded keeps scale 2, the only decimal entry here that does not use 4.
        MWDCColArr(18).ColScale = 2

        MWDCColArr(19).ColId = 19
        MWDCColArr(19).ColName = "AvgTrdPrice"
        MWDCColArr(19).ColDesc = "Avg. Trade Price"
        MWDCColArr(19).ColType = eMWColType.NUMERIC
        MWDCColArr(19).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWDCColArr(19).ColWidth = 100
        MWDCColArr(19).ColCurrIdx = 30
        MWDCColArr(19).ColDataSize = 0
        MWDCColArr(19).ColDataType = "System.Decimal"
        MWDCColArr(19).ColVisible = True
        ' AvgTrdPrice, at position 19, is the last entry written and maps to MWColArr position 30,
        ' the last position MakeMWColArr1 fills.
        MWDCColArr(19).ColAllowDBNull = True
        MWDCColArr(19).ColScale = 4
    End Function

    ''' <summary>
    ''' Scans MWColArr from position 0 and returns the first position whose ColName equals pColName
    ''' ignoring case, or -1 if there is none. For example, after MakeMWColArr1, "sellprice" returns
    ''' 8, and "ContractId" returns -1 because that name appears only in MWDCColArr.
    ''' </summary>
    Function MWArrFindByColName(pColName As String) As Integer
        ' The function name serves as the return variable, so -1 stays the result unless a match
        ' overwrites it.
        MWArrFindByColName = -1
        Dim lCnt As Integer = 0
        ' GetLength(0) is the element count of the first dimension; for an empty array the range
        ' is 0 To -1, the body never runs and -1 is returned.
        For lCnt = 0 To MWColArr.GetLength(0) - 1
            ' Both sides are upper-cased, so case alone never prevents a match, and Exit For keeps
            ' the first hit when a name repeats.
            If UCase$(MWColArr(lCnt).ColName) = UCase$(pColName) Then
                MWArrFindByColName = lCnt
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Same scan over MWDCColArr: "sellprice" gives 7 here, one less than in MWColArr, and
    ''' "SeriesId" gives -1 since that name exists only in MWColArr.
    ''' </summary>
    Function MWDCArrFindByColName(pColName As String) As Integer
        MWDCArrFindByColName = -1
        Dim lCnt As Integer = 0
        ' Bounded by MWDCColArr's own length, which differs from MWColArr's (20 entries filled
        ' against 31).
        For lCnt = 0 To MWDCColArr.GetLength(0) - 1
            If UCase$(MWDCColArr(lCnt).ColName) = UCase$(pColName) Then
                MWDCArrFindByColName = lCnt
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Finds the first MWColArr position whose ColCurrIdx equals pCurrIdx exactly, or returns -1.
    ''' MakeMWColArr1 does not assign ColCurrIdx, so results depend on whatever values those entries
    ''' already hold.
    ''' </summary>
    Function MWArrFindByCurrIdx(pCurrIdx As Integer) As Integer
        MWArrFindByCurrIdx = -1
        Dim lCnt As Integer = 0
        For lCnt = 0 To MWColArr.GetLength(0) - 1
            If MWColArr(lCnt).ColCurrIdx = pCurrIdx Then
                MWArrFindByCurrIdx = lCnt
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Maps an MWColArr position back to the MWDCColArr entry that refers to it: 13 gives 10
    ''' (HighPrice), and 4 gives -1 because no entry refers to BuySpread. For 2 it gives 0 rather
    ''' than 2, since ContractId and FContractId share that value and the first match wins.
    ''' </summary>
    Function MWDCArrFindByCurrIdx(pCurrIdx As Integer) As Integer
        MWDCArrFindByCurrIdx = -1
        Dim lCnt As Integer = 0
        For lCnt = 0 To MWDCColArr.GetLength(0) - 1
            ' Any Integer is accepted, and a value outside the stored set simply falls through to
            ' -1.
            If MWDCColArr(lCnt).ColCurrIdx = pCurrIdx Then
                MWDCArrFindByCurrIdx = lCnt
                Exit For
            End If
        Next
    End Function


    ''' <summary>
    ''' Fills positions 0 through 30 of MWColArr, so at least 31 elements must already exist. Only
    ''' ColId, ColName, ColDesc, ColType, ColSubType and ColWidth are set, and the remaining
    ''' descriptor fields, ColCurrIdx among them, are left as they were. ColId again equals the
    ''' position.
    ''' </summary>
    Function MakeMWColArr1()
        MWColArr(0).ColId = 0
        MWColArr(0).ColName = "SeriesType"
        MWColArr(0).ColDesc = "Series Type"
        MWColArr(0).ColType = eMWColType.CHARACTER
        MWColArr(0).ColSubType = eMWColSubType.STATIC_VAL
        MWColArr(0).ColWidth = 20

        MWColArr(1).ColId = 1
        MWColArr(1).ColName = "SeriesCode"
        MWColArr(1).ColDesc = "Series Code"
        MWColArr(1).ColType = eMWColType.CHARACTER
        MWColArr(1).ColSubType = eMWColSubType.STATIC_VAL
        MWColArr(1).ColWidth = 100

        MWColArr(2).ColId = 2
        MWColArr(2).ColName = "SeriesId"
        MWColArr(2).ColDesc = "Series Id"
        MWColArr(2).ColType = eMWColType.NUMERIC
        MWColArr(2).ColSubType = eMWColSubType.STATIC_VAL
        MWColArr(2).ColWidth = 70

        MWColArr(3).ColId = 3
        MWColArr(3).ColName = "ProductCode"
        MWColArr(3).ColDesc = "Product Code"
        MWColArr(3).ColType = eMWColType.CHARACTER
        MWColArr(3).ColSubType = eMWColSubType.STATIC_VAL
        MWColArr(3).ColWidth = 100

        MWColArr(4).ColId = 4
        ' BuySpread at position 4 has no counterpart in MWDCColArr; no ColCurrIdx there holds 4.
        MWColArr(4).ColName = "BuySpread"
        MWColArr(4).ColDesc = "Buy Spread"
        MWColArr(4).ColType = eMWColType.NUMERIC
        MWColArr(4).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWColArr(4).ColWidth = 100

        MWColArr(5).ColId = 5
        MWColArr(5).ColName = "BuyPrice"
        MWColArr(5).ColDesc = "Buy Price"
        MWColArr(5).ColType = eMWColType.NUMERIC
        MWColArr(5).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWColArr(5).ColWidth = 100

        MWColArr(6).ColId = 6
        MWColArr(6).ColName = "BuyQty"
        MWColArr(6).ColDesc = "Buy Qty"
        MWColArr(6).ColType = eMWColType.NUMERIC
        MWColArr(6).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWColArr(6).ColWidth = 50

        ' SellSpread occupies position 7, which pushes SellPrice to 8 and SellQty to 9 in this
        ' table.
        MWColArr(7).ColId = 7
        MWColArr(7).ColName = "SellSpread"
        MWColArr(7).ColDesc = "Sell Spread"
        MWColArr(7).ColType = eMWColType.NUMERIC
        MWColArr(7).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWColArr(7).ColWidth = 100

        MWColArr(8).ColId = 8
        MWColArr(8).ColName = "SellPrice"
        MWColArr(8).ColDesc = "Sell Price"
        MWColArr(8).ColType = eMWColType.NUMERIC
        MWColArr(8).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWColArr(8).ColWidth = 100

        MWColArr(9).ColId = 9
        MWColArr(9).ColName = "SellQty"
        MWColArr(9).ColDesc = "Sell Qty"
        MWColArr(9).ColType = eMWColType.NUMERIC
        MWColArr(9).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWColArr(9).ColWidth = 50

        MWColArr(10).ColId = 10
        MWColArr(10).ColName = "LastTrdPrice"
        MWColArr(10).ColDesc = "Last Trade Price"
        MWColArr(10).ColType = eMWColType.NUMERIC
        MWColArr(10).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWColArr(10).ColWidth = 100

        ' ClosePrice is the only price column marked STATIC_VAL; the buy, sell, last, high, low
        ' and average prices are all DYNAMIC_VAL.
        MWColArr(11).ColId = 11
        MWColArr(11).ColName = "ClosePrice"
        MWColArr(11).ColDesc = "Close Price"
        MWColArr(11).ColType = eMWColType.NUMERIC
        MWColArr(11).ColSubType = eMWColSubType.STATIC_VAL
        MWColArr(11).ColWidth = 100

        MWColArr(12).ColId = 12
        MWColArr(12).ColName = "DeviationPerc"
        MWColArr(12).ColDesc = "Deviation %"
        MWColArr(12).ColType = eMWColType.NUMERIC
        MWColArr(12).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWColArr(12).ColWidth = 100

        MWColArr(13).ColId = 13
        MWColArr(13).ColName = "HighPrice"
        MWColArr(13).ColDesc = "High Price"
        MWColArr(13).ColType = eMWColType.NUMERIC
        MWColArr(13).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWColArr(13).ColWidth = 100

        MWColArr(14).ColId = 14
        MWColArr(14).ColName = "LowPrice"
        MWColArr(14).ColDesc = "Low Price"
        MWColArr(14).ColType = eMWColType.NUMERIC
        MWColArr(14).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWColArr(14).ColWidth = 100

        MWColArr(15).ColId = 15
        MWColArr(15).ColName = "CostOfCarry"
        MWColArr(15).ColDesc = "Cost Of Carry"
        MWColArr(15).ColType = eMWColType.NUMERIC
        MWColArr(15).ColSubType = eMWColSubType.STATIC_VAL
        MWColArr(15).ColWidth = 80

        MWColArr(16).ColId = 16
        MWColArr(16).ColName = "MarketLot"
        MWColArr(16).ColDesc = "Market Lot"
        MWColArr(16).ColType = eMWColType.NUMERIC
        MWColArr(16).ColSubType = eMWColSubType.STATIC_VAL
        MWColArr(16).ColWidth = 70

        MWColArr(17).ColId = 17
        MWColArr(17).ColName = "ProductType"
        MWColArr(17).ColDesc = "Prod. Type"
        MWColArr(17).ColType = eMWColType.CHARACTER
        MWColArr(17).ColSubType = eMWColSubType.STATIC_VAL
        MWColArr(17).ColWidth = 60

        MWColArr(18).ColId = 18
        MWColArr(18).ColName = "Maturity"
        MWColArr(18).ColDesc = "Maturity"
        MWColArr(18).ColType = eMWColType.CHARACTER
        MWColArr(18).ColSubType = eMWColSubType.STATIC_VAL
        MWColArr(18).ColWidth = 75

        MWColArr(19).ColId = 19
        MWColArr(19).ColName = "AssetCode"
        MWColArr(19).ColDesc = "Asset Code"
        MWColArr(19).ColType = eMWColType.CHARACTER
        MWColArr(19).ColSubType = eMWColSubType.STATIC_VAL
        MWColArr(19).ColWidth = 100

        MWColArr(20).ColId = 20
        MWColArr(20).ColName = "AssetValue"
        MWColArr(20).ColDesc = "Asset Value"
        MWColArr(20).ColType = eMWColType.NUMERIC
        MWColArr(20).ColSubType = eMWColSubType.STATIC_VAL
        MWColArr(20).ColWidth = 100

        MWColArr(21).ColId = 21
        MWColArr(21).ColName = "SeriesName"
        MWColArr(21).ColDesc = "Series Name"
        MWColArr(21).ColType = eMWColType.CHARACTER
        MWColArr(21).ColSubType = eMWColSubType.STATIC_VAL
        MWColArr(21).ColWidth = 250

        ' PrevOpenInt is static while OpenInt and ChangeInOpenInt at 23 and 24 are dynamic; none
        ' of the three is referenced from MWDCColArr.
        MWColArr(22).ColId = 22
        MWColArr(22).ColName = "PrevOpenInt"
        MWColArr(22).ColDesc = "Prev. Open Int."
        MWColArr(22).ColType = eMWColType.NUMERIC
        MWColArr(22).ColSubType = eMWColSubType.STATIC_VAL
        MWColArr(22).ColWidth = 90

        MWColArr(23).ColId = 23
        MWColArr(23).ColName = "OpenInt"
        MWColArr(23).ColDesc = "Open Int."
        MWColArr(23).ColType = eMWColType.NUMERIC
        MWColArr(23).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWColArr(23).ColWidth = 75

        MWColArr(24).ColId = 24
        MWColArr(24).ColName = "ChangeInOpenInt"
        MWColArr(24).ColDesc = "Change in Open Int."
        MWColArr(24).ColType = eMWColType.NUMERIC
        MWColArr(24).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWColArr(24).ColWidth = 90

        MWColArr(25).ColId = 25
        MWColArr(25).ColName = "PQF"
        MWColArr(25).ColDesc = "PQF"
        MWColArr(25).ColType = eMWColType.CHARACTER
        MWColArr(25).ColSubType = eMWColSubType.STATIC_VAL
        MWColArr(25).ColWidth = 75

        MWColArr(26).ColId = 26
        MWColArr(26).ColName = "TradingUnit"
        MWColArr(26).ColDesc = "Trading Unit"
        MWColArr(26).ColType = eMWColType.CHARACTER
        MWColArr(26).ColSubType = eMWColSubType.STATIC_VAL
        MWColArr(26).ColWidth = 90

        MWColArr(27).ColId = 27
        MWColArr(27).ColName = "Multiplier"
        MWColArr(27).ColDesc = "Multiplier"
        MWColArr(27).ColType = eMWColType.NUMERIC
        MWColArr(27).ColSubType = eMWColSubType.STATIC_VAL
        ' Width 80 here versus 120 for the Multiplier entry in MWDCColArr, although MWDCColArr
        ' maps its Multiplier entry to this position.
        MWColArr(27).ColWidth = 80

        MWColArr(28).ColId = 28
        MWColArr(28).ColName = "VolTraded"
        MWColArr(28).ColDesc = "Vol. Traded"
        MWColArr(28).ColType = eMWColType.NUMERIC
        MWColArr(28).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWColArr(28).ColWidth = 90

        MWColArr(29).ColId = 29
        MWColArr(29).ColName = "ValTraded"
        MWColArr(29).ColDesc = "Val. Traded"
        MWColArr(29).ColType = eMWColType.NUMERIC
        MWColArr(29).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWColArr(29).ColWidth = 100

        ' Position 30 is the last one set, which is why MWColArr needs 31 elements; MWDCColArr's
        ' AvgTrdPrice entry points here through ColCurrIdx 30.
        MWColArr(30).ColId = 30
        MWColArr(30).ColName = "AvgTrdPrice"
        MWColArr(30).ColDesc = "Avg. Trade Price"
        MWColArr(30).ColType = eMWColType.NUMERIC
        MWColArr(30).ColSubType = eMWColSubType.DYNAMIC_VAL
        MWColArr(30).ColWidth = 100
    End Function

End Module
