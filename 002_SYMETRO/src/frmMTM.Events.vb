Partial Public Class frmMTM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the day's table (cMainGrid order, filled from the group trades) and the integrated
    ''' one (cMainGrid_Expiry order, the server's positions merged with the day's trades).
    ''' </summary>
    Private Sub frmMTM_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Utility.setFormPosition(Me)
        SetColor()

        For Each ColName As String In [Enum].GetNames(GetType(cMainGrid))
            If ColName <> "TotCols" Then tmpTable_DGT.Columns.Add(ColName, MTMColType(ColName))
        Next
        For Each ColName As String In [Enum].GetNames(GetType(cMainGrid_Expiry))
            If ColName <> "TotCols" Then tmpTable_Exp.Columns.Add(ColName, MTMColType(ColName))
        Next

        tmpDataView = New DataView(tmpTable_DGT)
        tmpDataView.Sort = "GroupId,ClientType,ClientCode,Product,SeriesId"
        MainGrid.Sheets(0).DataSource = tmpDataView
        MainGrid.Sheets(0).SetColumnAllowAutoSort(-1, True)
        ConfMainGrid()

        LastCol = 0
        Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Warning, "Getting Net Position, Please Wait !")
    End Sub

    ''' <summary>
    ''' Codes and names are text, quantities whole numbers, amounts and prices Double.
    ''' </summary>
    Private Shared Function MTMColType(ByVal ColName As String) As Type
        Select Case ColName
            Case "TraderCode", "ClientCode", "Product", "Series", "ClientType", "GroupId"
                Return GetType(String)
            Case "BuyQty", "SellQty", "NetQty", "PBuyQty", "PSellQty", "TDBuyQty", "TDSellQty", "SeriesId"
                Return GetType(Integer)
            Case Else
                Return GetType(Double)
        End Select
    End Function

    ''' <summary>
    ''' The day's net position from the group trades (1469), then the integrated net position from
    ''' the server's positions (1461) beside it.
    ''' </summary>
    Private Sub frmMTM_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Refresh()
        DownloadGroupTrade()
        If Not Me.Visible Then Exit Sub
        ConfMainGrid()
        FillMainGrid_Expiry()
        SplitContainer1.Panel2Collapsed = False
    End Sub

    Private Sub frmMTM_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Ends a reply wait still running.
        ExitFlag = True
        Timer1.Stop()
        Utility.getFormPosition(Me)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnPrint.Click
        printopts.PrintSelection(Me, MainGrid)
    End Sub

    ''' <summary>
    ''' Shows the day's grid or the integrated one alone; the caption names the other.
    ''' </summary>
    Private Sub btnDaily_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDaily.Click
        btnDaily.Text = IIf(btnDaily.Text = "&Expiry", "&Daily", "&Expiry")
        SplitContainer1.Panel1Collapsed = (btnDaily.Text = "&Daily")
        SplitContainer1.Panel2Collapsed = Not SplitContainer1.Panel1Collapsed
    End Sub

    ''' <summary>
    ''' Exports the grid whose context menu was opened.
    ''' </summary>
    Private Sub MnuMark_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuMark.Click, MnuExpToxlswithHD.Click, ExportToXmlToolStripMenuItem.Click, ExportToCSVToolStripMenuItem.Click, ExportToPDFToolStripMenuItem.Click, ExportToHTMLToolStripMenuItem.Click
        If ContextMenuStrip1.SourceControl Is MainGrid_Expiry Then
            frmQR_ClientwisePosition.ExportGrid(sender, FormName, MainGrid_Expiry, tmpTable_Exp)
        Else
            frmQR_ClientwisePosition.ExportGrid(sender, FormName, MainGrid, tmpTable_DGT)
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        LinkLabel1.Text = IIf(LinkLabel1.Text = "Apply Filter", "Remove Filter", "Apply Filter")
        MainGrid.ActiveSheet.Columns(0, MainGrid.ActiveSheet.Columns.Count - 1).AllowAutoFilter = (LinkLabel1.Text = "Remove Filter")
        MainGrid_Expiry.ActiveSheet.Columns(0, MainGrid_Expiry.ActiveSheet.Columns.Count - 1).AllowAutoFilter = (LinkLabel1.Text = "Remove Filter")
    End Sub

End Class
