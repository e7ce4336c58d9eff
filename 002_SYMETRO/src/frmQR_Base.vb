Imports FarPoint.Win.Spread

''' <summary>
''' The query and report windows that Start opens: an MDI child with one grid and Query, Print and
''' Close, set up as frmQR_ClientwisePosition is. A window either fills its rows from what the
''' program holds (FillData) or asks the server (PacketRequestId, answered by PacketReplyId in the
''' old reply layout: status at 8, text at 12, row count at 68, rows from 72 in each packet).
''' </summary>
Partial Public MustInherit Class frmQR_Base
    Inherits System.Windows.Forms.Form

    Public WithEvents UMSRouteObj As New UMSRoute

    Protected tmpTable As New DataTable
    Protected FormName As String
    Protected PacketRequestId As Integer
    Protected PacketReplyId As Integer
    ''' <summary>Reply row layout, one "Caption|Kind|Bytes" per field (see GetField).</summary>
    Protected RepFields() As String
    Dim ExitFlag As Boolean

    Protected Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>Cols are "Caption|Kind": S text, I whole number, R number with 2 decimals.</summary>
    Protected Sub New(ByVal Caption As String, ByVal ParamArray Cols() As String)
        Me.New()
        FormName = Caption
        Text = Caption
        Name = Me.GetType.Name
        For Each Col As String In Cols
            Dim Kind As String = Col.Split("|"c)(1)
            If Kind = "X" Then Continue For
            tmpTable.Columns.Add(Col.Split("|"c)(0), IIf(Kind = "I", GetType(Integer), IIf(Kind = "R", GetType(Decimal), GetType(String))))
        Next
    End Sub

    ''' <summary>A window that asks the server: the ids and the reply row layout.</summary>
    Protected Sub New(ByVal Caption As String, ByVal ReqId As Integer, ByVal RepId As Integer, ByVal ParamArray Fields() As String)
        Me.New(Caption, Fields)
        PacketRequestId = ReqId
        PacketReplyId = RepId
        RepFields = Fields
    End Sub

    ''' <summary>Adds the window's rows from what the program holds.</summary>
    Protected Overridable Sub FillData()
    End Sub

    Protected Sub AddRow(ByVal ParamArray Vals() As Object)
        tmpTable.Rows.Add(Vals)
    End Sub

    ''' <summary>Adds a row per row of Src, taking the columns named; a contract id shows its code.</summary>
    Protected Sub AddRows(ByVal Src As DataTable, ByVal ParamArray Cols() As String)
        For Each SrcRow As DataRow In Src.Rows
            Dim NewRow As DataRow = tmpTable.NewRow
            For c As Integer = 0 To Cols.Length - 1
                NewRow(c) = SrcRow(Cols(c))
                If Cols(c) = "ContractId" Then NewRow(c) = Utility.GetSeriesCode(SrcRow(Cols(c)))
                If TypeOf SrcRow(Cols(c)) Is Date Then NewRow(c) = Format(SrcRow(Cols(c)), "dd-MM-yyyy HH:mm:ss")
            Next
            tmpTable.Rows.Add(NewRow)
        Next
    End Sub

    Private Sub frmQR_Base_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Utility.setFormPosition(Me)
        SetColor()
        MainGrid.Sheets(0).DataSource = tmpTable
        MainGrid.Sheets(0).SetColumnAllowAutoSort(-1, True)
        ConfMainGrid()
        Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Success, "Press Query Button !")
    End Sub

    Private Sub frmQR_Base_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        btnQuery_Click(btnQuery, EventArgs.Empty)
    End Sub

    Private Sub btnQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuery.Click
        btnQuery.Enabled = False
        btnClose.Enabled = False
        tmpTable.Rows.Clear()
        If PacketRequestId = 0 Then
            FillData()
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Success, FormName & " Query Processed!")
        Else
            QueryServer()
        End If
        Utility.SetAutoFitColumnWidth(MainGrid)
        btnQuery.Enabled = True
        btnClose.Enabled = True
    End Sub

    ''' <summary>
    ''' Sends the old-header request and gathers the reply packets until the server's 1605 names
    ''' PacketReplyId or Timer1 runs out after the last packet.
    ''' </summary>
    Private Sub QueryServer()
        Dim SendArr As Byte() = Utility.GetSendArr(PacketRequestId)
        Dim MainArr As Byte()

        UMSRouteObj = New UMSRoute
        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)
        Init.NIML_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)
        Tag = New Button
        Init.SocketRcvArr = New Byte() {}
        If Init.NIML_MsgBridge.DispatchMsg(SendArr, PacketRequestId, PacketReplyId, Me, False, True) = SendArr.Length Then
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Warning, "Get " & FormName & " Query Sent, Waiting for Reply !")
            ExitFlag = False
            Timer1.Start()
            While ExitFlag = False
                If Tag.GetType.IsArray Then
                    Tag = New Button
                    Timer1.Stop()
                    Timer1.Start()
                End If
                System.Windows.Forms.Application.DoEvents()
            End While
            Timer1.Stop()
            MainArr = Init.SocketRcvArr
            Init.NIML_MsgBridge.RemoveMsgNode(PacketReplyId)
            If MainArr.Length = 0 Then
                Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Success, "Get " & FormName & " Query Processed!")
            ElseIf Utility.UpdateFBStatus(lblReplyImage, lblReplyText, MainArr) = Init.eFBStatus.eFBStatus_Success Then
                FillReply(MainArr)
            End If
        Else
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        Init.NIML_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
    End Sub

    ''' <summary>Each packet of RepPacketSize bytes carries as many whole rows as fit after 72.</summary>
    Public Sub FillReply(ByVal ReplyArr() As Byte)
        Dim RecSize, Pos, Col As Integer
        For Each Fld As String In RepFields
            RecSize += CInt(Fld.Split("|"c)(2))
        Next
        Dim PerPacket As Integer = (Init.RepPacketSize - 72) \ RecSize
        For i As Integer = 0 To Utility.GetDLRows(ReplyArr, 68) - 1
            Pos = (i \ PerPacket) * Init.RepPacketSize + 72 + (i Mod PerPacket) * RecSize
            Dim NewRow As DataRow = tmpTable.NewRow
            Col = 0
            For Each Fld As String In RepFields
                Dim F() As String = Fld.Split("|"c)
                If F(1) <> "X" Then
                    NewRow(Col) = GetField(ReplyArr, Pos, F(1), CInt(F(2)))
                    Col += 1
                End If
                Pos += CInt(F(2))
            Next
            tmpTable.Rows.Add(NewRow)
        Next
    End Sub

    ''' <summary>
    ''' Kinds: I number, R price in hundredths, D date and T time of an 8-byte time stamp, C contract
    ''' id, P product id, E session id, S text; X is skipped.
    ''' </summary>
    Private Function GetField(ByVal Arr() As Byte, ByVal Pos As Integer, ByVal Kind As String, ByVal Size As Integer) As Object
        Dim Str As String = System.Text.Encoding.UTF8.GetString(Arr, Pos, Size)
        Select Case Kind
            Case "I" : Return Utility.GetNumber(Arr, Pos, Size)
            Case "R" : Return Utility.GetNumberBoth(Arr, Pos, Size) / 100
            Case "D" : Return Mid(Utility.GetTimeStr(Str, True), 1, 10)
            Case "T" : Return Mid(Utility.GetTimeStr(Str, False), 12, 8)
            Case "C" : Return Utility.GetSeriesCode(Utility.GetNumber(Arr, Pos, Size))
            Case "P" : Return Utility.GetProductName(Utility.GetNumber(Arr, Pos, Size))
            Case "E" : Return Utility.GetSession(Utility.GetNumber(Arr, Pos, Size))
        End Select
        Return Trim(Utility.GetTrimmedStr32(Str))
    End Function

    Private Sub UMSRouteObj_UMSArrived(ByVal UMSType As Integer) Handles UMSRouteObj.UMSArrived
        If UMSType = Init.UMSType.UDP_RCV_TYPE_MASTER_COMMON AndAlso Utility.GetNumber(UMSRouteObj.Fetch, 24, 4) = PacketReplyId Then ExitFlag = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ExitFlag = True
    End Sub

    ''' <summary>Headers from the table's captions; numbers right-aligned with 0 or 2 decimals.</summary>
    Public Sub ConfMainGrid()
        Dim tInputMap As FarPoint.Win.Spread.InputMap = MainGrid.GetInputMap(InputMapMode.WhenFocused)
        tInputMap.Put(New Keystroke(Keys.Tab, Keys.None), SpreadActions.None)
        tInputMap.Put(New Keystroke(Keys.Escape, Keys.None), SpreadActions.None)

        With MainGrid.Sheets(0)
            .Columns.Count = tmpTable.Columns.Count
            For ColCount As Integer = 0 To tmpTable.Columns.Count - 1
                .ColumnHeader.Cells.Get(0, ColCount).Text = tmpTable.Columns(ColCount).ColumnName
                .Columns(ColCount).VerticalAlignment = CellVerticalAlignment.Center
                .Columns(ColCount).HorizontalAlignment = CellHorizontalAlignment.Left
                .Columns(ColCount).Locked = True
                If tmpTable.Columns(ColCount).DataType IsNot GetType(String) Then
                    Dim tCellType As New FarPoint.Win.Spread.CellType.NumberCellType
                    tCellType.DecimalPlaces = IIf(tmpTable.Columns(ColCount).DataType Is GetType(Decimal), 2, 0)
                    tCellType.MaximumValue = 999999999999.99
                    .Columns(ColCount).CellType = tCellType
                    .Columns(ColCount).HorizontalAlignment = CellHorizontalAlignment.Right
                End If
            Next
        End With
    End Sub

    Public Function SetColor() As Boolean
        Panel3.BackColor = clsCustColor.ActionBar_BackColor
        For Each Btn As Button In New Button() {BtnPrint, btnQuery, btnClose}
            Btn.FlatStyle = FlatStyle.Flat
            Btn.FlatAppearance.BorderColor = Color.SlateGray
            Btn.FlatAppearance.MouseOverBackColor = Color.Silver
            Btn.Font = New Font("Arial", 9.0!, FontStyle.Bold)
            Btn.ForeColor = clsCustColor.ActionButton_ForeColor
            Btn.BackColor = clsCustColor.ActionButton_BackColor
        Next
        lblReplyText.ForeColor = clsCustColor.ReplyText_ForeColor
        lblReplyText.BackColor = clsCustColor.ReplyText_BackColor
        clsCustColor.SetGridSkin(MainGrid)
        Return True
    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub BtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrint.Click
        printopts.PrintSelection(Me, MainGrid)
    End Sub

    Private Sub frmQR_Base_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ExitFlag = True
        Timer1.Stop()
        Utility.getFormPosition(Me)
    End Sub

End Class
