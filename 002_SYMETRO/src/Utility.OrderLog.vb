' Maintains the order database through the shared OLE DB connection Cn, alongside a few in-memory
' series arrays. BeginSession runs the day change: on a new date it purges finished orders, moves
' the data file aside, copies a template in its place and re-inserts the surviving SpreadOrders
' and GenSrl rows. AddtoOrderLog, the two UpdateOrderLog methods, GetOrderId and GetLastGroup
' record order legs, fills and identifiers, and GetSpreadPrice1 prices two legs that share a
' parent TranId and group. The remaining helpers find array indexes, test a price against a band,
' save and restore form bounds in Forms.xml, and reverse byte order.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Text
Imports System.Math
Imports System.Xml
Partial Module Utility
    ''' <summary>
    ''' Returns True on every path that completes, and failures surface only as exceptions. With
    ''' FirstFlag set, or when DefSetup already holds today's date, it only clears UnderProcessFlag
    ''' and stamps the date. Otherwise it purges old orders, rebuilds the data file from the
    ''' template and stamps DefSetup.DateToday with ServerDate.
    ''' </summary>
    Public Function BeginSession() As Boolean
        Dim str As String
        Dim cmd, cmd1 As OleDb.OleDbCommand
        Dim da As OleDb.OleDbDataAdapter
        Dim dt As New DataTable
        Dim cnOld As New OleDb.OleDbConnection
        ' This runs on every path, so no order stays marked as under processing from an earlier
        ' run.
        str = "UPDATE SpreadOrders SET UnderProcessFlag=False"
        cmd = New OleDb.OleDbCommand(str, Cn)
        cmd.ExecuteNonQuery()
        ' With FirstFlag set, only the date is stamped. There is no purge and no file rebuild.
        If FirstFlag Then
            cmd = New OleDb.OleDbCommand("UPDATE DefSetup SET DateToday=@DateToday", Cn)
            cmd.Parameters.Add(New OleDb.OleDbParameter("@DateToday", OleDb.OleDbType.Date))
            cmd.Parameters("@DateToday").Value = ServerDate
            cmd.ExecuteNonQuery()
            Return True
        End If
        str = "SELECT * FROM DefSetup"
        cmd = New OleDb.OleDbCommand(str, Cn)
        da = New OleDb.OleDbDataAdapter(cmd)
        dt.Clear()
        da.Fill(dt)
        If dt.Rows.Count > 0 Then
            ' This compares the local clock (Now) with the stored ServerDate, so the early return
            ' needs both to fall on the same day. An empty DefSetup skips both this check and the
            ' purge, and goes straight to the rebuild.
            If Convert.ToDateTime(dt.Rows(0)("DateToday")).Date = Now.Date Then
                Return True
            End If
            ' OrderLog is emptied in full. Only SpreadOrders rows are carried into the new day,
            ' filtered by the deletes below.
            str = "DELETE * FROM OrderLog"
            cmd = New OleDb.OleDbCommand(str, Cn)
            cmd.ExecuteNonQuery()
            ' DelFlag used alone as the condition deletes the rows whose flag is true.
            str = "DELETE * FROM SpreadOrders WHERE DelFlag "
            cmd = New OleDb.OleDbCommand(str, Cn)
            cmd.ExecuteNonQuery()
            str = "DELETE * FROM SpreadOrders WHERE Retention='GFD' OR RemQty = 0 "
            cmd = New OleDb.OleDbCommand(str, Cn)
            cmd.ExecuteNonQuery()
            ' A GTD order lives for Days calendar days counting its own date. An OrdDateTime on
            ' the 10th with Days 3 gives a last day of the 12th, so the row is deleted once the
            ' server date is the 13th or later.
            str = "DELETE * FROM SpreadOrders WHERE Retention='GTD' AND dateAdd('d', Days-1, OrdDateTime) < @ServerDate"
            cmd = New OleDb.OleDbCommand(str, Cn)
            cmd.Parameters.Add(New OleDb.OleDbParameter("@ServerDate", OleDb.OleDbType.Date))
            cmd.Parameters("@ServerDate").Value = ServerDate.Date
            cmd.ExecuteNonQuery()

            ' This must run after the deletes, because it keeps GenSrl counters only for series
            ' still referenced by SpreadOrders.
            BODGenSrl()
        End If
        ' Cn is closed so the database file is not held open during the rename, and it is reopened
        ' only after Template.SELDAREX has been copied into place as the new Data.SELDAREX.
        Cn.Close()
        ' RenameFile throws if Data1.SELDAREX already exists, which happens when an earlier run stopped
        ' before the delete at the end of this function.
        My.Computer.FileSystem.RenameFile(My.Application.Info.DirectoryPath & "\Data.SELDAREX", "Data1.SELDAREX")
        My.Computer.FileSystem.CopyFile(My.Application.Info.DirectoryPath & "\Template.SELDAREX", My.Application.Info.DirectoryPath & "\Data.SELDAREX")
        Cn.Open()
        ' ConnStr is a format string whose {0} receives the file path. cnOld reads the renamed
        ' previous file, while Cn now points at the fresh copy of the template.
        cnOld.ConnectionString = String.Format(ConnStr, My.Application.Info.DirectoryPath & "\Data1.SELDAREX")
        cnOld.Open()
        str = "SELECT * FROM SpreadOrders"
        cmd1 = New OleDb.OleDbCommand(str, cnOld)
        da = New OleDb.OleDbDataAdapter(cmd1)
        dt.Clear()
        da.Fill(dt)
        Dim i As Integer
        If dt.Rows.Count > 0 Then
            For i = 0 To dt.Rows.Count - 1
                str = "INSERT INTO SpreadOrders(BadlaType, SpreadSeriesId, NrMthSeriesId, NrMthSeriesPrice, FrMthSeriesId, FrMthSeriesPrice, Qty,RemQty, Price, ClientType, ClientCode,Retention, Days, OrdType, OrdDateTime,UnderProcessFlag,TraderCode,MemberCode, OrderId, LastGroupNo, DelFlag)"
                str += " VALUES(@BadlaType, @SpreadSeriesId, @NrMthSeriesId, @NrMthSeriesPrice, @FrMthSeriesId, @FrMthSeriesPrice, @Qty,RemQty, @Price, @ClientType, @ClientCode,@Retention, @Days, @OrdType, @OrdDateTime, @UnderProcessFlag,@TraderCode,@MemberCode,@OrderId, @LastGroupNo, @DelFlag)"
                cmd = New OleDb.OleDbCommand(str, Cn)
                ' OLE DB binds parameters by position, not by name, so the Add calls must follow
                ' the order of the placeholders in the VALUES list.
                cmd.Parameters.Add(New OleDb.OleDbParameter("@BadlaType", OleDb.OleDbType.VarChar))
                cmd.Parameters("@BadlaType").Value = dt.Rows(i)("BadlaType")
                cmd.Parameters.Add(New OleDb.OleDbParameter("@SpreadSeriesId", OleDb.OleDbType.Integer))
                cmd.Parameters("@SpreadSeriesId").Value = dt.Rows(i)("SpreadSeriesId")
                cmd.Parameters.Add(New OleDb.OleDbParameter("@NrMthSeriesId", OleDb.OleDbType.Integer))
                cmd.Parameters("@NrMthSeriesId").Value = dt.Rows(i)("NrMthSeriesId")
                cmd.Parameters.Add(New OleDb.OleDbParameter("@NrMthSeriesPrice", OleDb.OleDbType.Decimal))
                cmd.Parameters("@NrMthSeriesPrice").Value = dt.Rows(i)("NrMthSeriesPrice")
                cmd.Parameters.Add(New OleDb.OleDbParameter("@FrMthSeriesId", OleDb.OleDbType.Integer))
                cmd.Parameters("@FrMthSeriesId").Value = dt.Rows(i)("FrMthSeriesId")
                cmd.Parameters.Add(New OleDb.OleDbParameter("@FrMthSeriesPrice", OleDb.OleDbType.Decimal))
                cmd.Parameters("@FrMthSeriesPrice").Value = dt.Rows(i)("FrMthSeriesPrice")
                cmd.Parameters.Add(New OleDb.OleDbParameter("@Qty", OleDb.OleDbType.Integer))
                cmd.Parameters("@Qty").Value = dt.Rows(i)("Qty")
                cmd.Parameters.Add(New OleDb.OleDbParameter("@RemQty", OleDb.OleDbType.Integer))
                cmd.Parameters("@RemQty").Value = dt.Rows(i)("RemQty")
                cmd.Parameters.Add(New OleDb.OleDbParameter("@Price", OleDb.OleDbType.Decimal))
                cmd.Parameters("@Price").Value = dt.Rows(i)("Price")
                cmd.Parameters.Add(New OleDb.OleDbParameter("@ClientType", OleDb.OleDbType.VarChar))
                cmd.Parameters("@ClientType").Value = dt.Rows(i)("ClientType")
                cmd.Parameters.Add(New OleDb.OleDbParameter("@ClientCode", OleDb.OleDbType.VarChar))
                cmd.Parameters("@ClientCode").Value = dt.Rows(i)("ClientCode")
                cmd.Parameters.Add(New OleDb.OleDbParameter("@Retention", OleDb.OleDbType.VarChar))
                cmd.Parameters("@Retention").Value = dt.Rows(i)("Retention")
                cmd.Parameters.Add(New OleDb.OleDbParameter("@Days", OleDb.OleDbType.Integer))
                cmd.Parameters("@Days").Value = dt.Rows(i)("Days")
                cmd.Parameters.Add(New OleDb.OleDbParameter("@OrdType", OleDb.OleDbType.VarChar))
                cmd.Parameters("@OrdType").Value = dt.Rows(i)("OrdType")
                cmd.Parameters.Add(New OleDb.OleDbParameter("@OrdDateTime", OleDb.OleDbType.Date))
                cmd.Parameters("@OrdDateTime").Value = dt.Rows(i)("OrdDateTime")
                cmd.Parameters.Add(New OleDb.OleDbParameter("@UnderProcessFlag", OleDb.OleDbType.Boolean))
                cmd.Parameters("@UnderProcessFlag").Value = dt.Rows(i)("UnderProcessFlag")
                cmd.Parameters.Add(New OleDb.OleDbParameter("@TraderCode", OleDb.OleDbType.VarChar))
                cmd.Parameters("@TraderCode").Value = dt.Rows(i)("TraderCode")
                cmd.Parameters.Add(New OleDb.OleDbParameter("@MemberCode", OleDb.OleDbType.VarChar))
                cmd.Parameters("@MemberCode").Value = dt.Rows(i)("MemberCode")
                cmd.Parameters.Add(New OleDb.OleDbParameter("@OrderId", OleDb.OleDbType.VarChar))
                cmd.Parameters("@OrderId").Value = dt.Rows(i)("OrderId")
                cmd.Parameters.Add(New OleDb.OleDbParameter("@LastGroupNo", OleDb.OleDbType.Integer))
                cmd.Parameters("@LastGroupNo").Value = dt.Rows(i)("LastGroupNo")
                cmd.Parameters.Add(New OleDb.OleDbParameter("@DelFlag", OleDb.OleDbType.Boolean))
                cmd.Parameters("@DelFlag").Value = dt.Rows(i)("DelFlag")
                cmd.ExecuteNonQuery()

            Next
        End If
        ' Fill below opens the closed cnOld itself and closes it again afterwards. As a result
        ' cnOld ends closed, and the old file can be deleted at the end.
        cnOld.Close()
        ' Copying GenSrl carries the order-number counters over, so GetOrderId continues each kept
        ' series' sequence instead of restarting at 1.
        str = "SELECT * FROM GenSrl"
        cmd1 = New OleDb.OleDbCommand(str, cnOld)
        dt.Clear()
        da = New OleDb.OleDbDataAdapter(cmd1)
        da.Fill(dt)
        If dt.Rows.Count > 0 Then
            For i = 0 To dt.Rows.Count - 1
                str = "INSERT INTO GenSrl( SeriesId, LastNo) VALUES( @SeriesId, @LastNo  ) "
                cmd = New OleDb.OleDbCommand(str, Cn)
                cmd.Parameters.Add(New OleDb.OleDbParameter("@SeriesId", OleDb.OleDbType.Integer))
                cmd.Parameters("@SeriesId").Value = dt.Rows(i)("SeriesId")
                cmd.Parameters.Add(New OleDb.OleDbParameter("@LastNo", OleDb.OleDbType.Integer))
                cmd.Parameters("@LastNo").Value = dt.Rows(i)("LastNo")
                cmd.ExecuteNonQuery()
            Next
        End If
        ' Stamping the date here makes a second call on the same day return early at the date
        ' check.
        cmd = New OleDb.OleDbCommand("UPDATE DefSetup SET DateToday=@DateToday", Cn)
        cmd.Parameters.Add(New OleDb.OleDbParameter("@DateToday", OleDb.OleDbType.Date))
        cmd.Parameters("@DateToday").Value = ServerDate
        cmd.ExecuteNonQuery()

        ' This is reached only if every step above succeeded. Any exception propagates and leaves
        ' Data1.SELDAREX in place.
        My.Computer.FileSystem.DeleteFile(My.Application.Info.DirectoryPath & "\Data1.SELDAREX")
        Return True
    End Function
    ''' <summary>
    ''' Inserts one OrderLog row and returns its TranId, or 0 when the insert or the lookup throws.
    ''' OrderId and TradeQty are filled in later by UpdateOrderLogOrderId and
    ''' UpdateOrderLogTradeQty, which are keyed by the returned TranId.
    ''' </summary>
    Public Function AddtoOrderLog(ByVal ParTranId As Integer, ByVal OrderType As Byte, ByVal SeriesId As Integer, ByVal BuyFlag As Boolean, ByVal Qty As Integer, ByVal Price As Decimal, ByVal GroupId As Integer) As Integer
        Dim Tranid As Integer = 0
        Dim str As String
        Dim cmd As System.Data.OleDb.OleDbCommand
        str = "INSERT INTO OrderLog(ParTranId, OrderTime, OrderType, SeriesId, BuyORSell, OrdQty, Price, TradeQty, OrderId, GroupId) "
        str += " VALUES(@ParTranId,@OrderTime,@OrderType, @SeriesId,@BuyORSell,@OrdQty,@Price,@TradeQty,@OrderId,@GroupId)"
        cmd = New System.Data.OleDb.OleDbCommand(str, Cn)
        cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@ParTranId", System.Data.OleDb.OleDbType.Integer))
        cmd.Parameters("@ParTranId").Value = ParTranId
        cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@OrderTime", System.Data.OleDb.OleDbType.Date))
        ' OrderTime takes the local clock, and GetSpreadPrice1 later hands this time back as the
        ' trade time.
        cmd.Parameters("@OrderTime").Value = Now
        cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@OrderType", System.Data.OleDb.OleDbType.Integer))
        cmd.Parameters("@OrderType").Value = OrderType
        cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@SeriesId", System.Data.OleDb.OleDbType.Integer))
        cmd.Parameters("@SeriesId").Value = SeriesId
        cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@BuyORSell", System.Data.OleDb.OleDbType.VarChar))
        ' The single letters matter because GetSpreadPrice1 sorts legs on BuyORSell, where B sorts
        ' before S.
        cmd.Parameters("@BuyORSell").Value = IIf(BuyFlag, "B", "S")
        cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@OrdQty", System.Data.OleDb.OleDbType.VarChar))
        cmd.Parameters("@OrdQty").Value = Qty
        cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@Price", System.Data.OleDb.OleDbType.Decimal))
        cmd.Parameters("@Price").Value = Price
        cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@TradeQty", System.Data.OleDb.OleDbType.Integer))
        cmd.Parameters("@TradeQty").Value = 0
        cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@OrderId", System.Data.OleDb.OleDbType.VarChar))
        cmd.Parameters("@OrderId").Value = ""
        cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@GroupId", System.Data.OleDb.OleDbType.Integer))
        cmd.Parameters("@GroupId").Value = GroupId
        Try
            cmd.ExecuteNonQuery()
            ' The new id is taken as the highest TranId in the table. This holds only if no other
            ' row was inserted between the two statements.
            str = "SELECT MAX(TranId) FROM OrderLog"
            Dim cmd1 As New System.Data.OleDb.OleDbCommand(str, Cn)
            Tranid = Convert.ToInt32(cmd1.ExecuteScalar)
        Catch ex As Exception

        End Try
        Return Tranid
    End Function

    ''' <summary>
    ''' Adds Qty to the running TradeQty, so partial fills accumulate: 0, then +30, then +20 leaves
    ''' 50. Errors are swallowed and the result is always True. An unknown TranId also returns True,
    ''' because the update simply matches no row.
    ''' </summary>
    Public Function UpdateOrderLogTradeQty(ByVal TranId As Integer, ByVal Qty As Integer) As Boolean
        Dim str As String
        Dim cmd As System.Data.OleDb.OleDbCommand
        str = "UPDATE OrderLog SET TradeQty=TradeQty+@Qty WHERE TranId=@TranId"
        cmd = New System.Data.OleDb.OleDbCommand(str, Cn)
        ' Parameters bind by position, so @Qty is added first to match its place in the SET
        ' clause, ahead of @TranId in WHERE.
        cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@Qty", System.Data.OleDb.OleDbType.Integer))
        cmd.Parameters("@Qty").Value = Qty
        cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@TranId", System.Data.OleDb.OleDbType.Integer))
        cmd.Parameters("@TranId").Value = TranId
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception

        End Try
        Return True
    End Function

    ''' <summary>
    ''' Overwrites OrderId on the row with this TranId. Like UpdateOrderLogTradeQty, it swallows
    ''' errors and always returns True.
    ''' </summary>
    Public Function UpdateOrderLogOrderId(ByVal TranId As Integer, ByVal OrderId As String) As Boolean
        Dim str As String
        Dim cmd As System.Data.OleDb.OleDbCommand
        str = "UPDATE OrderLog SET OrderId=@OrderId WHERE TranId=@TranId"
        cmd = New System.Data.OleDb.OleDbCommand(str, Cn)
        cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@OrderId", System.Data.OleDb.OleDbType.VarChar))
        cmd.Parameters("@OrderId").Value = OrderId
        cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@TranId", System.Data.OleDb.OleDbType.Integer))
        cmd.Parameters("@TranId").Value = TranId
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception

        End Try
        Return True
    End Function
    ''' <summary>
    ''' A linear scan that returns the first index whose SeriesId matches, or -1 when none does.
    ''' </summary>
    Public Function FindSeriesArrIndex(ByVal SeriesId As Integer) As Integer
        Dim Idx As Integer = -1
        Dim i As Integer
        For i = 0 To SeriesArr.Length - 1
            If SeriesArr(i).SeriesId = SeriesId Then
                Idx = i
                Exit For
            End If
        Next
        Return Idx
    End Function
    ''' <summary>
    ''' The same scan over SeriesDCArr, returning -1 when no entry matches.
    ''' </summary>
    Public Function FindSeriesDCArrIndex(ByVal SeriesId As Integer) As Integer
        Dim Idx As Integer = -1
        Dim i As Integer
        For i = 0 To SeriesDCArr.Length - 1
            If SeriesDCArr(i).SeriesId = SeriesId Then
                Idx = i
                Exit For
            End If
        Next
        Return Idx
    End Function
    ''' <summary>
    ''' The same scan over ProdArr, keyed on ProdId.
    ''' </summary>
    Public Function FindProductArrIndex(ByVal ProductId As Integer) As Integer
        Dim Idx As Integer = -1
        Dim i As Integer
        For i = 0 To ProdArr.Length - 1
            If ProdArr(i).ProdId = ProductId Then
                Idx = i
                Exit For
            End If
        Next
        Return Idx
    End Function

    ''' <summary>
    ''' Builds an order id from the series id padded to six digits, followed by that series' next
    ''' serial padded to nine digits. It also advances the stored counter in GenSrl.
    ''' </summary>
    Public Function GetOrderId(ByVal SeriesId As Integer) As String
        Dim srl As Integer
        Dim str As String
        Dim da As OleDb.OleDbDataAdapter
        Dim dt As New DataTable
        GetOrderId = Format(SeriesId, "000000")
        str = "SELECT LastNo FROM GenSrl WHERE SeriesId=" & SeriesId
        Dim cmd As New OleDb.OleDbCommand(str, Cn)
        dt.Clear()
        da = New OleDb.OleDbDataAdapter(cmd)
        da.Fill(dt)
        If dt.Rows.Count > 0 Then
            ' The serial is read before the UPDATE increments LastNo, so the value returned equals
            ' the value stored afterwards.
            srl = Convert.ToInt32(dt.Rows(0)("LastNo")) + 1
            str = "UPDATE GenSrl SET LastNo=LastNo + 1 WHERE SeriesId=" & SeriesId
        Else
            ' The first order for a series starts its counter at 1 by inserting the GenSrl row.
            srl = 1
            str = "INSERT INTO GenSrl( SeriesId, LastNo ) VALUES( " & SeriesId & ", 1)"
        End If
        cmd = New OleDb.OleDbCommand(str, Cn)
        cmd.ExecuteNonQuery()
        ' For example, SeriesId 42 with LastNo 7 gives 000042 plus serial 8, which is
        ' 000042000000008, and LastNo becomes 8. Format pads but does not truncate, so a series id
        ' wider than six digits makes a longer prefix.
        GetOrderId = GetOrderId + Format(srl, "000000000")
    End Function

    ''' <summary>
    ''' Drops the GenSrl counters of series with no remaining SpreadOrders, so their next GetOrderId
    ''' starts again at serial 1. It always returns True.
    ''' </summary>
    Public Function BODGenSrl() As Boolean
        Dim str As String
        Dim cmd As OleDb.OleDbCommand
        BODGenSrl = True
        str = "DELETE * FROM GenSrl WHERE SeriesId NOT IN ( SELECT SpreadSeriesId FROM SpreadOrders )"
        cmd = New OleDb.OleDbCommand(str, Cn)
        cmd.ExecuteNonQuery()
    End Function
    ''' <summary>
    ''' Advances the group counter of one SpreadOrders row and returns the new number: LastGroupNo 3
    ''' returns 4 and stores 4. A TranId with no row returns 0 and changes nothing.
    ''' </summary>
    Public Function GetLastGroup(ByVal TranId As Integer) As Integer
        Dim LastGroupNo As Integer = 0
        Dim da As OleDb.OleDbDataAdapter
        Dim dt As New DataTable
        Dim str As String = "SELECT LastGroupNo FROM SpreadOrders WHERE TranId=" & TranId
        Dim cmd As New OleDb.OleDbCommand(str, Cn)
        dt.Clear()
        da = New OleDb.OleDbDataAdapter(cmd)
        da.Fill(dt)
        If dt.Rows.Count > 0 Then
            LastGroupNo = Convert.ToInt32(dt.Rows(0)("LastGroupNo")) + 1
            str = "UPDATE SpreadOrders SET LastGroupNo=LastGroupNo+1 WHERE TranId=" & TranId
            cmd = New OleDb.OleDbCommand(str, Cn)
            cmd.ExecuteNonQuery()
        End If
        Return LastGroupNo
    End Function
    ''' <summary>
    ''' Prices a spread from the OrderLog legs sharing ParTranId and GroupId. It returns the first
    ''' leg's price minus the second's, and passes the first leg's OrderTime back through TradeTime.
    ''' </summary>
    Public Function GetSpreadPrice1(ByVal TranId As Integer, ByVal GroupId As Integer, ByVal BadlaType As String, ByRef TradeTime As Date) As Decimal
        Dim str As String
        Dim cmd As OleDb.OleDbCommand
        Dim da As OleDb.OleDbDataAdapter
        Dim dt As New DataTable
        GetSpreadPrice1 = 0D
        str = "SELECT * FROM OrderLog WHERE ParTranId=" & TranId & " AND GroupId=" & GroupId
        str += " ORDER BY "
        ' For BadlaType U the buy leg comes first, so buy 105 and sell 100 give 5. Any other type
        ' puts the sell leg first, giving 100 - 105 = -5.
        If BadlaType = "U" Then
            str += " BuyORSell"    'B comes first
        Else
            str += " BuyORSell DESC"   'S comes first
        End If
        cmd = New OleDb.OleDbCommand(str, Cn)
        da = New OleDb.OleDbDataAdapter(cmd)
        dt.Clear()
        da.Fill(dt)
        ' Fewer than two legs returns 0 and leaves TradeTime unchanged. If there are more than
        ' two, only the first two rows count.
        If dt.Rows.Count > 1 Then
            TradeTime = CDate(dt.Rows(0)("OrderTime"))
            GetSpreadPrice1 = dt.Rows(0)("Price") - dt.Rows(1)("Price")
        End If
    End Function
    ''' <summary>
    ''' A linear scan of MWArr for the first matching SeriesId, returning -1 when it is absent.
    ''' </summary>
    Public Function GetMWArrIdx(SeriesId As Integer) As Integer
        Dim Idx As Integer = -1
        Dim i As Integer
        For i = 0 To MWArr.Length - 1
            If MWArr(i).SeriesId = SeriesId Then
                Idx = i
                Exit For
            End If
        Next
        Return Idx
    End Function
    ''' <summary>
    ''' The same scan over MWDCArr.
    ''' </summary>
    Public Function GetMWDCArrIdx(SeriesId As Integer) As Integer
        Dim Idx As Integer = -1
        Dim i As Integer
        For i = 0 To MWDCArr.Length - 1
            If MWDCArr(i).SeriesId = SeriesId Then
                Idx = i
                Exit For
            End If
        Next
        Return Idx
    End Function
    ''' <summary>
    ''' Checks Price against a percentage band around the last traded price of one leg of a spread
    ''' series, with NrMth choosing the leg. SpreadSeriesIdx must be a valid index into
    ''' SpreadSeriesArr, and the leg's Idx must be valid in MWArr.
    ''' </summary>
    Public Function IsPrice_Within_Pricebend(SpreadSeriesIdx As Integer, Price As Decimal, NrMth As Boolean) As Boolean
        IsPrice_Within_Pricebend = False
        Dim Pricebend, TickSize, LastTradePrice As Decimal
        ' True takes the NrMth band, tick size and MWArr entry, while False takes the FrMth ones.
        If NrMth Then
            Pricebend = SpreadSeriesArr(SpreadSeriesIdx).NrMthSeriesPriceband
            TickSize = SpreadSeriesArr(SpreadSeriesIdx).NrMthSeriesTickSize
            LastTradePrice = MWArr(SpreadSeriesArr(SpreadSeriesIdx).NrMthSeriesIdx).LastTradePrice
        Else
            Pricebend = SpreadSeriesArr(SpreadSeriesIdx).FrMthSeriesPriceband
            TickSize = SpreadSeriesArr(SpreadSeriesIdx).FrMthSeriesTickSize
            LastTradePrice = MWArr(SpreadSeriesArr(SpreadSeriesIdx).FrMthSeriesIdx).LastTradePrice
        End If
        ' Pricebend is a percentage. Zero or a negative value turns the check off, so any price
        ' passes.
        If Pricebend > 0 Then
            Dim sp, ep As Decimal
            sp = LastTradePrice * (1 - Pricebend / 100)
            ep = LastTradePrice * (1 + Pricebend / 100)
            ' The lower bound rounds up and the upper bound rounds down to a tick. Example:
            ' LastTradePrice 10000, Pricebend 5, TickSize 5 gives sp 9500, already on a tick,
            ' which stays 9500, while ep stays 10500. With TickSize 0 no rounding is
            ' done.
            If TickSize <> 0 Then
                ' An sp that falls between ticks is raised to the next tick, and the outer Mod
                ' leaves an aligned sp unchanged. For example, LastTradePrice 10003, Pricebend 5
                ' and TickSize 5 give sp 9502.85, raised by 2.15 to 9505, and ep 10503.15, lowered
                ' by 3.15 to 10500. The allowed range is then 95.05 to 105.00.
                sp = sp + ((TickSize - (sp Mod TickSize)) Mod TickSize)
                ep = ep - (ep Mod TickSize)
            End If
            ' Bounds are divided by 100 before comparing with Price, so LastTradePrice and
            ' TickSize are on a scale 100 times that of Price; the example below gives 95.00 to
            ' 105.00. Both ends are inclusive.
            sp = sp / 100
            ep = ep / 100
            If sp <= Price And Price <= ep Then
                IsPrice_Within_Pricebend = True
            End If
        Else
            IsPrice_Within_Pricebend = True
        End If

    End Function
    ''' <summary>
    ''' Restores a form's saved bounds from Forms.xml, but only when layout saving is checked in the
    ''' Start form's menu. Otherwise the form keeps its own position.
    ''' </summary>
    Public Sub setFormPosition(ByVal frm As Form)
        If Not Start.SaveLayoutOnExitToolStripMenuItem.Checked Then
            Exit Sub
        End If
        If File.Exists(PathStr & "\Forms.xml") Then
            Dim xmld As New XmlDocument()
            xmld.Load(PathStr & "\Forms.xml")
            Dim nodes As XmlNodeList = xmld.SelectNodes("/Forms")
            Dim Node As XmlNode = xmld.SelectSingleNode("/Forms/" & frm.Name.ToString)
            If Not Node Is Nothing Then
                ' The element text holds Top,Left,Height,Width in that order, as getFormPosition
                ' writes it. Fewer than four parts or a non-number throws.
                Dim [structure]() As String = Node.InnerText.ToString.Split(",")
                frm.Top = Integer.Parse([structure](0).ToString)
                frm.Left = Integer.Parse([structure](1).ToString)
                frm.Height = Integer.Parse([structure](2).ToString)
                frm.Width = Integer.Parse([structure](3).ToString)
            Else
                ' With no saved entry, frmOrder and frmOrderSpread are placed against their
                ' frmMWW. Their bottom lines up with its Bottom, and they are centred on its Width
                ' alone, ignoring its Left. For example, a width of 1000 and a form width of 400
                ' give Left 300.
                If frm.Name = "frmOrder" Then
                    If CType(frm, frmOrder).frmMWW IsNot Nothing Then
                        frm.Left = ((CType(frm, frmOrder).frmMWW.Width) - frm.Width) / 2
                        frm.Top = CType(frm, frmOrder).frmMWW.Bottom - frm.Height
                    End If
                ElseIf frm.Name = "frmOrderSpread" Then
                    If CType(frm, frmOrderSpread).frmMWW IsNot Nothing Then
                        frm.Left = ((CType(frm, frmOrderSpread).frmMWW.Width) - frm.Width) / 2
                        frm.Top = CType(frm, frmOrderSpread).frmMWW.Bottom - frm.Height
                    End If
                End If

            End If
            Exit Sub
        Else
            ' Without Forms.xml the same fallback placement applies.
            If frm.Name = "frmOrder" Then
                If CType(frm, frmOrder).frmMWW IsNot Nothing Then
                    frm.Left = ((CType(frm, frmOrder).frmMWW.Width) - frm.Width) / 2
                    frm.Top = CType(frm, frmOrder).frmMWW.Bottom - frm.Height
                End If

            End If
            If frm.Name = "frmOrderSpread" Then
                If CType(frm, frmOrderSpread).frmMWW IsNot Nothing Then
                    frm.Left = ((CType(frm, frmOrderSpread).frmMWW.Width) - frm.Width) / 2
                    frm.Top = CType(frm, frmOrderSpread).frmMWW.Bottom - frm.Height
                End If

            End If
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Writes the form's current bounds into Forms.xml under an element named after the form, but
    ''' only when layout saving is on. frm.Name must be a valid XML element name, because it serves
    ''' as both the tag and the XPath step.
    ''' </summary>
    Public Sub getFormPosition(ByVal frm As Form)
        If Not Start.SaveLayoutOnExitToolStripMenuItem.Checked Then
            Exit Sub
        End If
        Dim str As String = String.Empty
        ' This uses the same Top,Left,Height,Width order that setFormPosition parses.
        str = frm.Top.ToString & "," & frm.Left.ToString & "," & frm.Height.ToString & "," & frm.Width.ToString
        If File.Exists(PathStr & "\Forms.xml") Then
            Dim xmld As New XmlDocument()
            xmld.Load(PathStr & "\Forms.xml")
            Dim nodes As XmlNodeList = xmld.SelectNodes("/Forms")
            Dim Node As XmlNode = xmld.SelectSingleNode("/Forms/" & frm.Name.ToString)
            ' A form seen for the first time gets a new child of the Forms root, while an existing
            ' entry is overwritten.
            If Node Is Nothing Then
                Dim CurrentNode As XmlNode = xmld.SelectSingleNode("/Forms")
                Dim newnode As XmlNode = xmld.CreateNode(XmlNodeType.Element, frm.Name.ToString, "")
                newnode.InnerText = str
                CurrentNode.AppendChild(newnode)
                xmld.Save(PathStr & "\Forms.xml")
                xmld = Nothing
            Else
                Node.InnerText = str
                xmld.Save(PathStr & "\Forms.xml")
                xmld = Nothing
            End If
        Else
            ' When no file exists yet, a new one is written whose Forms root holds only this
            ' form's entry.
            Dim writer As New Xml.XmlTextWriter(PathStr & "\Forms.xml", Encoding.Default)
            writer.WriteStartDocument()
            writer.WriteStartElement("Forms", "")
            writer.WriteElementString(frm.Name.ToString, str)
            writer.WriteFullEndElement()
            writer.Flush()
            writer.Close()
        End If
    End Sub
    ''' <summary>
    ''' Returns the series' current buy price for tType B, or its sell price for any other value,
    ''' taken from MWArr. A price of 0 returns -1. The series must be present in MWArr, since an
    ''' index of -1 throws.
    ''' </summary>
    Public Function GetBestPrice(ByVal SeriesId As Integer, ByVal tType As String) As Integer
        Dim Prc As Integer = -1
        Dim MWIdx As Integer = GetMWArrIdx(SeriesId)
        If tType = "B" Then
            If MWArr(MWIdx).BuyPrice <> 0 Then
                Prc = MWArr(MWIdx).BuyPrice
            End If
        Else
            If MWArr(MWIdx).SellPrice <> 0 Then
                Prc = MWArr(MWIdx).SellPrice
            End If
        End If
        Return Prc
    End Function

    ''' <summary>
    ''' Reverses the four bytes of an Integer in place, swapping between big- and little-endian
    ''' order: &amp;H12345678 becomes &amp;H78563412. It always returns True.
    ''' </summary>
    Public Function swapl(ByRef lptr As Integer) As Boolean
        Dim tmp As Integer
        Dim tmp1 As Integer, tmp2 As Integer, tmp3 As Integer, tmp4 As Integer
        tmp = lptr
        tmp1 = (tmp And &HFF000000&) >> 24
        tmp2 = (tmp And &HFF0000) >> 8
        tmp3 = (tmp And &HFF00) << 8
        tmp4 = (tmp And &HFF) << 24
        tmp = tmp1 + tmp2 + tmp3 + tmp4
        lptr = tmp
        swapl = True
    End Function
    ''' <summary>
    ''' Reverses the whole array in place. For a four-byte array this gives the same result as the
    ''' Integer overload.
    ''' </summary>
    Public Function swapl(ByRef lptr As Byte()) As Boolean

        Array.Reverse(lptr)

        Return True
    End Function
    ''' <summary>
    ''' Swaps the two bytes of a Short in place, so &amp;H1234 becomes &amp;H3412. It always returns
    ''' True.
    ''' </summary>
    Public Function swaps(ByRef lptr As Short) As Boolean
        Dim tmp As Short
        Dim tmp1 As Short, tmp2 As Short
        tmp = lptr
        tmp1 = (tmp And &HFF00&) >> 8
        tmp2 = (tmp And &HFF&)
        tmp = tmp1 + (tmp2 << 8)
        lptr = tmp
        swaps = True
    End Function
End Module
