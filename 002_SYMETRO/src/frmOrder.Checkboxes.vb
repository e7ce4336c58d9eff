''' <summary>
''' frmOrder's Submit to Batch and Alert Settings toggles.
''' </summary>
Partial Public Class frmOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>With Submit to Batch ticked, Submit adds the order to the day's batch (btnLimit_Click).</summary>
    Private Sub chkSubmit2Batch_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSubmit2Batch.CheckedChanged
        Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, IIf(chkSubmit2Batch.Checked, "Orders go to the Batch !", ""))
    End Sub

    ''' <summary>
    ''' Ticked, Alert Settings opens the alert settings (Start's Alerts, Settings), which list the
    ''' alerts of every product with the order's own; leaving the toggle clears it.
    ''' </summary>
    Private Sub chkAlertSetting_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAlertSetting.CheckedChanged
        If chkAlertSetting.Checked Then Start.SettingsToolStripMenuItem.PerformClick()
    End Sub

    Private Sub chkAlertSetting_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAlertSetting.LostFocus
        chkAlertSetting.Checked = False
    End Sub

End Class
