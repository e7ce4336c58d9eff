' Defines the byte layouts used to read and build fixed-width messages: reply headers and detail
' records, order request and reply offsets, and pending stop-loss replies. It also keeps the order
' form's snap-quote panel and order inputs in step with the market-watch data. SetSnapQuote reads
' a series' row from MWArr, scales its prices by the matching SeriesArr denominator and compares
' them with what the labels already show, so only changed sides are repainted with a trend arrow
' and difference. The transaction-type handlers and the refresh button then adjust which order
' inputs are enabled and prefill them from the same market-watch row.
Imports System.Data.SqlClient

Partial Public Class frmOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Header offsets grow by each field's width, so MsgType=4, MsgTag=8, RepCode=12, RepText=16,
    ''' MemberCode=56, TraderCode=63, Count=70 and TotSize=72; PacketRepCount is a plain count
    ''' rather than an offset.
    ''' </summary>
    Public Enum FldReply
        MsgType = 4
        MsgTag = MsgType + 4
        RepCode = MsgTag + 4
        RepText = RepCode + 4
        MemberCode = RepText + 40
        TraderCode = MemberCode + 7
        Count = TraderCode + 7
        TotSize = Count + 2
        PacketRepCount = 6
    End Enum

    ''' <summary>
    ''' Offsets are relative to the start of one detail record, so records sit TotSize (65) bytes
    ''' apart; changing one width shifts every later field and TotSize.
    ''' </summary>
    Public Enum FldReplyDet
        SeriesId = 0            '4 bytes
        Quantity = SeriesId + 4       '4 bytes
        Price = Quantity + 4  '4 bytes
        Protection = Price + 4   '4 bytes
        NoofDays = Protection + 4  '2 bytes
        TransType = NoofDays + 2  '1 bytes
        BuySellFlag = TransType + 1  '1 bytes
        RRFlag = BuySellFlag + 1 '1 bytes
        TransId = RRFlag + 1      '16 bytes
        Duration = TransId + 16 ' 4 bytes
        InstClientCode = Duration + 4 '12 bytes
        TimeStamp = InstClientCode + 12 ' 8 bytes
        TotSize = TimeStamp + 8
    End Enum

    ''' <summary>
    ''' Unlike the header enums these are absolute positions starting at 70, paired with _Len
    ''' widths; the _Len members share values with each other, which Visual Basic enums allow.
    ''' </summary>
    Public Enum eOrderReq As Integer
        ContractId = 70        '4 bytes
        OrdQty = 74             '4 Bytes
        OrdPrice = 78          '4 bytes
        ProtPrice = 82      '2 Bytes
        OrdDays = 84           '2 Bytes
        ClientCd = 86         '25 bytes
        OrdRetention = 111  '3 bytes
        ClientType = 114    '1 byte
        OrdType = 115       '1 byte
        BSFlag = 116         '1 byte
        OrderTimeTick = 117 '8 bytes

        ContractId_Len = 4      '4 bytes
        OrdQty_Len = 4          '4 Bytes
        OrdPrice_Len = 4        '4 bytes
        ProtPrice_Len = 2       '2 Bytes
        OrdDays_Len = 2         '2 Bytes
        ClientCd_Len = 25       '25 bytes
        OrdRetention_Len = 3    '3 bytes
        ClientType_Len = 1      '1 byte
        OrdType_Len = 1         '1 byte
        BSFlag_Len = 1          '1 byte
        OrderTimeTick_Len = 8   '8 bytes
    End Enum

    ''' <summary>
    ''' Same fields as eOrderReq, but ProtPrice is 4 bytes here instead of 2, so OrdDays and every
    ''' later field sit 2 bytes further on (OrderTimeTick at 119 instead of 117).
    ''' </summary>
    Public Enum eSLOrderReq As Integer
        ContractId = 70        '4 bytes
        OrdQty = 74             '4 Bytes
        OrdPrice = 78          '4 bytes
        ProtPrice = 82          '4 Bytes
        OrdDays = 86           '2 Bytes
        ClientCd = 88         '25 bytes
        OrdRetention = 113  '3 bytes
        ClientType = 116    '1 byte
        OrdType = 117       '1 byte
        BSFlag = 118         '1 byte
        OrderTimeTick = 119 '8 bytes

        ContractId_Len = 4      '4 bytes
        OrdQty_Len = 4          '4 Bytes
        OrdPrice_Len = 4        '4 bytes
        ProtPrice_Len = 4       '4 Bytes
        OrdDays_Len = 2         '2 Bytes
        ClientCd_Len = 25       '25 bytes
        OrdRetention_Len = 3    '3 bytes
        ClientType_Len = 1      '1 byte
        OrdType_Len = 1         '1 byte
        BSFlag_Len = 1          '1 byte
        OrderTimeTick_Len = 8   '8 bytes

    End Enum

    ''' <summary>
    ''' Values 0, 1 and 2 coincide with the cmbTranType indexes tested in the handlers below, so the
    ''' item order in that combo must match.
    ''' </summary>
    Public Enum eOrderType As Integer
        Limit
        SL
        Market
    End Enum

    ''' <summary>
    ''' cmbRetention.SelectedIndex is set from this enum, so its order must match the combo's item
    ''' order (IOC is index 3).
    ''' </summary>
    Public Enum eRetentionType As Integer
        GFD
        GTC
        GTD
        IOC
    End Enum

    Public Enum eOrderReply As Integer
        ContractId = 230       '4 bytes
        OrderId = 234        '25 bytes
        TimeStamp = 259     '8 bytes
        RRFlag = 267        '1 byte
        OrdQty = 268        '4 bytes
        ContractId_Len = 4       '4 bytes
        OrderId_Len = 25        '25 bytes
        TimeStamp_Len = 8      '8 bytes
        RRFlag_Len = 1       '1 byte
        OrdQty_Len = 4       '4 bytes
    End Enum

    ''' <summary>
    ''' Same positions as eOrderReply but without an OrdQty field.
    ''' </summary>
    Public Enum eSLOrderReply As Integer
        ContractId = 230       '4 bytes
        OrderId = 234        '25 bytes
        TimeStamp = 259     '8 bytes
        RRFlag = 267        '1 byte
        ContractId_Len = 4       '4 bytes
        OrderId_Len = 25        '25 bytes
        TimeStamp_Len = 8      '8 bytes
        RRFlag_Len = 1       '1 byte
    End Enum

    ''' <summary>
    ''' Carries the same offsets as FldReply, so the header of a pending stop-loss reply is read the
    ''' same way.
    ''' </summary>
    Public Enum PendSLFldReply
        MsgType = 4
        MsgTag = MsgType + 4
        RepCode = MsgTag + 4
        RepText = RepCode + 4
        MemberCode = RepText + 40
        TraderCode = MemberCode + 7
        Count = TraderCode + 7
        TotSize = Count + 2
        PacketRepCount = 6
    End Enum

    'SERIESID(4), -
    'TOTQTY(4), -
    'PENDQTY(4), -
    'PRICE(4), -
    'PROTECTION(4), -
    'NOOFDAYS(2), -
    'ORDERTYPE(1), -
    'BSFLAG(1), -
    'CLTTYPE(1), -
    'ORDERID(16) - 
    'DURATION(4),
    'CLIENTCODE(12),-
    'TIMESTAMP(8)
    Public Enum PendSLFldReplyDet
        ''' <summary>
        ''' Gives the same running offsets as FldReplyDet up to OrderId (25) and TimeStamp (57),
        ''' with a TotSize of 65.
        ''' </summary>
        SeriesId = 0            '4 bytes
        TotQty = SeriesId + 4     '4 bytes
        PendQty = TotQty + 4    '4 bytes
        Price = PendQty + 4   '4 bytes
        Protection = Price + 4  '4 bytes
        NoofDays = Protection + 4  '2 bytes
        OrderType = NoofDays + 2   '1 byte
        BuySellFlag = OrderType + 1 '1 byte
        ClientType = BuySellFlag + 1 '1 byte
        OrderId = ClientType + 1     '16 bytes 
        Duration = OrderId + 16      '4 bytes 
        ClientCode = Duration + 4    '12 bytes
        TimeStamp = ClientCode + 12   '8 bytes
        TotSize = TimeStamp + 8
    End Enum

    Public Function SetSnapQuote(ByVal tmpSeriesId As Integer)

        Dim tmpIdx As Integer
        ' The same index is used for both MWArr and SeriesArr, so the two arrays are expected to
        ' hold a series at the same position.
        tmpIdx = GetMWArrIdx(tmpSeriesId)

        Dim ltBuyQty As Integer
        Dim ltBuyPrice As Decimal

        Dim ltLTQty As Integer
        Dim ltLTPrice As Decimal
        Dim ltSellQty As Integer
        Dim ltSellPrice As Decimal
        Dim ltClosePrice As Decimal

        Dim refBuyQty As Integer
        Dim refBuyPrice As Decimal

        Dim refLTQty As Integer
        Dim refLTPrice As Decimal
        Dim refSellQty As Integer
        Dim refSellPrice As Decimal

        ltBuyQty = MWArr(tmpIdx).BuyQty
        ' Raw prices are stored as integers; for example a BuyPrice of 125050 with a PriceDenom of
        ' 100 becomes 1250.50.
        ltBuyPrice = MWArr(tmpIdx).BuyPrice / SeriesArr(tmpIdx).PriceDenom

        ' The previous values come back from the labels' own text through Val, which reads the
        ' leading number and yields 0 when the text does not start with one.
        refBuyQty = Val(sqBuyQty.Text)
        refBuyPrice = Val(sqBuyPrice.Text)

        ltLTQty = MWArr(tmpIdx).LastTradeQty
        ltLTPrice = MWArr(tmpIdx).LastTradePrice / SeriesArr(tmpIdx).PriceDenom

        refLTQty = Val(sqLTQty.Text)
        ' sqLTPrice shows "price/qty", so Val stops at the slash and returns only the price part.
        refLTPrice = Val(sqLTPrice.Text)

        ltSellQty = MWArr(tmpIdx).SellQty
        ltSellPrice = MWArr(tmpIdx).SellPrice / SeriesArr(tmpIdx).PriceDenom

        refSellQty = Val(sqSellQty.Text)
        refSellPrice = Val(sqSellPrice.Text)

        ltClosePrice = MWArr(tmpIdx).ClosePrice / SeriesArr(tmpIdx).PriceDenom

        'Fill Buy Price & qty
        If ltBuyPrice <> refBuyPrice Or ltBuyQty <> refBuyQty Then
            If ltBuyPrice = 0 Then
                sqBuyPrice.Text = BlnkPriceStr
                sqBPTrend.Image = Nothing
            Else
                ' With no previous price there is nothing to compare, so no arrow is shown; for
                ' example a change from 100.5000 to 101.2500 shows UpArrow.
                If refBuyPrice <> 0 Then
                    sqBuyPrice.Text = Format(ltBuyPrice, "####0.0000")
                    If ltBuyPrice > refBuyPrice Then
                        sqBPTrend.Image = My.Resources.UpArrow
                    ElseIf ltBuyPrice < refBuyPrice Then
                        sqBPTrend.Image = My.Resources.DnArrow
                    Else
                        sqBPTrend.Image = Nothing
                    End If
                Else
                    sqBuyPrice.Text = Format(ltBuyPrice, "####0.0000")
                    sqBPTrend.Image = Nothing
                End If
            End If

            If ltBuyQty = 0 Then
                sqBuyQty.Text = BlnkQtyStr
            Else
                sqBuyQty.Text = Format(ltBuyQty, "####0")
            End If

            ' The difference is new minus shown, e.g. 101.2500 - 100.5000 = 0.7500; if the new
            ' price is 0 while a previous one was shown, the difference becomes the negative of
            ' that previous price.
            If refBuyPrice <> 0 Then
                sqBPDiff.Text = Format(ltBuyPrice - refBuyPrice, "####0.0000")
            Else
                sqBPDiff.Text = BlnkPriceStr
            End If
        End If

        'Fill Sell Price & qty
        If ltSellPrice <> refSellPrice Or ltSellQty <> refSellQty Then
            If ltSellPrice = 0 Then
                sqSellPrice.Text = BlnkPriceStr
                sqSPTrend.Image = Nothing
            Else
                If refSellPrice <> 0 Then
                    sqSellPrice.Text = Format(ltSellPrice, "####0.0000")
                    If ltSellPrice > refSellPrice Then
                        sqSPTrend.Image = My.Resources.UpArrow
                    ElseIf ltSellPrice < refSellPrice Then
                        sqSPTrend.Image = My.Resources.DnArrow
                    Else
                        sqSPTrend.Image = Nothing
                    End If
                Else
                    sqSellPrice.Text = Format(ltSellPrice, "####0.0000")
                    sqSPTrend.Image = Nothing
                End If
            End If

            If ltSellQty = 0 Then
                sqSellQty.Text = BlnkQtyStr
            Else
                sqSellQty.Text = Format(ltSellQty, "####0")
            End If

            If refSellPrice <> 0 Then
                sqSPDiff.Text = Format(ltSellPrice - refSellPrice, "####0.0000")
            Else
                sqSPDiff.Text = BlnkPriceStr
            End If
        End If

        'Fill LTP Price & qty
        If ltLTPrice <> refLTPrice Or ltLTQty <> refLTQty Then
            ' Tests the unscaled value, which is zero exactly when the scaled ltLTPrice is zero.
            If MWArr(tmpIdx).LastTradePrice <> 0 Then
                sqLTPrice.Text = Format(MWArr(tmpIdx).LastTradePrice / SeriesArr(tmpIdx).PriceDenom, "####0.0000") & "/" & Format(ltLTQty, "####0")
            Else
                sqLTPrice.Text = BlnkPriceStr
            End If

            If refLTPrice <> 0 Then
                sqLTPDiff.Text = Format(ltLTPrice - refLTPrice, "####0.0000")
            Else
                sqLTPDiff.Text = BlnkPriceStr
            End If

            If (ltLTPrice <> 0) Then
                If (refLTPrice <> 0) Then
                    If ltLTPrice > refLTPrice Then
                        sqLTTrend.Image = My.Resources.UpArrowBIG
                    ElseIf ltLTPrice < refLTPrice Then
                        sqLTTrend.Image = My.Resources.DnArrowBIG
                    Else
                        sqLTTrend.Image = Nothing
                    End If
                Else
                    sqLTTrend.Image = Nothing
                End If
            Else
                sqLTTrend.Image = Nothing
            End If
            ' Unlike the buy and sell quantities, this label always gets a number, so a zero
            ' last-trade quantity shows "0" rather than a blank.
            sqLTQty.Text = Format(ltLTQty, "####0")
        End If
    End Function


    ''' <summary>
    ''' Fires only on a user's choice, so batch submission is allowed just for index 0 (Limit) and
    ''' is cleared and locked for the other types.
    ''' </summary>
    Private Sub cmbTranType_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTranType.SelectionChangeCommitted
        If cmbTranType.SelectedIndex = 0 Then
            chkSubmit2Batch.Enabled = True
        Else
            chkSubmit2Batch.Checked = False
            chkSubmit2Batch.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Also fires when the index is set from code, so the price fields stay consistent whichever
    ''' way the type changes.
    ''' </summary>
    Private Sub cmbTranType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTranType.SelectedIndexChanged
        If cmbTranType.SelectedIndex = 1 Then
            ' Only index 1 (SL) takes a protection price; for the other types it is reset to 0 so
            ' a stale value cannot remain.
            ipProtPrice.Enabled = True
        Else
            ipProtPrice.Enabled = False
            ipProtPrice.Value = 0
        End If
        If cmbTranType.SelectedIndex = 2 Then
            ' Index 2 (Market) forces IOC retention and a zero, locked order price.
            cmbRetention.SelectedIndex = eRetentionType.IOC
            ipOrdPrice.Value = 0
            ipOrdPrice.Enabled = False
        Else
            ipOrdPrice.Enabled = True
        End If
        If cmbTranType.SelectedIndex = 0 Then
            ipOrdPrice.Enabled = True
        End If
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Dim tmpMWIdx As Integer
        ' FillSeriesId selects the market-watch row whose quote is copied into the order inputs.
        tmpMWIdx = GetMWArrIdx(FillSeriesId)
        ' A "B" form takes the opposite side of the book, filling from the best sell; any other
        ' form type fills from the best buy, with the price scaled by PriceDenom as in
        ' SetSnapQuote.
        If FormType = "B" Then
            ipOrdQty.Value = MWArr(tmpMWIdx).SellQty
            ipOrdPrice.Value = MWArr(tmpMWIdx).SellPrice / SeriesArr(tmpMWIdx).PriceDenom
        Else
            ipOrdQty.Value = MWArr(tmpMWIdx).BuyQty
            ipOrdPrice.Value = MWArr(tmpMWIdx).BuyPrice / SeriesArr(tmpMWIdx).PriceDenom
        End If
        ipOrdQty.Focus()
    End Sub

End Class
