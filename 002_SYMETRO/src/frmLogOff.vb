''' <summary>
''' Log off. Sends nothing: the session ends as after a refused log-on (frmLogon), with the key
''' cleared, the bridge stopped, the connections closed and Start's status bar reset, and the
''' status LOGGED_OUT that frmLockWS reads once this dialog has closed.
''' </summary>
Public Class frmLogOff

    Private Sub btnLogOff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLogOff.Click
        Init.LogOnStatus = Init.eLogOnStatus.LOGGED_OUT
        Init.TraderStatus = "N"
        My.Forms.Start.UpdtTraderStatus()
        Init.TheKey = 0

        Init.NIML_MsgBridge.StopMsgBridge()
        Init.NIML_MsgBridge.DisConnectAll()

        Init.ConnStatus = Init.eConnStatus.NO_STATUS
        My.Forms.Start.UpdtConnStatus()
        My.Forms.Start.tsslSession.Text = "N/A"
        My.Forms.Start.tsslTime.Text = "00:00"
        My.Forms.Start.DefaultSToolStripMenuItem.Enabled = True
        My.Forms.Start.tmrServerTime.Stop()
        ' No auto-lock once logged off; log-on turns it on again.
        Start.ALOFlag = False
        Utility.ChangeLogOnStat(True)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
