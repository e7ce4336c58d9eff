''' <summary>
''' Deletes a saved futures market watch from MWConfig.xml; the delivery twin is frmMWDCDel.
''' </summary>
Public Class frmMWDel

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmMWDel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetMWNames()
    End Sub

    Public Function SetMWNames()
        Dim mw As New Utility.MarketWatchSettings

        mw.ReadSettings()
        cmbMWName.Items.Clear()
        For Each mwConfig As Utility.MWClass In mw.MWDet
            ' The exchange default is never listed, so it cannot be deleted here.
            If mwConfig.Name <> "IIBX Default" Then cmbMWName.Items.Add(mwConfig.Name)
        Next
        If cmbMWName.Items.Count > 0 Then
            cmbMWName.SelectedIndex = 0
        Else
            cmbMWName.Text = ""
            cmbMWName.SelectedIndex = -1
        End If
    End Function

    Private Sub btnQuery_Click(sender As Object, e As EventArgs) Handles btnQuery.Click
        Dim mwConfig As Utility.MWClass
        Dim mw As New Utility.MarketWatchSettings

        If cmbMWName.SelectedIndex = -1 Then Exit Sub
        Dim sName As String = cmbMWName.SelectedItem.ToString
        If MsgBox("You are deleting " & sName & " Market Watch" & vbNewLine & "Are you Sure?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical) = MsgBoxResult.No Then
            Exit Sub
        End If
        mwConfig = mw.GetElementByName(sName)
        Dim is_def As Boolean = mwConfig.IS_DEFAULT = "Y"
        mw.DeleElement(mwConfig)

        ' The exchange default becomes the default when the deleted layout was it.
        If is_def Then
            mwConfig = mw.GetElementByName("IIBX Default")
            mwConfig.IS_DEFAULT = "Y"
            mw.SetElement(mwConfig)
        End If

        ' An open window of the deleted layout ("Market Watch [ name ]") is closed.
        For Each frm As Form In Start.MdiChildren
            If TypeOf frm Is frmMarketwatch AndAlso DirectCast(frm, frmMarketwatch).MarketWatchName = sName Then frm.Close()
        Next

        ' The drop-down lists the saved layouts above its last four fixed entries, the default in bold.
        For ItemIdx As Integer = Start.ToolStripDropDownButton1.DropDownItems.Count - 5 To 0 Step -1
            Start.ToolStripDropDownButton1.DropDownItems.Item(ItemIdx).Dispose()
        Next
        mw.ReadSettings()
        For cntr As Integer = 0 To mw.MWDet.Count - 1
            Dim mi As New ToolStripMenuItem(Trim(CType(mw.MWDet.Item(cntr), Utility.MWClass).Name))
            If CType(mw.MWDet.Item(cntr), Utility.MWClass).IS_DEFAULT = "Y" Then mi.Font = New Font(mi.Font.FontFamily, mi.Font.Size, FontStyle.Bold, GraphicsUnit.Point)
            Start.ToolStripDropDownButton1.DropDownItems.Insert(cntr, mi)
        Next

        SetMWNames()
    End Sub

End Class
