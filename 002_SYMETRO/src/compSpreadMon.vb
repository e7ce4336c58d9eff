''' <summary>
''' Spread-order monitor: MsgBridge hands it the replies to the spread legs (1301), which
''' carry no form.
''' </summary>
Public Class compSpreadMon
    Inherits System.ComponentModel.Component

    Public Structure structSQFInfo
        Dim MsgTag As Integer
    End Structure

    ''' <summary>
    ''' One leg of a spread order as sent by Utility.MatchSpreadOrder.
    ''' </summary>
    Public Structure structSpreadLeg
        Dim SeriesId As Integer
        Dim MsgTag As Integer
        Dim Price As Integer
        Dim OrdType As String
        Dim TranId As Integer
        Dim OrderId As String
        Dim RepCode As Integer
        Dim TradQty As Integer
    End Structure

    Public Structure structSpreadOrd
        Dim TranId As Long
        Dim GroupId As Integer
        Dim OrdType As String
        Dim SpreadSeriesId As Integer
        Dim SpreadType As String
        Dim Qty As Integer
        Dim ClientType As String
        Dim ClientCode As String
        Dim ProcessedFlag As Boolean
        Dim SQFFlag As Boolean
        Dim SQFInfo As structSQFInfo
        Dim NrMth As structSpreadLeg
        Dim FrMth As structSpreadLeg
    End Structure

    Public OrdReplyArr As New CirQueue(20000)

    ''' <summary>
    ''' Stops the monitor: leg replies still waiting are dropped.
    ''' </summary>
    Public Sub StopSpreadMon()
        OrdReplyArr.CQ_Fetch(OrdReplyArr.CQ_Length, False)
    End Sub

End Class
