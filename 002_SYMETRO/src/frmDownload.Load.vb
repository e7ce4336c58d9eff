' Prepares the download form at startup. On load it builds the CLRM dataset or clears it, and once
' the form is shown it runs a fixed series of download and array-filling routines, then reads the
' alert settings and reports completion. The DC-specific steps run only when IsDCDayFlag is set.
' The Continue button is enabled only after the whole sequence returns.
Imports SYMETRO.Utility
Imports FarPoint.Win.Spread.CellType

Partial Public Class frmDownload
    Inherits System.Windows.Forms.Form

    Public WithEvents UMSRouteObj As UMSRoute

    Private Sub frmDownload_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Tables are created only on the first load; later loads clear the rows and keep the
        ' existing table structure.
        If dsCLRM.Tables.Count = 0 Then CreateCLRMTables() Else dsCLRM.Clear()
    End Sub

    Private Sub frmDownload_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim pcAlertReadClass As New AlertMainClass
        Dim pcAlertGlobalReadClass As New AlertMainSettingsClass

        PictureBox1.Visible = True
        ' TickSign is written into each status label that is marked as done.
        TickSign = "ü"

        lblMOD.Text = MsgOftheDay
        Resetlbls()
        DL_ProductList()
        FillProdArr()
        DL_ContractList()
        FillSeriesArr()
        DL_InstClientList()
        FillInstClientArr()
        FillMktWatchArr()
        DL_ClientList()
        DL_PendOrd_New()
        DL_PendSLOrd()
        DL_Trades_New()
        DL_MktBBO()
        DL_RetOrd_New()
        DL_RetSLOrd()
        DL_News()
        DL_Spot()
        DL_ErrRect()
        DL_DCContractList()
        If IsDCDayFlag = True Then
            FillSeriesDCArr()
            FillMktWatchDCArr()
            DL_PendOrdDC_New()
            DL_TradesDC_New()
            DL_MktBBO_DC()
            DL_RetOrd_DC_New()
        Else
            ' When the DC downloads are skipped, their labels are still set to the done state, so
            ' every step on the screen appears finished.
            lblPendOrdH_DC.ForeColor = Color.WhiteSmoke
            lblPendOrd_DC.BackColor = Color.GreenYellow
            lblPendOrd_DC.Text = TickSign
            lblPendOrd_DC.Refresh()
            lblTradesH_DC.ForeColor = Color.WhiteSmoke
            lblTrades_DC.BackColor = Color.GreenYellow
            lblTrades_DC.Text = TickSign
            lblTrades_DC.Refresh()
            lblBBOH_DC.ForeColor = Color.WhiteSmoke
            lblBBO_DC.BackColor = Color.GreenYellow
            lblBBO_DC.Text = TickSign
            lblBBO_DC.Refresh()
            lblRetOrdH_DC.ForeColor = Color.WhiteSmoke
            lblRetOrd_DC.BackColor = Color.GreenYellow
            lblRetOrd_DC.Text = TickSign
            lblRetOrd_DC.Refresh()

        End If
        DL_ClientLimit()
        DL_ClientTradingRestrictions()
        DL_ApplicableMargin()
        DL_ClientwisePosition()
        ' Margin is recalculated only after the limits, restrictions, applicable margin and
        ' positions above have been downloaded.
        ReCalculateMargin()

        'Read Alert Settings
        pcAlertGlobalReadClass.ReadSettings()
        pcAlertReadClass = CType(pcAlertGlobalReadClass.AltDet(0), AlertMainClass)
        ' Only the first alert entry is read. The flag is True when the first comma-separated
        ' field of FailoverAction is "Y", so "Y,N" gives True and "N,Y" gives False.
        gSquareOffFlag = IIf(pcAlertReadClass.FailoverAction.Split(",")(0) = "Y", True, False)

        UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Success, "Download Complete!")
        aBeep(1500, 500)

        PictureBox1.Visible = False
        btnContinue.Enabled = True
        btnContinue.Focus()
    End Sub

End Class
