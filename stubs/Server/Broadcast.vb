' Stand-in for the trading server, written for this project: the UDP broadcasts to the
' workstations, built from the contracts' state. Each datagram is [length LE][type LE][body], the
' length counting the bytes after it, with little-endian numbers as Start.BroadcastTimer.vb reads
' them:
' 1707 market picture (contract at 16, the picture fields in eMktPicQryReply order from 16,
' segment 'N' or 'D' at 240), 1709 last trade (contract 12, price 16, code 20, quantity 33,
' segment 37), 1705 session (12), 1708 server time (12), 1703 news (id 12, pop-up flag 16,
' times 18 and 26, text 34), 1718 spot price (count 12, from 20: price, trend 4, location 5, asset
' 36), 1716 asset values (count 12, from 16: asset id, value 4, code 8), 1714 asset VaR and
' volatility (count 12, from 16: asset id, VaR % 4, day high 8, day low 12, daily and annual
' volatility 16 and 20, code 24), 1721 circuit hit (contract 8, H/L 12), 1720 circuit relaxed
' (contract 12, band 16 and 20), 1722 suspended or active (contract 8, S/A 12), 1723 market resumed.
' Session and time go to the second port, news to the third, the rest to the first.

Imports System.Net
Imports System.Net.Sockets

Public Module Broadcast

    Public Address As IPAddress = IPAddress.Loopback
    Public Ports() As Integer = {15001, 15002, 15003}
    Private ReadOnly Udp As New UdpClient

    Private Function Frame(ByVal MsgType As Integer, ByVal Size As Integer) As Byte()
        Dim Arr(Size - 1) As Byte
        PutLE(Arr, 0, Size - 4, 4)
        PutLE(Arr, 4, MsgType, 4)
        Return Arr
    End Function

    Private Sub Send(ByVal Arr() As Byte, ByVal PortIdx As Integer)
        Try
            If Ports(PortIdx) > 0 Then Udp.Send(Arr, Arr.Length, New IPEndPoint(Address, Ports(PortIdx)))
        Catch ex As SocketException
        End Try
    End Sub

    ''' <summary>
    ''' The market picture of a contract from Base (its id) on, as eMktPicQryReply lays it out from
    ''' ContractId: big-endian with DC prices little-endian, or all little-endian (AllLE) for 1707.
    ''' </summary>
    Public Sub PutPicture(ByVal Arr() As Byte, ByVal Base As Integer, ByVal C As Contract, ByVal DC As Boolean, ByVal AllLE As Boolean)
        Dim Num = Sub(Off As Integer, Value As Long, Len As Integer)
                      If AllLE Then PutLE(Arr, Base + Off, Value, Len) Else PutBE(Arr, Base + Off, Value, Len)
                  End Sub
        Dim Price = Sub(Off As Integer, Value As Integer)
                        If AllLE Or DC Then PutLE(Arr, Base + Off, Value, 4) Else PutBE(Arr, Base + Off, Value, 4)
                    End Sub
        Dim Bids As List(Of Integer()) = Market.Depth(C, "B")
        Dim Offers As List(Of Integer()) = Market.Depth(C, "S")
        Num(0, C.Id, 4)
        Price(4, C.LTP)
        Num(8, C.LTQ, 4)
        Price(12, C.High)
        Price(16, C.Low)
        Price(20, C.OpenPrice)
        Price(24, C.ClosePrice)
        Price(28, C.BasePrice)
        If Bids.Count > 0 Then Price(32, Bids(0)(0)) : Num(36, Bids(0)(1), 4)
        If Offers.Count > 0 Then Price(40, Offers(0)(0)) : Num(44, Offers(0)(1), 4)
        Num(48, C.NoOfTrades, 4)
        Num(52, C.TotVol, 4)
        If AllLE Or DC Then PutLE(Arr, Base + 56, C.TotVal, 8) Else PutBE(Arr, Base + 56, C.TotVal, 8)
        Arr(Base + 64) = Asc(If(C.LTP > C.ClosePrice, "U", If(C.LTP < C.ClosePrice And C.LTP <> 0, "D", " ")))
        Arr(Base + 65) = Asc(If(Bids.Count > 0 AndAlso Bids(0)(2) > 1, "Y", "N"))
        Arr(Base + 66) = Asc(If(Offers.Count > 0 AndAlso Offers(0)(2) > 1, "Y", "N"))
        Num(67, C.OpenInterest, 4)
        Num(71, C.OpenInterest, 4)
        Num(75, Math.Min(5, Math.Max(Bids.Count, Offers.Count)), 4)
        Num(79, Math.Min(5, Bids.Count), 4)
        Num(83, Math.Min(5, Offers.Count), 4)
        Num(87, Bids.Sum(Function(L) L(1)), 4)
        Num(95, Offers.Sum(Function(L) L(1)), 4)
        If C.NoOfTrades > 0 Then PutTime(Arr, Base + 103, C.LastTradeTime)
        For i As Integer = 0 To 4
            If i < Bids.Count Then Price(111 + i * 16, Bids(i)(0)) : Num(115 + i * 16, Bids(i)(1), 4)
            If i < Offers.Count Then Price(119 + i * 16, Offers(i)(0)) : Num(123 + i * 16, Offers(i)(1), 4)
        Next
    End Sub

    Public Sub SendPicture(ByVal C As Contract)
        Dim Arr() As Byte = Frame(1707, 241)
        PutPicture(Arr, 16, C, C.Delivery, True)
        Arr(240) = Asc(If(C.Delivery, "D", "N"))
        Send(Arr, 0)
    End Sub

    Public Sub SendLastTrade(ByVal T As Trade)
        Dim Arr() As Byte = Frame(1709, 38)
        PutLE(Arr, 12, T.Con.Id, 4)
        PutLE(Arr, 16, T.Price, 4)
        PutStr(Arr, 20, T.Con.Code, 11)
        PutLE(Arr, 33, T.Qty, 4)
        Arr(37) = Asc(If(T.Con.Delivery, "D", "N"))
        Send(Arr, 0)
    End Sub

    Public Sub SendNews(ByVal D As ServerData)
        For Each N As NewsItem In D.News
            Dim Arr() As Byte = Frame(1703, 134)
            PutLE(Arr, 12, N.Id, 4)
            PutTime(Arr, 18, Today)
            PutTime(Arr, 26, Today.AddHours(23).AddMinutes(59))
            PutStr(Arr, 34, N.Text, 100)
            Send(Arr, 2)
        Next
    End Sub

    Public Sub SendSpot(ByVal Sp As SpotPrice)
        Dim Arr() As Byte = Frame(1718, 64)
        PutLE(Arr, 12, 1, 4)
        PutLE(Arr, 20, Sp.Price, 4)
        PutStr(Arr, 24, Sp.Trend, 1)
        PutStr(Arr, 25, Sp.Location, 31, 0)
        PutStr(Arr, 56, Sp.Asset, 8, 0)
        Send(Arr, 0)
    End Sub

    ''' <summary>
    ''' Each asset's value (its first spot price) and its margin: the VaR % is the highest initial
    ''' margin of its contracts (fixed for the day), the daily volatility (hundredths of a per cent)
    ''' the range estimate 0.601 ln(high/low) of its contracts' trades today, the annual one that
    ''' times the square root of 365.
    ''' </summary>
    Public Sub SendAssets(ByVal D As ServerData)
        Dim Assets As List(Of Product) = D.Products.GroupBy(Function(P) P.AssetId).Select(Function(G) G.First).ToList
        Dim Value() As Byte = Frame(1716, 16 + Assets.Count * 16), VaR() As Byte = Frame(1714, 16 + Assets.Count * 32)
        PutLE(Value, 12, Assets.Count, 4)
        PutLE(VaR, 12, Assets.Count, 2)
        For i As Integer = 0 To Assets.Count - 1
            Dim A As Product = Assets(i)
            Dim Sp As SpotPrice = D.Spots.Find(Function(X) X.Asset = A.AssetCode)
            Dim Cons As List(Of Contract) = D.Contracts.FindAll(Function(C) C.Prod.AssetId = A.AssetId)
            Dim Vol As Double = Cons.Max(Function(C) If(C.NoOfTrades > 0, 6010 * Math.Log(C.High / C.Low), 0))
            Dim IM As Integer = Cons.Max(Function(C) C.IM)
            PutLE(Value, 16 + i * 16, A.AssetId, 4)
            PutLE(Value, 20 + i * 16, If(Sp Is Nothing, 0, Sp.Price), 4)
            PutStr(Value, 24 + i * 16, A.AssetCode, 8)
            PutLE(VaR, 16 + i * 32, A.AssetId, 4)
            For j As Integer = 1 To 3
                PutLE(VaR, 16 + i * 32 + j * 4, IM, 4)
            Next
            PutLE(VaR, 32 + i * 32, CInt(Vol), 4)
            PutLE(VaR, 36 + i * 32, CInt(Vol * Math.Sqrt(365)), 4)
            PutStr(VaR, 40 + i * 32, A.AssetCode, 8)
        Next
        Send(Value, 0)
        Send(VaR, 0)
    End Sub

    ''' <summary>
    ''' A trade at or past the price band (DPRHigh, DPRLow: hundredths of a per cent of the base
    ''' price) hits the circuit on that side, once until it is relaxed.
    ''' </summary>
    Public Sub CheckCircuit(ByVal T As Trade)
        Dim C As Contract = T.Con
        Dim Side As String = If(T.Price >= C.BasePrice + CLng(C.BasePrice) * C.DPRHigh \ 10000, "H", If(T.Price <= C.BasePrice - CLng(C.BasePrice) * C.DPRLow \ 10000, "L", ""))
        If Side = "" Or Side = C.Circuit Then Return
        C.Circuit = Side
        Dim Arr() As Byte = Frame(1721, 18)
        PutLE(Arr, 8, C.Id, 4)
        Arr(12) = Asc(Side)
        Arr(13) = Asc("N")
        Send(Arr, 0)
    End Sub

    Public Sub SendCircuitRelaxed(ByVal C As Contract)
        Dim Arr() As Byte = Frame(1720, 24)
        PutLE(Arr, 12, C.Id, 4)
        PutLE(Arr, 16, C.DPRHigh, 4)
        PutLE(Arr, 20, C.DPRLow, 4)
        Send(Arr, 0)
    End Sub

    ''' <summary>1722 with the contract's state, or (C Nothing) 1723, the market resumed from a halt.</summary>
    Public Sub SendContractState(ByVal C As Contract)
        Dim Arr() As Byte = Frame(If(C Is Nothing, 1723, 1722), 13)
        If C IsNot Nothing Then PutLE(Arr, 8, C.Id, 4) : Arr(12) = Asc(If(C.Suspended, "S", "A"))
        Send(Arr, 0)
    End Sub

    ''' <summary>
    ''' Every second the server time; every ten seconds the session, each contract's picture and
    ''' the assets' values and margins.
    ''' </summary>
    Public Sub Run(ByVal D As ServerData)
        Dim Tick As Integer = 0
        Do
            Dim Arr() As Byte = Frame(1708, 20)
            PutTime(Arr, 12, Now)
            Send(Arr, 1)
            If Tick Mod 10 = 0 Then
                Arr = Frame(1705, 17)
                PutLE(Arr, 12, D.Session, 4)
                Arr(16) = Asc("S")
                Send(Arr, 1)
                SyncLock Market.Lock
                    For Each C As Contract In D.Contracts
                        SendPicture(C)
                    Next
                    SendAssets(D)
                End SyncLock
            End If
            Tick += 1
            Threading.Thread.Sleep(1000)
        Loop
    End Sub

End Module
