' Shuts down and prints the client-wise position form: closing waits for any grid fill to finish,
' stops both timers and sets ExitFlag.
Partial Public Class frmQR_ClientwisePosition_DC
    Inherits System.Windows.Forms.Form

#Region "Private Methods"

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Pumps messages while GridFillFlag is set, so the fill completes before the timers stop
        ' and the form closes.
        While GridFillFlag
            Application.DoEvents()
        End While
        Timer1.Stop()
        RefreshTimer.Stop()
        ExitFlag = True
        Me.Close()
    End Sub

    Private Sub BtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrint.Click
        With pi
            ' The selection's anchor and lead become the print range.
            .ColStart = MainGrid.ActiveSheet.Models.Selection.AnchorColumn
            .ColEnd = MainGrid.ActiveSheet.Models.Selection.LeadColumn
            .RowStart = MainGrid.ActiveSheet.Models.Selection.AnchorRow
            .RowEnd = MainGrid.ActiveSheet.Models.Selection.LeadRow
        End With
        ' Shows a fresh printopts form if the previous one was disposed.
        If printopts.IsDisposed Then
            printopts = New printopts
        End If
        printopts.printingfrm = Me
        printopts.StartPage(Me)
    End Sub

    Private Sub frmQR_ClientwisePosition_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Also runs for closes not started by btnClose.
        ExitFlag = True
        Timer1.Stop()
        RefreshTimer.Stop()
        getFormPosition(Me)
    End Sub

#End Region

End Class
