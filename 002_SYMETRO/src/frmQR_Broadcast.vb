''' <summary>
''' A query window over what the broadcasts keep changing: it queries again every second while
''' it is open.
''' </summary>
Public MustInherit Class frmQR_Broadcast
    Inherits frmQR_Base

    Private WithEvents RefreshTimer As New Timer With {.Interval = 1000}

    Protected Sub New(ByVal Caption As String, ByVal ParamArray Cols() As String)
        MyBase.New(Caption, Cols)
    End Sub

    Private Sub frmQR_Broadcast_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        RefreshTimer.Start()
    End Sub

    Private Sub RefreshTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        btnQuery.PerformClick()
    End Sub

    Private Sub frmQR_Broadcast_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RefreshTimer.Stop()
    End Sub

End Class
