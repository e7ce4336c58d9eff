''' <summary>The alerts that the traded prices fired (Start.FiredAlertList), oldest first.</summary>
Public Class frmFiredAlerts
    Inherits frmQR_Broadcast

    Public Sub New()
        MyBase.New("Fired Alerts", "Time|S", "Contract|S", "Alert|S", "Price|R", "Quantity|I")
    End Sub

    Protected Overrides Sub FillData()
        SyncLock Start.FiredAlertList
            For Each FiredAlert As Object() In Start.FiredAlertList
                AddRow(FiredAlert)
            Next
        End SyncLock
    End Sub
End Class
