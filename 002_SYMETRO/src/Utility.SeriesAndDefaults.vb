Imports System.Data.OleDb

Partial Module Utility

    ''' <summary>
    ''' Message tags: milliseconds since midnight of the last request built (GetSendArr/_New).
    ''' </summary>
    Public cMsgTag As Integer
    Public gOrdMsgTag As Integer
    ''' <summary>
    ''' Serial number of the old request header, one up per request.
    ''' </summary>
    Public cSrNo As Integer

    ''' <summary>
    ''' From sysparam.mas: the server's time offset ("+HH:MM") and the address of the links page.
    ''' </summary>
    Public TCorrection As String = "+00:00"
    Public gURL As String = ""

    ''' <summary>
    ''' The spread order database (Data.SELDAREX beside the program); ConnStr takes its path.
    ''' Made on first use. Mono has no OleDb: its connection throws when made, and again from its
    ''' finalizer, which ends the program; so under Mono none is made.
    ''' </summary>
    Public Const ConnStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0}"
    Private CnObj As OleDbConnection
    Public ReadOnly Property Cn() As OleDbConnection
        Get
            If CnObj Is Nothing And Type.GetType("Mono.Runtime") IsNot Nothing Then Throw New NotImplementedException("OleDb is not implemented.")
            If CnObj Is Nothing Then CnObj = New OleDbConnection(String.Format(ConnStr, Application.StartupPath & "\Data.SELDAREX"))
            Return CnObj
        End Get
    End Property
    ''' <summary>
    ''' True on the first session of a new database: BeginSession then only stamps the day.
    ''' </summary>
    Public FirstFlag As Boolean

    ''' <summary>
    ''' Market watch grid skin (SetMarketWatchGridSkin).
    ''' </summary>
    Public mwDefaultFont As Font = New Font("Arial", 8.25F, FontStyle.Regular)
    Public mwFrozenColumnCount As Integer = 0
    Public mwZoomFactor As Single = 1.0F
    Public mwSource As String = "MarketWatch"
    Public mwNormalOddFG As Color = Color.White
    Public mwNormalEvenFG As Color = Color.White
    Public mwNormalOddBG As Color = Color.Black
    Public mwNormalEvenBG As Color = Color.FromArgb(32, 32, 32)
    Public mwHeaderRowBG As Color = Color.FromArgb(47, 63, 115)
    Public mwHeaderRowFG As Color = Color.White
    Public mwSelectedRBG As Color = Color.Navy
    Public mwSelectedRFG As Color = Color.White

    ''' <summary>
    ''' MWArr shares SeriesArr's indexes.
    ''' </summary>
    Public Function FindSeriesId(ByVal SeriesId As Integer) As Integer
        Return FindSeriesArrIndex(SeriesId)
    End Function

    ''' <summary>
    ''' MWDCArr shares SeriesDCArr's indexes.
    ''' </summary>
    Public Function FindSeriesDCId(ByVal SeriesId As Integer) As Integer
        Return FindSeriesDCArrIndex(SeriesId)
    End Function

    ''' <summary>
    ''' Index in SpreadSeriesArr of the spread series, or -1.
    ''' </summary>
    Public Function GetSpreadSeriesIndex(ByVal SeriesId As Integer) As Integer
        For i As Integer = 0 To SpreadSeriesArr.Length - 1
            If SpreadSeriesArr(i).SeriesId = SeriesId Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Index in SpreadSeriesArr of the spread of these near and far month series, or -1.
    ''' </summary>
    Public Function GetSpreadSeriesIndex(ByVal NrMthSeriesId As Integer, ByVal FrMthSeriesId As Integer) As Integer
        For i As Integer = 0 To SpreadSeriesArr.Length - 1
            If SpreadSeriesArr(i).NrMthSeriesId = NrMthSeriesId And SpreadSeriesArr(i).FrMthSeriesId = FrMthSeriesId Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Closes the connection to the trading server.
    ''' </summary>
    Public Sub CloseNIML()
        NIML_MsgBridge.StopMsgBridge()
        NIML_MsgBridge.DisConnectAll()
        ConnStatus = eConnStatus.NO_STATUS
    End Sub

    ''' <summary>
    ''' LogOnFlag True offers Log On (not logged on); False offers Log Off and the items that need a
    ''' session (Lock Workstation, Change Password).
    ''' </summary>
    Public Sub ChangeLogOnStat(ByVal LogOnFlag As Boolean)
        With Start
            .LogOnToolStripMenuItem.Enabled = LogOnFlag
            .tsbLogon.Enabled = LogOnFlag
            .LogOffToolStripMenuItem.Enabled = Not LogOnFlag
            .LockWorkstatipnToolStripMenuItem.Enabled = Not LogOnFlag
            .ChangePasswordToolStripMenuItem.Enabled = Not LogOnFlag
            .tsbLogOff.Enabled = Not LogOnFlag
        End With
    End Sub

    ''' <summary>
    ''' Writes MWConfig.xml with the exchange's default market watch, every column shown with its
    ''' default width and colours; SEL_COLUMNS lists "name:visible" in display order.
    ''' </summary>
    Public Function CreateIsDefXMLFile()
        Dim objMW As New MWClass
        Dim objMWSetting As New MarketWatchSettings
        Dim SelCols As New List(Of String)
        MakeMWColArr()
        objMW.Name = "IIBX Default"
        objMW.FROZENCOLS = "0"
        objMW.ZOOMLEVEL = "1"
        objMW.HEAD_ROW_FG_BG = "255,255,255,47,63,115"
        objMW.NOR_ROW_FG_BG_ODD = "255,255,255,0,0,0"
        objMW.NOR_ROW_FG_BG_EVEN = "255,255,255,32,32,32"
        objMW.SEL_ROW_FG_BG = "255,255,255,0,0,128"
        objMW.FONT = "Arial,8.25"
        objMW.IS_DEFAULT = "Y"
        objMW.BLANK_LINE_PRODUCT = "N"
        For I As Integer = 0 To UBound(MWColArr)
            objMW.SetVal(MWColArr(I).ColName, frmMarketwatch.DefColorStr(MWColArr(I)))
            SelCols.Add(MWColArr(I).ColName & ":" & IIf(MWColArr(I).ColVisible, "1", "0"))
        Next
        objMW.SEL_COLUMNS = String.Join(",", SelCols)
        objMWSetting.AddElement(objMW)
    End Function

    ''' <summary>
    ''' Marks a spread order as being worked (True) or free to match again (False).
    ''' </summary>
    Public Function UpdateUnderProcessFlag(ByVal TranId As Long, ByVal ProcessFlag As Boolean) As Boolean
        Dim Cmd As New OleDbCommand("UPDATE SpreadOrders SET UnderProcessFlag=? WHERE TranId=?", Cn)
        Cmd.Parameters.AddWithValue("@UnderProcessFlag", ProcessFlag)
        Cmd.Parameters.AddWithValue("@TranId", TranId)
        Cmd.ExecuteNonQuery()
        Return True
    End Function

End Module
