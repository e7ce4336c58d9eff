Partial Public Class Start
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counters shown by the broadcast test window (Form1).
    ''' </summary>
    Public Shared Var1, Var2, Var3, Var4 As Integer

    ''' <summary>
    ''' The SpotPriceArr entry the spot ticker shows next.
    ''' </summary>
    Private CurrSpotIndx As Integer

    ''' <summary>
    ''' MsgBridge1 is the program's bridge to the trading server, for both names of it. The other
    ''' parts of the start follow in this order: the CLRM tables, the server's messages, the
    ''' broadcasts.
    ''' </summary>
    Private Sub Start_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init.NIML_MsgBridge = MsgBridge1
        Init.MITAREN_MsgBridge = MsgBridge1
        PostUMSFetchArr = New CirQueue(20000)
        PostUMSFetchArr1 = New CirQueue(20000)
        PostBCastFetchArr = New CirQueue(40000)
        AddMenuItem()
        AddMenuItemDC()
        Start_CLRMLoad()
        Start_LogOnLoad()
        Start_Load_BCast()
    End Sub

    ''' <summary>
    ''' A DefSet.xml value for the server now selected.
    ''' </summary>
    Private Function GetDefSetVal(ByVal ParamTag As String) As String
        Dim DefSet As Def_Setting = New DefaultSettings().GetElementByName(ParamTag)
        Return IIf(ServerType = eCurrEvnt.PRODUCTION_SERVER, DefSet.DefVal_ProdServer, DefSet.DefVal_TestServer)
    End Function

    Private Function GetCTSIP() As String
        Return IIf(ServerType = eCurrEvnt.PRODUCTION_SERVER, IXTAVEL_Central_Trading_Server_IP, TNMCE_Central_Trading_Server_IP)
    End Function

    ''' <summary>
    ''' Asks the central trading server for a session: True once it accepts a connection on the
    ''' trading port, which then is the port ConnectTCP uses.
    ''' </summary>
    Public Function OpenPMBConnection() As Boolean
        TempTCP = New compTCP
        TempTCP.SocketName = "PMB"
        If TempTCP.Connect(GetCTSIP(), CInt(Val(GetDefSetVal("TCPPORT")))) = False Then
            ConfirmCTSIP()
            TempTCP = New compTCP
            If TempTCP.Connect(GetCTSIP(), CInt(Val(GetDefSetVal("TCPPORT")))) = False Then Return False
        End If
        TempTCP.DisConnect()
        TempTCP.Dispose()
        PortAllocationFlag = True
        Return True
    End Function

    ''' <summary>
    ''' Connects the bridge to the trading server (TCP) and to its broadcasts (UDP). The first
    ''' packet that then arrives carries the session key, and sets FirstPacketFlag again.
    ''' </summary>
    Public Function ConnectTCP() As Boolean
        Dim ConnIP As String = GetCTSIP()
        ConnStatus = eConnStatus.CONNECTING
        UpdtConnStatus()
        NIML_MsgBridge.FirstPacketFlag = False
        If NIML_MsgBridge.ConnectTCP(ConnIP, CInt(Val(GetDefSetVal("TCPPORT")))) Then
            NIML_MsgBridge.ConnectUDP(ConnIP, CInt(Val(GetDefSetVal("UDPPORT"))), CInt(Val(GetDefSetVal("UDPPORT_S"))), CInt(Val(GetDefSetVal("UDPPORT_T"))))
            NIML_MsgBridge.StartMsgBridge()
            ConnStatus = eConnStatus.CONNECTED
        Else
            ConnStatus = eConnStatus.FAILED
        End If
        UpdtConnStatus()
        Return ConnStatus = eConnStatus.CONNECTED
    End Function

    Public Sub UpdtTraderStatus()
        tsslTraderStat.Text = GetTraderStatusName()
    End Sub

    Public Sub UpdtConnStatus()
        tsslConnStat.Text = GetConnStatusName(ConnStatus)
    End Sub

    ''' <summary>
    ''' A message box that closes itself; the program goes on while it shows.
    ''' </summary>
    Public Sub OpenMyMsgBox(ByVal TitleStr As String, ByVal MsgStr As String)
        Dim f1 As New MyMsgBox
        f1.TitleStr = TitleStr
        f1.MsgStr = MsgStr
        f1.StartPosition = FormStartPosition.CenterScreen
        f1.Show()
    End Sub

    ''' <summary>
    ''' Appends a line to the day's event log in PathStr.
    ''' </summary>
    Public Sub WriteToEvenLogFile(ByVal LogStr As String)
        My.Computer.FileSystem.WriteAllText(PathStr & "\EventLog_" & Now.ToString("yyyyMMdd") & ".txt", LogStr & vbNewLine, True)
    End Sub

    ''' <summary>
    ''' The open pending order book re-reads its files (DL_PEND_ORD.dat, DL_PEND_SL_ORD.dat).
    ''' </summary>
    Public Sub ReReadPendOrdFile()
        ReReadBook("Pending Orders")
    End Sub

    ''' <summary>
    ''' The open returned order book re-reads its files (DL_RET_ORD.dat, DL_RET_SL_ORD.dat).
    ''' </summary>
    Public Sub ReReadRetPendOrdFile()
        ReReadBook("Returned Orders")
    End Sub

    Private Sub ReReadBook(ByVal BookText As String)
        For Each Child As Form In Me.MdiChildren
            If Child.Text = BookText Then
                For Each Btn As Control In Child.Controls.Find("btnRefresh", True)
                    CType(Btn, Button).PerformClick()
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' True when the news file already holds the message of this ARDate (its first field).
    ''' </summary>
    Public Function IsNewsExist(ByVal ARDate As Integer) As Boolean
        If Not IO.File.Exists(PathStr & "\" & NEWSHDLNFileName) Then Return False
        For Each NewsLine As String In IO.File.ReadAllLines(PathStr & "\" & NEWSHDLNFileName)
            If NewsLine.Split("|"c)(0) = ARDate.ToString Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Best-bid-offer windows of the series show its new depth from MWArr (delivery: MWDCArr).
    ''' </summary>
    Public Sub UpdateBBOWnd(ByVal SeriesId As Integer)
        For Each BBOWnd As Form In Application.OpenForms
            If TypeOf BBOWnd Is frmMWBBO AndAlso DirectCast(BBOWnd, frmMWBBO).SeriesId = SeriesId Then
                DirectCast(BBOWnd, frmMWBBO).QueryMWBBO_New()
            ElseIf TypeOf BBOWnd Is frmMWDCBBO AndAlso DirectCast(BBOWnd, frmMWDCBBO).SeriesId = SeriesId Then
                DirectCast(BBOWnd, frmMWDCBBO).QueryMWBBO_New()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens the default market watch (IS_DEFAULT "Y" in MWConfig.xml).
    ''' </summary>
    Public Sub ReadIsDefaultTrue()
        Dim mws As New Utility.MarketWatchSettings()
        Dim MWRec As Utility.MWClass = mws.GetDefElement
        Dim tmpfrmMW As New frmMarketwatch
        tmpfrmMW.MarketWatchName = MWRec.Name
        tmpfrmMW.Text = "Market Watch [ " & Trim(MWRec.Name) & " ]"
        tmpfrmMW.MdiParent = Me
        PictureBox1.SendToBack()
        tmpfrmMW.Show()
    End Sub

    ''' <summary>
    ''' A market watch window closed: its drop-down entry is no longer checked.
    ''' </summary>
    Public Sub MenuCheck(ByVal MenuItem As ToolStripMenuItem, ByVal MWName As String)
        MenuItem.Checked = False
    End Sub

    Public Sub MenuCheck_DC(ByVal MenuItem As ToolStripMenuItem, ByVal MWName As String)
        MenuItem.Checked = False
    End Sub

End Class
