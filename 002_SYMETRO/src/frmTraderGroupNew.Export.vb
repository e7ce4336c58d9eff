Partial Class frmTraderGroupNew

    ''' <summary>
    ''' The traders with their admin flag and group go to frmExport in the format of the menu item.
    ''' </summary>
    Private Sub ExportGroups(ByVal sender As Object)
        Dim ColTbl As New DataTable
        ColTbl.Columns.Add(" ", GetType(Boolean))
        ColTbl.Columns.Add("ColName", GetType(String))
        ColTbl.Columns.Add("ColCode", GetType(String))
        ColTbl.Rows.Add(True, "Trader Code", "TraderCode")
        ColTbl.Rows.Add(True, "Admin", "AdminFlag")
        ColTbl.Rows.Add(True, "Group Id", "GroupId")
        SetExportFlagTrue(sender, FormName, ColTbl, tmpTable)
        frmExport.ShowDialog()
    End Sub

End Class
