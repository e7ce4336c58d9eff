' Stand-in for the trading server, written for this project: the operator's commands, one a line
' on the console (standard input):
'   spot ASSET LOCATION PRICE   a new spot price (hundredths), broadcast as 1718
'   suspend CONTRACT            its pending orders are returned and new ones refused (1722 S)
'   activate CONTRACT           it takes orders again (1722 A)
'   relax CONTRACT HIGH LOW     a new price band in hundredths of a per cent (1720)
'   resume                      the market resumes from a halt: every pending order is returned (1723)

Public Module Commands

    Public Sub Run(ByVal D As ServerData)
        Dim Line As String = Console.ReadLine()
        While Line IsNot Nothing
            SyncLock Market.Lock
                Console.WriteLine(Execute(D, Line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)))
            End SyncLock
            Line = Console.ReadLine()
        End While
    End Sub

    Private Function Execute(ByVal D As ServerData, ByVal W() As String) As String
        Dim C As Contract = If(W.Length > 1, D.FindContract(CInt(Val(W(1)))), Nothing)
        Select Case If(W.Length > 0, W(0).ToLower, "") & W.Length
            Case "spot4"
                Dim Sp As SpotPrice = D.Spots.Find(Function(X) X.Asset = W(1) And X.Location = W(2))
                If Sp Is Nothing Then Return "No spot price of " & W(1) & " at " & W(2)
                Sp.Trend = If(Val(W(3)) > Sp.Price, "U", If(Val(W(3)) < Sp.Price, "D", " "))
                Sp.Price = CInt(Val(W(3)))
                Broadcast.SendSpot(Sp)
            Case "suspend2", "activate2", "relax4"
                If C Is Nothing Then Return "No contract " & W(1)
                If W(0).ToLower = "relax" Then
                    C.DPRHigh = CInt(Val(W(2))) : C.DPRLow = CInt(Val(W(3))) : C.Circuit = ""
                    Broadcast.SendCircuitRelaxed(C)
                    Return "Circuit relaxed in " & C.Code
                End If
                C.Suspended = W(0).ToLower = "suspend"
                If C.Suspended Then ReturnOrders(D, C, 1)
                Broadcast.SendContractState(C)
            Case "resume1"
                ReturnOrders(D, Nothing, 20)
                Broadcast.SendContractState(Nothing)
            Case Else
                Return "Commands: spot ASSET LOCATION PRICE, suspend CONTRACT, activate CONTRACT, relax CONTRACT HIGH LOW, resume"
        End Select
        Return "Done"
    End Function

    ''' <summary>Returns the pending orders of the contract (of every contract: Nothing) with the reason.</summary>
    Private Sub ReturnOrders(ByVal D As ServerData, ByVal C As Contract, ByVal Reason As Integer)
        For Each O As Order In D.Orders.FindAll(Function(X) (C Is Nothing OrElse X.Con Is C) And X.PendQty > 0 And X.ReasonId = 0)
            Market.Cancel(O)
            O.ReasonId = Reason
        Next
    End Sub

End Module
