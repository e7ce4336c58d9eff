' Builds and decodes the fixed-offset byte messages for modifying, deleting and listing pending
' orders, and keeps the local "Orders" and "Orders_SL" tables in step with the grid and the CLRM
' quantities. Request payloads start at byte 70 and reply payloads at byte 230, with each field's
' offset built from the previous field's offset plus its length. RemoveData reads the active grid
' row, packs a delete request, dispatches it and pumps messages until a reply lands in Me.Tag; on
' success it calls RemoveOrderfromCLRM, which reverses the pending quantity before dropping the
' table row. UpdateCLRM_Order_Update applies the values from frmOrderMod to the matching row, and
' SaveToFile writes every grid row to one of two pipe-delimited files, chosen by order type.
Imports FarPoint.Win.Spread.CellType
Imports Enum_Defs

Partial Public Class frmPendingOrders
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Byte layout of a normal order modification request. Offsets chain from 70: OrdQty 74,
    ''' OrdPrice 78, OrdDays 82, OrderId 84, OrdRetention 109, ClientCd 112, ClientType 137, BSFlag
    ''' 138, OrdType 139, OrderTimeTick 140, so the payload ends at byte 148.
    ''' </summary>
    Enum eOrderModReq
        ContractId = 70
        OrdQty = ContractId + ContractId_Len
        OrdPrice = OrdQty + OrdQty_Len
        OrdDays = OrdPrice + OrdPrice_Len
        OrderId = OrdDays + OrdDays_Len
        OrdRetention = OrderId + OrderId_Len
        ClientCd = OrdRetention + OrdRetention_Len
        ClientType = ClientCd + ClientCd_Len
        BSFlag = ClientType + ClientType_Len
        OrdType = BSFlag + BSFlag_Len
        OrderTimeTick = OrdType + OrdType_Len
        ''' <summary>
        ''' The _Len members are ordinary values of the same enum, so several names share a value
        ''' (ContractId_Len, OrdQty_Len and OrdPrice_Len are all 4), and changing one length shifts
        ''' every offset after it.
        ''' </summary>
        ContractId_Len = 4
        OrdQty_Len = 4
        OrdPrice_Len = 4
        OrdDays_Len = 2
        OrderId_Len = 25
        OrdRetention_Len = 3
        ClientCd_Len = 25
        ClientType_Len = 1
        BSFlag_Len = 1
        OrdType_Len = 1
        OrderTimeTick_Len = 8
    End Enum

    ''' <summary>
    ''' Same as eOrderModReq but with a 4-byte ProtPrice inserted after OrdPrice, which pushes
    ''' OrdDays to 86, OrderId to 88 and the end of the payload to 152.
    ''' </summary>
    Enum eSLOrderModReq
        ContractId = 70
        OrdQty = ContractId + ContractId_Len
        OrdPrice = OrdQty + OrdQty_Len
        ProtPrice = OrdPrice + OrdPrice_Len
        OrdDays = ProtPrice + ProtPrice_Len
        OrderId = OrdDays + OrdDays_Len
        OrdRetention = OrderID + OrderId_Len
        ClientCd = OrdRetention + OrdRetention_Len
        ClientType = ClientCd + ClientCd_Len
        BSFlag = ClientType + ClientType_Len
        OrdType = BSFlag + BSFlag_Len
        OrderTimeTick = OrdType + OrdType_Len
        ContractId_Len = 4
        OrdQty_Len = 4
        OrdPrice_Len = 4
        ProtPrice_Len = 4
        OrdDays_Len = 2
        OrderId_Len = 25
        OrdRetention_Len = 3
        ClientCd_Len = 25
        ClientType_Len = 1
        BSFlag_Len = 1
        OrdType_Len = 1
        OrderTimeTick_Len = 8
    End Enum

    'Modification Request Reply 
    Enum eOrderModReply
        ''' <summary>
        ''' Reply payloads start at 230: OrderId 234, TimeStamp 259, NewPendQty 267, NewOrdQty 271,
        ''' NewPrice 275, NewOrdTimeTick 279, OrgOrdTimeTick 287, ending at 295.
        ''' </summary>
        ContractId = 230
        OrderId = ContractId + ContractId_Len
        TimeStamp = OrderId + OrderId_Len
        NewPendQty = TimeStamp + TimeStamp_Len
        NewOrdQty = NewPendQty + NewPendQty_Len
        NewPrice = NewOrdQty + NewOrdQty_Len
        NewOrdTimeTick = NewPrice + NewPrice_Len
        OrgOrdTimeTick = NewOrdTimeTick + NewOrdTimeTick_Len
        ContractId_Len = 4
        OrderId_Len = 25
        TimeStamp_Len = 8
        NewPendQty_Len = 4
        NewOrdQty_Len = 4
        NewPrice_Len = 4
        NewOrdTimeTick_Len = 8
        OrgOrdTimeTick_Len = 8
    End Enum


    ''' <summary>
    ''' Adds a 4-byte NewProtPrice at 279, so both time ticks move up by 4 (283 and 291) and the
    ''' reply ends at 299.
    ''' </summary>
    Enum eSLOrderModReply
        ContractId = 230
        OrderId = ContractId + ContractId_Len
        TimeStamp = OrderId + OrderId_Len
        NewPendQty = TimeStamp + TimeStamp_Len
        NewOrdQty = NewPendQty + NewPendQty_Len
        NewPrice = NewOrdQty + NewOrdQty_Len
        NewProtPrice = NewPrice + NewPrice_Len
        NewOrdTimeTick = NewProtPrice + NewProtPrice_Len
        OrgOrdTimeTick = NewOrdTimeTick + NewOrdTimeTick_Len
        ContractId_Len = 4
        OrderId_Len = 25
        TimeStamp_Len = 8
        NewPendQty_Len = 4
        NewOrdQty_Len = 4
        NewPrice_Len = 4
        NewProtPrice_Len = 4
        NewOrdTimeTick_Len = 8
        OrgOrdTimeTick_Len = 8
    End Enum

    ''' <summary>
    ''' Finds the row whose OrderId matches the grid's current row, sends CLRM the change in
    ''' quantity, then overwrites the row with the edited values from frmOrderMod. The result is
    ''' always True, even when no row matches.
    ''' </summary>
    Function UpdateCLRM_Order_Update() As Boolean
        Dim tmpRow As DataRow
        Dim tmpTable As DataTable
        Dim tmpTable_SL As DataTable
        Dim tmpStr As String

        UpdateCLRM_Order_Update = True

        tmpTable_SL = dsCLRM.Tables("Orders_SL")
        tmpTable = dsCLRM.Tables("Orders")
        ' CurrRow here is the grid row being modified, so it must be set before this runs, and the
        ' grid and the table must agree on OrderId text.
        tmpStr = MainGrid.Sheets(0).Cells(CurrRow, cMainGrid.OrderId).Text

        ' An order type that maps to "N" is looked up in Orders_SL and updated through
        ' UpdateOrder_SLQty; every other type goes to Orders. The SL branch also writes
        ' TriggerPrice and NoofDays, while the normal branch writes OrdRetentionDays.
        If Utility.GetOrderType(MainGrid.Sheets(0).Cells(CurrRow, cMainGrid.OrderType).Text) = "N" Then
            For Each tmpRow In tmpTable_SL.Rows
                If tmpRow.Item("OrderId") = tmpStr Then
                    ' CLRM receives only the difference between the new and the stored original
                    ' quantity. For example, OrgOrdQty 100 edited to 150 passes +50, and 150
                    ' edited to 120 passes -30.
                    CLRM.UpdateOrder_SLQty(tmpRow.Item("ClientCd"), tmpRow.Item("ClientType"), Convert.ToInt32(tmpRow.Item("ContractId").ToString) _
                                                , CInt(frmOrderMod.ipOrdQty.Value) - Convert.ToInt32(tmpRow.Item("OrgOrdQty").ToString))
                    ' Both quantities are reset to the new quantity less SMTPRetQty and stored as
                    ' strings. With 150 entered and SMTPRetQty 20, OrgOrdQty and PendOrdQty both
                    ' become "130".
                    tmpRow.Item("OrgOrdQty") = (CInt(frmOrderMod.ipOrdQty.Value) - SMTPRetQty).ToString
                    tmpRow.Item("PendOrdQty") = (CInt(frmOrderMod.ipOrdQty.Value) - SMTPRetQty).ToString
                    tmpRow.Item("OrdPrice") = frmOrderMod.ipOrdPrice.Value
                    tmpRow.Item("TriggerPrice") = frmOrderMod.ipProtPrice.Value
                    tmpRow.Item("OrdRetention") = frmOrderMod.cmbRetention.Text.Trim
                    tmpRow.Item("NoofDays") = frmOrderMod.ipNoDays.Value
                    ' Only the first matching OrderId is updated.
                    Exit For
                End If
            Next
            ' AcceptChanges commits the edits, so the row carries no pending Modified state
            ' afterwards.
            tmpTable_SL.AcceptChanges()
        Else
            For Each tmpRow In tmpTable.Rows
                If tmpRow.Item("OrderId") = tmpStr Then
                    CLRM.UpdateOrderQty(tmpRow.Item("ClientCd"), tmpRow.Item("ClientType"), Convert.ToInt32(tmpRow.Item("ContractId").ToString) _
                                                , CInt(frmOrderMod.ipOrdQty.Value) - Convert.ToInt32(tmpRow.Item("OrgOrdQty").ToString))
                    tmpRow.Item("OrgOrdQty") = (CInt(frmOrderMod.ipOrdQty.Value) - SMTPRetQty).ToString
                    tmpRow.Item("PendOrdQty") = (CInt(frmOrderMod.ipOrdQty.Value) - SMTPRetQty).ToString
                    tmpRow.Item("OrdPrice") = frmOrderMod.ipOrdPrice.Value
                    tmpRow.Item("OrdRetention") = frmOrderMod.cmbRetention.Text.Trim
                    tmpRow.Item("OrdRetentionDays") = frmOrderMod.ipNoDays.Value
                    Exit For
                End If
            Next
            tmpTable.AcceptChanges()
        End If

    End Function

    ''' <summary>
    ''' Deletes the order in the active grid row. It packs an eOrderDelReq message, dispatches it,
    ''' waits for the reply and, on a success status, removes the order from CLRM and from tmpTable.
    ''' </summary>
    Function RemoveData()
        Dim MsgReq() As Byte
        Dim Server() As Byte
        Dim contID As Integer
        Dim OrderType As String
        Dim OrderID As String
        Dim ReqId As Integer
        Dim Parts As Integer
        Dim IdxRow As Integer
        Dim CurrRow As Integer
        Dim Reply() As Byte
        Dim Rcode As Integer
        Dim Status As eFBStatus
        Dim OrderStr As String

        contID = CInt(MainGrid.ActiveSheet.Cells(MainGrid.ActiveSheet.ActiveRowIndex, cMainGrid.SeriesId).Value)
        OrderType = MainGrid.ActiveSheet.Cells(MainGrid.ActiveSheet.ActiveRowIndex, cMainGrid.OrderTypeInit).Text
        OrderID = MainGrid.ActiveSheet.Cells(MainGrid.ActiveSheet.ActiveRowIndex, cMainGrid.OrderId).Text

        ' This local CurrRow is the index of the matching row in tmpTable, not the grid row. It
        ' stays -1 when no OrderId matches.
        CurrRow = -1
        For IdxRow = 0 To tmpTable.Rows.Count - 1
            If tmpTable.Rows(IdxRow).Item("OrderId").ToString = OrderID Then
                CurrRow = IdxRow
                Exit For
            End If
        Next

        ' Order types "L" and "S" use request 2003 with reply part 2503; any other type uses 2032
        ' and 2532. The same ReqId later tells RemoveOrderfromCLRM which table to search.
        If OrderType = "L" Or OrderType = "S" Then
            ReqId = 2003
            Parts = 2503
        Else
            ReqId = 2032
            Parts = 2532

        End If

        MsgReq = Utility.GetSendArr_New(ReqId)
        Server = Utility.GetInt2ByteArr(contID)

        ' The contract id goes into the 4 bytes at offset 70 as produced by
        ' Utility.GetInt2ByteArr.
        Array.Copy(Server, 0, MsgReq, eOrderDelReq.ContractId, eOrderDelReq.ContractId_Len)
        OrderStr = MainGrid.ActiveSheet.Cells(MainGrid.ActiveSheet.ActiveRowIndex, cMainGrid.OrderId).Value
        Server = System.Text.Encoding.UTF8.GetBytes(Trim(OrderStr))
        ' The trimmed order id is copied with its own UTF-8 length starting at 74. Bytes of the
        ' 25-byte field that it does not cover keep whatever the array from GetSendArr_New held.
        Array.Copy(Server, 0, MsgReq, eOrderDelReq.OrderId, Server.Length())
        OrderStr = MainGrid.ActiveSheet.Cells(MainGrid.ActiveSheet.ActiveRowIndex, cMainGrid.BuySell).Value
        Server = System.Text.Encoding.UTF8.GetBytes(OrderStr.Substring(0, 1))
        Array.Copy(Server, 0, MsgReq, eOrderDelReq.BSFlag, 1)
        ' BSFlag + BSFlag_Len is 100, the OrdType offset, so the first character of the order type
        ' is written as a single byte right after the buy/sell byte at 99.
        MsgReq((eOrderDelReq.BSFlag + eOrderDelReq.BSFlag_Len)) = Asc(OrderType)
        ' The outgoing request bytes are also appended to Start.PostUMSFetchArr, and the reply is
        ' appended the same way further down.
        Start.PostUMSFetchArr.CQ_Append(MsgReq, MsgReq.GetLength(0))

        ' Tag gets a non-array object so that Tag.GetType works in the wait loop. The loop exits
        ' only once Tag is replaced by an array; with Nothing, GetType would throw a
        ' NullReferenceException.
        Me.Tag = New Button()

        Rcode = NIML_MsgBridge.DispatchMsg(MsgReq, ReqId, Parts, Me, True, True)

        ' The send counts as successful only when DispatchMsg returns the full request length. Any
        ' other value shows the transmission error and leaves the tables untouched.
        If Rcode = MsgReq.Length() Then
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Pending Order Delete Query Sent, Waiting for Reply !")
            ' This loop ends when Tag holds an array, or when the window is closed because no reply
            ' comes. Application.DoEvents keeps the message pump running while the form waits.
            While True
                If Me.Tag.GetType.IsArray Or Me.IsDisposed Then
                    Exit While
                End If
                Application.DoEvents()
            End While
            ' When the form is closed while waiting, the registered reply node for Parts is
            ' removed and no table changes are made.
            If Me.IsDisposed Then
                NIML_MsgBridge.RemoveMsgNode(Parts)
                Exit Function
            End If
            ' The reply array is taken from Tag and Tag is cleared, so the next request starts
            ' from a known state.
            Reply = Me.Tag
            Me.Tag = Nothing
            Start.PostUMSFetchArr.CQ_Append(Reply, Reply.GetLength(0))
            NIML_MsgBridge.RemoveMsgNode(Parts)
            Status = Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Reply)
            ' Local data is changed only on a success status. Warning or error replies leave both
            ' CLRM and tmpTable as they were.
            If Status = eFBStatus.eFBStatus_Success Then
                RemoveOrderfromCLRM(OrderID, ReqId)
                tmpTable.Rows.RemoveAt(CurrRow)
            End If
        Else
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
    End Function

    ''' <summary>
    ''' Reverses an order's pending quantity in CLRM and deletes its row. ReqId 2003 searches
    ''' "Orders", 2032 searches "Orders_SL", 0 clears all CLRM orders, and any other value does
    ''' nothing. The result is always True.
    ''' </summary>
    Function RemoveOrderfromCLRM(ByVal OrderId As String, ByVal ReqId As Integer) As Boolean
        Dim i, CurrRow As Integer, tmpTable, tmpTable_SL As DataTable
        RemoveOrderfromCLRM = True
        tmpTable = dsCLRM.Tables("Orders")
        tmpTable_SL = dsCLRM.Tables("Orders_SL")
        CurrRow = -1
        If ReqId = 2003 Then
            For i = 0 To tmpTable.Rows.Count - 1
                If tmpTable.Rows(i).Item("OrderId") = OrderId Then
                    CurrRow = i
                    Exit For
                End If
            Next
            If CurrRow <> -1 Then
                ' The pending quantity is negated to release it, so a row with PendOrdQty 40
                ' passes -40.
                CLRM.UpdateOrderQty(tmpTable.Rows(CurrRow).Item("ClientCd").ToString, tmpTable.Rows(CurrRow).Item("ClientType").ToString, Convert.ToInt32(tmpTable.Rows(CurrRow).Item("ContractId").ToString) _
                                               , Convert.ToInt32(tmpTable.Rows(CurrRow).Item("PendOrdQty").ToString) * (-1))
                ' Delete only marks the row as Deleted. The AcceptChanges that follows physically
                ' removes it from the table.
                tmpTable.Rows(CurrRow).Delete()
                tmpTable.AcceptChanges()
            End If
        ElseIf ReqId = 2032 Then
            For i = 0 To tmpTable_SL.Rows.Count - 1
                If tmpTable_SL.Rows(i).Item("OrderId") = OrderId Then
                    CurrRow = i
                    Exit For
                End If
            Next
            If CurrRow <> -1 Then
                CLRM.UpdateOrder_SLQty(tmpTable_SL.Rows(CurrRow).Item("ClientCd").ToString, tmpTable_SL.Rows(CurrRow).Item("ClientType").ToString, Convert.ToInt32(tmpTable_SL.Rows(CurrRow).Item("ContractId").ToString) _
                                               , Convert.ToInt32(tmpTable_SL.Rows(CurrRow).Item("PendOrdQty").ToString) * (-1))
                tmpTable_SL.Rows(CurrRow).Delete()
                tmpTable_SL.AcceptChanges()
            End If
        ElseIf ReqId = 0 Then
            ' With ReqId 0 the tables are not touched; only CLRM.RemoveAllOrders runs.
            CLRM.RemoveAllOrders()
        End If
    End Function

#Region "Enum"

    ''' <summary>
    ''' Absolute offsets with the header included. ReplyText spans 16 to 55, MembCode and TraderCode
    ''' are 7 bytes each, OrderId spans 74 to 89 (16 bytes), and TimeStmp is 8 bytes, ending at 98.
    ''' </summary>
    Enum PendOrdModiReply
        MsgType = 4
        MsgTag = 8
        ReplyCode = 12
        ReplyText = 16
        MembCode = 56
        TraderCode = 63
        SeriesId = 70
        OrderId = 74
        TimeStmp = 90
        TotalSize = 98
    End Enum

    Enum PendOrdModiReplySL
        MsgType = 4
        MsgTag = 8
        ReplyCode = 12
        ReplyText = 16
        MembCode = 56
        TraderCode = 63
        SeriesId = 70
        OrderId = 74
        TimeStmp = 90
        TotalSize = 98
    End Enum

    ''' <summary>
    ''' Field widths follow from the gaps: NoDays is 2 bytes, OrderId 16 (26 to 41), Duration 4,
    ''' ClientCode 12 (46 to 57), and ClientType, BuySell, OrdType and RiskReducing 1 byte each,
    ''' giving 62 bytes.
    ''' </summary>
    Enum PendOrdModiRqst
        MsgType = 4
        MsgTag = 8
        SerriesId = 12
        Qty = 16
        Price = 20
        NoDays = 24
        OrderId = 26
        Duration = 42
        ClientCode = 46
        ClientType = 58
        BuySell = 59
        OrdType = 60
        RiskReducing = 61
        TotalSize = 62
    End Enum

    ''' <summary>
    ''' Field order differs from the normal request: ProtectVal sits at 24, ClientType, BuySell and
    ''' Reserved come before OrderId at 33, and ClientCode (12 bytes) and Duration (4) follow,
    ''' giving 65 bytes.
    ''' </summary>
    Enum PendOrdModiRqstSL
        MsgType = 4
        MsgTag = 8
        SerriesId = 12
        Qty = 16
        Price = 20
        ProtectVal = 24
        NoDays = 28
        ClientType = 30
        BuySell = 31
        Reserved = 32
        OrderId = 33
        ClientCode = 49
        Duration = 61
        TotalSize = 65
    End Enum

    ''' <summary>
    ''' Offsets are relative to the start of one record, since SeriesId is 0. OrderId spans 25 to
    ''' 40, ClientCode 45 to 56, and TimeStamp runs from 57 up to TotSize 68.
    ''' </summary>
    Enum PendSLFldReplyDet
        SeriesId = 0
        TotQty = 4
        PendQty = 8
        Price = 12
        Protection = 16
        NoofDays = 20
        OrderType = 22
        BuySellFlag = 23
        ClientType = 24
        OrderId = 25
        Duration = 41
        ClientCode = 45
        TimeStamp = 57
        TotSize = 68
    End Enum

'PendOrdReply struc
    Enum ePendOrdReply
        ''' <summary>
        ''' The 2-byte count at 230 sits directly before the first detail record, which
        ''' ePendOrdReplyDet places at 232.
        ''' </summary>
        OrdDetCount = 230
        OrdDetCount_Len = 2
        TotalLen = OrdDetCount_Len
    End Enum

    ''' <summary>
    ''' Layout of one pending-order detail record starting at 232: OrgOrdQty 236, PendOrdQty 240,
    ''' OrdPrice 244, TimeStamp_Exp 248, BSFlag 256, OrdType 257, OrderId 258, OrdRetention 283,
    ''' OrdRetentionDays 286, ClientCd 290, ClientType 315, RRFlag 316, TimeStamp_Ent 317, OrdSeqNo
    ''' 325, CTCLTermId 329.
    ''' </summary>
    Enum ePendOrdReplyDet
        ContractId = 232
        OrgOrdQty = ContractId + ContractId_Len
        PendOrdQty = OrgOrdQty + OrgOrdQty_Len
        OrdPrice = PendOrdQty + PendOrdQty_Len
        TimeStamp_Exp = OrdPrice + OrdPrice_Len
        BSFlag = TimeStamp_Exp + TimeStamp_Exp_Len
        OrdType = BSFlag + BSFlag_Len
        OrderId = OrdType + OrdType_Len
        OrdRetention = OrderId + OrderId_Len
        OrdRetentionDays = OrdRetention + OrdRetention_Len
        ClientCd = OrdRetentionDays + OrdRetentionDays_Len
        ClientType = ClientCd + ClientCd_Len
        RRFlag = ClientType + ClientType_Len
        TimeStamp_Ent = RRFlag + RRFlag_Len
        OrdSeqNo = TimeStamp_Ent + TimeStamp_Ent_Len
        CTCLTermId = OrdSeqNo + OrdSeqNo_Len
        ContractId_Len = 4
        OrgOrdQty_Len = 4
        PendOrdQty_Len = 4
        OrdPrice_Len = 4
        TimeStamp_Exp_Len = 8
        BSFlag_Len = 1
        OrdType_Len = 1
        OrderId_Len = 25
        OrdRetention_Len = 3
        OrdRetentionDays_Len = 4
        ClientCd_Len = 25
        ClientType_Len = 1
        RRFlag_Len = 1
        TimeStamp_Ent_Len = 8
        OrdSeqNo_Len = 4
        CTCLTermId_Len = 20
        ''' <summary>
        ''' The record size excludes the 232 base: 329 + 20 - 232 = 117, which equals the sum of all
        ''' the _Len values.
        ''' </summary>
        TotalLen = CTCLTermId + CTCLTermId_Len - ContractId
    End Enum
'PendSLOrdReply struc
    Enum ePendSLOrdReply
        OrdDetCount = 230
        OrdDetCount_Len = 2
        TotalLen = OrdDetCount_Len
    End Enum

    ''' <summary>
    ''' SL detail records add a 4-byte TriggerPrice at 248, shifting later fields by 4 (OrderId 262,
    ''' ClientCd 294, CTCLTermId 333). NoofDays takes the place of OrdRetentionDays.
    ''' </summary>
    Enum ePendSLOrdReplyDet
        ContractId = 232
        OrgOrdQty = ContractId + ContractId_Len
        PendOrdQty = OrgOrdQty + OrgOrdQty_Len
        OrdPrice = PendOrdQty + PendOrdQty_Len
        TriggerPrice = OrdPrice + OrdPrice_Len
        TimeStamp_Exp = TriggerPrice + TriggerPrice_Len
        BSFlag = TimeStamp_Exp + TimeStamp_Exp_Len
        OrdType = BSFlag + BSFlag_Len
        OrderId = OrdType + OrdType_Len
        OrdRetention = OrderId + OrderId_Len
        NoofDays = OrdRetention + OrdRetention_Len
        ClientCd = NoofDays + NoofDays_Len
        ClientType = ClientCd + ClientCd_Len
        RRFlag = ClientType + ClientType_Len
        TimeStamp_Ent = RRFlag + RRFlag_Len
        OrdSeqNo = TimeStamp_Ent + TimeStamp_Ent_Len
        CTCLTermId = OrdSeqNo + OrdSeqNo_Len
        ContractId_Len = 4
        OrgOrdQty_Len = 4
        PendOrdQty_Len = 4
        OrdPrice_Len = 4
        TriggerPrice_Len = 4
        TimeStamp_Exp_Len = 8
        BSFlag_Len = 1
        OrdType_Len = 1
        OrderId_Len = 25
        OrdRetention_Len = 3
        NoofDays_Len = 4
        ClientCd_Len = 25
        ClientType_Len = 1
        RRFlag_Len = 1
        TimeStamp_Ent_Len = 8
        OrdSeqNo_Len = 4
        CTCLTermId_Len = 20
        ''' <summary>
        ''' 333 + 20 - 232 = 121 bytes per SL detail record, 4 more than the normal record.
        ''' </summary>
        TotalLen = CTCLTermId + CTCLTermId_Len - ContractId
    End Enum

    'Pend ord Request
    Enum ePendOrdReq
        ''' <summary>
        ''' The request carries only the last order sequence number, as 4 bytes at the standard
        ''' request payload offset of 70.
        ''' </summary>
        LastOrderSeqNo = 70
        LastOrderSeqNo_Len = 4
    End Enum

    Enum ePendSLOrdReq
        LastOrderSeqNo = 70
        LastOrderSeqNo_Len = 4
    End Enum

    'Order Deletion Request
    Enum eOrderDelReq
        ''' <summary>
        ''' Delete request payload: ContractId 70, OrderId 74 (25 bytes), BSFlag 99, OrdType 100,
        ''' ending at 101. RemoveData writes its fields with these offsets.
        ''' </summary>
        ContractId = 70
        OrderId = ContractId + ContractId_Len
        BSFlag = OrderId + OrderId_Len
        OrdType = BSFlag + BSFlag_Len
        ContractId_Len = 4
        OrderId_Len = 25
        BSFlag_Len = 1
        OrdType_Len = 1
    End Enum

    Enum eSLOrderDelReq
        ContractId = 70
        OrderId = ContractId + ContractId_Len
        BSFlag = OrderId + OrderId_Len
        OrdType = BSFlag + BSFlag_Len
        ContractId_Len = 4
        OrderId_Len = 25
        BSFlag_Len = 1
        OrdType_Len = 1
    End Enum

    'Order Deletion Reply
    Enum eOrderDelReply
        ''' <summary>
        ''' Delete reply payload: ContractId 230, AffectedQty 234, OrderId 238 (25 bytes).
        ''' </summary>
        ContractId = 230
        AffectedQty = ContractId + ContractId_Len
        OrderId = AffectedQty + AffectedQty_Len
        ContractId_Len = 4
        AffectedQty_Len = 4
        OrderId_Len = 25
    End Enum

    Enum eSLOrderDelReply
        ContractId = 230
        AffectedQty = ContractId + ContractId_Len
        OrderId = AffectedQty + AffectedQty_Len
        ContractId_Len = 4
        AffectedQty_Len = 4
        OrderId_Len = 25
    End Enum

    ''' <summary>
    ''' Column indexes of MainGrid. TotCols is the column count, one past the last index. SeriesId
    ''' and OrderTypeInit hold the values that are sent in requests and written to file.
    ''' </summary>
    Enum cMainGrid
        BuySell = 0
        Symbol = 1
        ProductCode = 2
        AssetCode = 3
        Maturity = 4
        CallPut = 5
        StrikePrice = 6
        Quantity = 7
        Price = 8
        Protection = 9
        Retention = 10
        RetentionDays = 11
        OrderId = 12
        OrderType = 13
        ClientType = 14
        Client = 15
        RRFlag = 16
        Time = 17
        SeriesId = 18
        OrderTypeInit = 19
        ReplyCode = 20
        TotCols = 21
    End Enum
#End Region

    ''' <summary>
    ''' Writes every grid row to DL_PEND_ORD.dat when its order type maps to "L" or "S", and to
    ''' DL_PEND_SL_ORD.dat otherwise, as one pipe-delimited line per row. Both files are overwritten
    ''' on each call, so an empty grid leaves two empty files.
    ''' </summary>
    Function SaveToFile()
        Dim FinLine As String
        Dim OrdType As String
        Dim IdxRow As Integer
        Dim SB As New System.Text.StringBuilder
        Dim FinLineSL As String
        Dim SBSL As New System.Text.StringBuilder
        Dim contID As Integer
        With MainGrid.Sheets(0)
            For IdxRow = 0 To .RowCount - 1
                ' The order type is read from ActiveSheet while every other cell in the row is
                ' read from Sheets(0).
                OrdType = Utility.GetOrderType(MainGrid.ActiveSheet.Cells(IdxRow, cMainGrid.OrderType).Text.Trim)
                contID = Val(MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.SeriesId).Text)
                ' IdxSeriesArr selects the series whose PriceDenom converts displayed prices back
                ' to integer units for this row.
                IdxSeriesArr = Utility.FindSeriesArrIndex(contID)
                If OrdType = "L" Or OrdType = "S" Then
                    ' Normal line: SeriesId|Qty|Qty|Price×PriceDenom|RetentionDays|B/S
                    ' initial|OrderTypeInit|OrderId|Retention|Client|ClientType initial|RRFlag
                    ' initial|Time. The quantity is written twice. Val turns an empty or
                    ' non-numeric cell into 0.
                    FinLine = Val(MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.SeriesId).Text).ToString & "|"
                    FinLine = FinLine + Val(MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.Quantity).Text).ToString & "|"
                    FinLine = FinLine + Val(MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.Quantity).Text).ToString & "|"
                    ' The price is scaled back up, so a displayed 12.5 with a PriceDenom of 100 is
                    ' written as 1250.
                    FinLine = FinLine + (Val(MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.Price).Text) * SeriesArr(IdxSeriesArr).PriceDenom).ToString & "|"
                    FinLine = FinLine + (Val(MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.RetentionDays).Text)).ToString & "|"
                    FinLine = FinLine + Mid(MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.BuySell).Text, 1, 1) & "|"
                    FinLine = FinLine + MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.OrderTypeInit).Text & "|"
                    FinLine = FinLine + MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.OrderId).Text & "|"
                    FinLine = FinLine + MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.Retention).Text & "|"
                    FinLine = FinLine + MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.Client).Text & "|"
                    FinLine = FinLine + Mid(MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.ClientType).Text, 1, 1) & "|"
                    FinLine = FinLine + Mid(MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.RRFlag).Text, 1, 1) & "|"
                    FinLine = FinLine & MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.Time).Text
                    FinLine = FinLine & vbNewLine
                    SB.Append(FinLine)
                Else
                    ' The SL line uses a different order:
                    ' SeriesId|Qty|Qty|Price×PriceDenom|Protection×PriceDenom|Retention|RetentionDays|OrderTypeInit|B/S
                    ' initial|ClientType initial|OrderId|Client|Time.
                    FinLineSL = Val(MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.SeriesId).Text).ToString & "|"
                    FinLineSL = FinLineSL + Val(MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.Quantity).Text).ToString & "|"
                    FinLineSL = FinLineSL + Val(MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.Quantity).Text).ToString & "|"
                    FinLineSL = FinLineSL + (Val(MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.Price).Text) * SeriesArr(IdxSeriesArr).PriceDenom).ToString & "|"
                    FinLineSL = FinLineSL + (Val(MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.Protection).Text) * SeriesArr(IdxSeriesArr).PriceDenom).ToString & "|"
                    FinLineSL = FinLineSL + MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.Retention).Text & "|"
                    FinLineSL = FinLineSL + MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.RetentionDays).Text & "|"
                    FinLineSL = FinLineSL + MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.OrderTypeInit).Text & "|"
                    FinLineSL = FinLineSL + Mid(MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.BuySell).Text, 1, 1) & "|"
                    FinLineSL = FinLineSL + Mid(MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.ClientType).Text, 1, 1) & "|"
                    FinLineSL = FinLineSL + MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.OrderId).Text & "|"
                    FinLineSL = FinLineSL + MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.Client).Text & "|"
                    FinLineSL = FinLineSL + MainGrid.Sheets(0).Cells(IdxRow, cMainGrid.Time).Text
                    FinLineSL = FinLineSL & vbNewLine
                    SBSL.Append(FinLineSL)
                End If
            Next
        End With
        ' WriteAllText with append False replaces any earlier content rather than adding to it.
        My.Computer.FileSystem.WriteAllText(PathStr & "\DL_PEND_ORD.dat", SB.ToString, False)
        My.Computer.FileSystem.WriteAllText(PathStr & "\DL_PEND_SL_ORD.dat", SBSL.ToString, False)
    End Function

    Private Sub Panel3_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint

    End Sub

    ''' <summary>
    ''' Grouping is toggled first, and ConfMainGrid then reconfigures the grid against the new
    ''' grouping state.
    ''' </summary>
    Private Sub llGrouping_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llGrouping.LinkClicked
        Call Utility.SetGrouping(llGrouping, MainGrid, lblGroupingPolicy, cbGroupingPolicy)
        Call ConfMainGrid()
    End Sub

    ''' <summary>
    ''' Re-applies the selected grouping policy to MainGrid each time the combo box selection
    ''' changes.
    ''' </summary>
    Private Sub cbGroupingPolicy_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbGroupingPolicy.SelectedIndexChanged
        Call Utility.ApplyGroupingPolicy(MainGrid, cbGroupingPolicy)
    End Sub

    ''' <summary>
    ''' Applies the clsCustColor theme to the panels, labels, link labels and action buttons, then
    ''' skins MainGrid. The result is always True.
    ''' </summary>
    Public Function SetColor() As Boolean
        Panel2.BackColor = clsCustColor.ActionHeaderBar_BackColor
        lblReplyText.ForeColor = clsCustColor.ReplyText_ForeColor
        lblReplyText.BackColor = clsCustColor.ReplyText_BackColor
        Label5.ForeColor = clsCustColor.Label_ForeColor
        Label5.BackColor = clsCustColor.Label_BackColor
        lblSearch.ForeColor = clsCustColor.Label_ForeColor
        lblSearch.BackColor = clsCustColor.Label_BackColor
        FlowLayoutPanel1.ForeColor = clsCustColor.Label_ForeColor
        FlowLayoutPanel1.BackColor = clsCustColor.Label_BackColor
        LinkLabel1.ForeColor = clsCustColor.Link_ForeColor
        LinkLabel1.BackColor = clsCustColor.Link_BackColor

        LinkLabel1.DisabledLinkColor = clsCustColor.Link_DisableLinkColor
        LinkLabel1.ActiveLinkColor = clsCustColor.Link_ActiveColor
        LinkLabel1.LinkColor = clsCustColor.Link_LinkColor
        LinkLabel1.VisitedLinkColor = clsCustColor.Link_VisitedLinkColor

        llGrouping.ForeColor = clsCustColor.Link_ForeColor
        llGrouping.BackColor = clsCustColor.Link_BackColor

        llGrouping.DisabledLinkColor = clsCustColor.Link_DisableLinkColor
        llGrouping.ActiveLinkColor = clsCustColor.Link_ActiveColor
        llGrouping.LinkColor = clsCustColor.Link_LinkColor
        llGrouping.VisitedLinkColor = clsCustColor.Link_VisitedLinkColor

        lblGroupingPolicy.ForeColor = clsCustColor.Label_ForeColor
        lblGroupingPolicy.BackColor = clsCustColor.Label_BackColor

        Panel3.BackColor = clsCustColor.ActionBar_BackColor

        btnRemove.ForeColor = clsCustColor.ActionButton_ForeColor
        btnRemove.BackColor = clsCustColor.ActionButton_BackColor

        btnRemoveAll.ForeColor = clsCustColor.ActionButton_ForeColor
        btnRemoveAll.BackColor = clsCustColor.ActionButton_BackColor

        btnChange.ForeColor = clsCustColor.ActionButton_ForeColor
        btnChange.BackColor = clsCustColor.ActionButton_BackColor

        BtnPrint.ForeColor = clsCustColor.ActionButton_ForeColor
        BtnPrint.BackColor = clsCustColor.ActionButton_BackColor


        btnRefresh.ForeColor = clsCustColor.ActionButton_ForeColor
        btnRefresh.BackColor = clsCustColor.ActionButton_BackColor

        btnCancel.ForeColor = clsCustColor.ActionButton_ForeColor
        btnCancel.BackColor = clsCustColor.ActionButton_BackColor

        clsCustColor.SetGridSkin(MainGrid)


        Return True
    End Function

End Class
