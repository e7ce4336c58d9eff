''' <summary>
''' When the form is first shown, it binds the first nine tables of a copy of CLRM.dsCLRM to the
''' grid's first nine sheets, naming each sheet after its table, and then saves that copy's data as
''' XML.
''' </summary>
Public Class frmCLRM

    Private Sub frmCLRM_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' DataSet.Copy copies both structure and rows, so grid edits and the relation removal
        ' below leave the shared dataset unchanged.
        Dim ds As DataSet = CLRM.dsCLRM.Copy
        ds.Relations.Clear()

        ' Both the dataset and the grid need at least nine entries, or indexing throws.
        MainGrid.Sheets(0).SheetName = ds.Tables(0).TableName
        MainGrid.Sheets(0).DataSource = ds.Tables(0)
        MainGrid.Sheets(1).SheetName = ds.Tables(1).TableName
        MainGrid.Sheets(1).DataSource = ds.Tables(1)
        MainGrid.Sheets(2).SheetName = ds.Tables(2).TableName
        MainGrid.Sheets(2).DataSource = ds.Tables(2)
        MainGrid.Sheets(3).SheetName = ds.Tables(3).TableName
        MainGrid.Sheets(3).DataSource = ds.Tables(3)
        MainGrid.Sheets(4).SheetName = ds.Tables(4).TableName
        MainGrid.Sheets(4).DataSource = ds.Tables(4)
        MainGrid.Sheets(5).SheetName = ds.Tables(5).TableName
        MainGrid.Sheets(5).DataSource = ds.Tables(5)
        MainGrid.Sheets(6).SheetName = ds.Tables(6).TableName
        MainGrid.Sheets(6).DataSource = ds.Tables(6)
        MainGrid.Sheets(7).SheetName = ds.Tables(7).TableName
        MainGrid.Sheets(7).DataSource = ds.Tables(7)
        MainGrid.Sheets(8).SheetName = ds.Tables(8).TableName
        MainGrid.Sheets(8).DataSource = ds.Tables(8)

        ' The path is relative to the current directory, and only the data is written, without the
        ' schema.
        ds.WriteXml("dsCLRM_view.xml", XmlWriteMode.IgnoreSchema)

    End Sub

End Class
