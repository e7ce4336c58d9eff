Imports System.Windows.Forms

Public Class ExportTests

    ''' <summary>A frmExport as SetExportFlagTrue leaves it: the data and the ticked columns.</summary>
    Private Shared Function NewExport() As frmExport
        ' Two data rows with typed columns feed both tests; the comma in GOLD,FEB is why the CSV
        ' test expects that field in double quotes while SILVER stays bare.
        Dim Data As New DataTable
        Data.Columns.Add("ContractCode")
        Data.Columns.Add("BuyPrice", GetType(Decimal))
        Data.Rows.Add("GOLD,FEB", 101.5D)
        Data.Rows.Add("SILVER", 20.25D)
        Dim Cols As New DataTable
        ' The column headed by a single space holds the tick box, and ColName gives each ticked
        ' column its exported heading, so the CSV header is expected to read Contract Code,Buy
        ' Price rather than the DataTable's own column names.
        Cols.Columns.Add(" ", GetType(Boolean))
        Cols.Columns.Add("ColName")
        Cols.Rows.Add(True, "Contract Code")
        Cols.Rows.Add(True, "Buy Price")
        Dim Frm As New frmExport
        ' ExpGrid is held as Object, so Sheets(0).DataSource binds late, at run time.
        Dim ExpGrid As Object = Frm.Controls.Find("ExpGrid", True)(0)
        ExpGrid.Sheets(0).DataSource = Cols
        Frm.tmpPassTbl = Data
        Frm.PassEntryName = "Market Watch"
        Return Frm
    End Function

    <Fact>
    Public Sub CsvHasTheGridRows()
        Dim FileName As String = Path.GetTempFileName()
        Using Frm As frmExport = NewExport()
            Frm.CSVFlag = True
            Frm.ExportTo(FileName)
        End Using
        Dim Lines() As String = File.ReadAllLines(FileName)
        Assert.Equal({"Contract Code,Buy Price", """GOLD,FEB"",101.5", "SILVER,20.25"}, Lines)
    End Sub

    <Fact>
    Public Sub XmlHasTheGridRows()
        Dim FileName As String = Path.GetTempFileName()
        Using Frm As frmExport = NewExport()
            Frm.XMLFlag = True
            Frm.ExportTo(FileName)
        End Using
        ' Back has no columns, and a DataTable loads XML only with a schema, so the file must
        ' carry one inline; that schema also gives BuyPrice back as a Decimal for the comparison
        ' below.
        Dim Back As New DataTable
        Back.ReadXml(FileName)
        Assert.Equal(2, Back.Rows.Count)
        Assert.Equal("SILVER", Back.Rows(1)("ContractCode"))
        Assert.Equal(20.25D, Back.Rows(1)("BuyPrice"))
    End Sub

End Class
