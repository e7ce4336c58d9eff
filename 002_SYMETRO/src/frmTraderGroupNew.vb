' Downloads the dealer's trader-to-group mapping, lets the user regroup traders and change their
' admin flag, and sends the changed mappings back in batches. On load, DL_Groups requests the
' mapping and waits for the reply, and saveGroups writes it as pipe-delimited lines to a file.
' FillGrid reads DL_GROUPS.dat into tmpTable, FillGroupTree builds one tree node per group, and
' the table is re-sorted by trader code and bound to the list box. Add, Remove and the admin check
' box mark rows Changed = "T" and raise ChangeFlag. BtnSet sends only those rows.
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Public Class frmTraderGroupNew
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds one row per trader: GroupId, AdminFlag, TraderCode, and Changed ("T" once edited, "F"
    ''' as loaded). FillGrid replaces it with a sorted copy after the tree is built.
    ''' </summary>
    Dim tmpTable As DataTable
    Dim LastCol As Integer
    Dim tmpMastCode As String
    Dim FormName As String = "Trader Group"
    Dim tmpChange As Boolean
    Dim ExitFlag As Boolean
    ''' <summary>
    ''' Comma-separated list of three-digit group numbers that have a tree node, e.g. "001,007".
    ''' Membership is tested with InStr.
    ''' </summary>
    Dim GroupStr As String = ""
    ''' <summary>
    ''' Highest group number seen while building the tree; BtnCreate raises it when there are no
    ''' gaps to fill.
    ''' </summary>
    Dim MaxNo As Integer
    ''' <summary>
    ''' Set by any edit; cleared by BtnSet only when every batch it sent succeeded. FormClosing
    ''' checks it before closing.
    ''' </summary>
    Dim ChangeFlag As Boolean = False
    Dim FindStr As String = ""
    ''' <summary>
    ''' Reply code that UMSRouteObj_UMSArrived compares with each incoming message, so the download
    ''' wait loop can end.
    ''' </summary>
    Public CurrReq As Integer
    Public WithEvents UMSRouteObj As UMSRoute

    Enum cMainGrid

        TraderCode
        AdminFlag
        GroupId
        TotCols

    End Enum

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        tmpTable = Nothing

        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the window position and reapplies colours, then asks about unsaved edits. Answering
    ''' Yes cancels the close so the user can press Set; No lets the form close and discards the
    ''' edits.
    ''' </summary>
    Private Sub frmTraderGroupNew_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Utility.getFormPosition(Me)

        SetColor()
        If ChangeFlag = True Then
            If MsgBox("You have some unsaved data." & vbCrLf & "Do you want to save it?" & vbCrLf & "Please click on set to save it before you close.", vbQuestion + vbYesNo) = vbYes Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Defines the four-column schema before FillGrid fills it. The MaxLength of 7 on TraderCode
    ''' matches the 7-byte trader field that BtnSet pads codes to.
    ''' </summary>
    Private Sub frmTraderGroupNew_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Utility.setFormPosition(Me)

        Dim DataCol As New DataColumn
        Dim i As Integer

        'Create the table
        tmpTable = New DataTable()

        DataCol = New DataColumn
        DataCol.ColumnName = "GroupId"
        DataCol.DataType = System.Type.GetType("System.String")
        DataCol.MaxLength = 12
        tmpTable.Columns.Add(DataCol)

        DataCol = New DataColumn
        DataCol.ColumnName = "AdminFlag"
        DataCol.DataType = System.Type.GetType("System.Boolean")
        tmpTable.Columns.Add(DataCol)

        DataCol = New DataColumn
        DataCol.ColumnName = "TraderCode"
        DataCol.DataType = System.Type.GetType("System.String")
        DataCol.MaxLength = 7
        tmpTable.Columns.Add(DataCol)

        DataCol = New DataColumn
        DataCol.ColumnName = "Changed"
        DataCol.DataType = System.Type.GetType("System.String")
        DataCol.MaxLength = 1
        tmpTable.Columns.Add(DataCol)

        LastCol = 0

        FillGrid()

        lbTraders.Focus()

    End Sub

    ''' <summary>
    ''' Runs the download first, then loads the file only if it exists; if it does not, the table,
    ''' tree and list stay empty.
    ''' </summary>
    Function FillGrid()

        Dim arrayList As New ArrayList()
        Dim FilePath As String
        DL_Groups()
        Dim Newrow As DataRow
        FilePath = Init.PathStr & "\" & "DL_GROUPS.dat"
        If System.IO.File.Exists(FilePath) = True Then
            Dim file As New System.IO.StreamReader(FilePath)


            Dim line As String = file.ReadLine()
            While line IsNot Nothing
                arrayList.Add(line)
                line = file.ReadLine()
            End While


            For i As Integer = 0 To arrayList.Count - 1
                Dim FldArr() As String
                Dim FoundFlg As Boolean
                line = arrayList(i)


                ' Each line has at least five fields: 0 = group id, 3 = admin flag ("Y" or
                ' anything else), 4 = trader code. Fields 1 and 2 are read past. A line with fewer
                ' fields throws here.
                FldArr = line.Split(("|"))


                Newrow = tmpTable.NewRow()
                Newrow("TraderCode") = FldArr(4).ToString
                Newrow("AdminFlag") = IIf(FldArr(3).ToString = "Y", True, False)
                Newrow("GroupId") = FldArr(0).ToString
                Newrow("Changed") = "F"
                tmpTable.Rows.Add(Newrow)

            Next
            ' The tree is built from the unsorted table, so each trader node's Tag points at a row
            ' of this table and not at the sorted copy made next.
            FillGroupTree()

            Dim a As DataRow()

            a = tmpTable.Select("", "TraderCode")
            ' Clone copies only the schema. The sorted rows are then copied in one by one, so the
            ' list box shows traders in code order.
            tmpTable = tmpTable.Clone

            For i As Integer = 0 To a.GetUpperBound(0)
                Newrow = tmpTable.NewRow()
                Newrow("TraderCode") = a(i)("TraderCode")
                Newrow("AdminFlag") = a(i)("AdminFlag")
                Newrow("GroupId") = a(i)("GroupId")
                Newrow("Changed") = a(i)("Changed")
                tmpTable.Rows.Add(Newrow)
            Next

            lbTraders.DataSource = tmpTable

            lbTraders.DisplayMember = "TraderCode"

            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Success, "Query Successful.")

            file.Close()
            Console.ReadLine()

        End If
    End Function

    ''' <summary>
    ''' Groups rows by GroupId, padded to three digits, into parent nodes named "Group" plus the
    ''' number. For example, GroupId "7" gives "Group007". Rows with group 0 count as ungrouped and
    ''' get no node, but they still feed MaxNo. Each trader node carries its DataRow in Tag.
    ''' </summary>
    Function FillGroupTree() As Boolean

        Dim strTraderCode As String
        Dim nodParent, nodTraders As TreeNode
        Dim Groupno As String
        Dim Drow As DataRow

        tvGroup.Nodes.Clear()
        GroupStr = ""
        MaxNo = 0

        For Each Drow In tmpTable.Rows
            Groupno = Format(Val(Drow("GroupId")), "000")
            MaxNo = Math.Max(MaxNo, Val(Drow("GroupId")))

            If Val(Groupno) = 0 Then
                'ignore
                Continue For

            ElseIf InStr(GroupStr, Groupno) > 0 Then
                'group already available
nextNode:

                ' The parent node is found by its Name key, which is set equal to its Text when
                ' the group is first created below.
                nodParent = tvGroup.Nodes("Group" & Groupno)
                nodTraders = New TreeNode()
                nodTraders.Text = Drow("TraderCode")
                nodTraders.Tag = Drow
                nodTraders.Name = Drow("TraderCode")
                nodParent.Nodes.Add(nodTraders)

            Else
                nodParent = New TreeNode
                nodParent.Text = "Group" & Groupno
                nodParent.Name = "Group" & Groupno
                nodTraders = New TreeNode()
                nodTraders.Text = Drow("TraderCode")
                nodTraders.Tag = Drow
                nodTraders.Name = Drow("TraderCode")
                nodParent.Nodes.Add(nodTraders)
                tvGroup.Nodes.Add(nodParent)
                If GroupStr.Length > 0 Then GroupStr &= ","
                GroupStr &= Groupno
            End If
        Next

        Return True

    End Function

    Private Sub MnuMark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuMark.Click
        ExportGroups(sender)
    End Sub

    Private Sub ExportToXmlToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExportToXmlToolStripMenuItem.Click
        ExportGroups(sender)
    End Sub

    Private Sub MnuExpToxlswithHD_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuExpToxlswithHD.Click
        ExportGroups(sender)
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        Dim Drow As DataRow
        Dim drv As DataRowView
        Dim nodTraderCode As TreeNode
        Dim strGroup As String
        Dim minGrpId As Integer

        ' Only a trader whose GroupId is 0 can be added, and the target must be a node whose text
        ' starts with "Group".
        drv = lbTraders.SelectedItem
        If drv IsNot Nothing Then
            If Val(drv("GroupId")) <> 0 Then
                UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, drv("TraderCode").ToString & " is already present in Group" & Format(Val(drv("GroupId")), "000") & ".")
                Exit Sub
            End If

            If tvGroup.SelectedNode Is Nothing Then
                UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Please select a destination Group...")
                Exit Sub
            End If

            If tvGroup.SelectedNode.Text.Length >= 5 Then
                If tvGroup.SelectedNode.Text.Substring(0, 5) = "Group" Then

                    For Each Drow In tmpTable.Rows
                        If Drow("TraderCode") = drv("TraderCode") Then
                            ' Characters 5 to 7 of the node text give the group number, e.g.
                            ' "Group012" gives 12.
                            Drow("GroupId") = Val(tvGroup.SelectedNode.Text.Substring(5, 3))
                            Drow("Changed") = "T"

                            nodTraderCode = New TreeNode
                            nodTraderCode.Text = Drow("TraderCode")
                            nodTraderCode.Name = Drow("TraderCode")
                            nodTraderCode.Tag = Drow
                            tvGroup.SelectedNode.Nodes.Add(nodTraderCode)
                            tvGroup.Refresh()


                            ' The row is found by trader code in tmpTable, so BtnSet will see this
                            ' change.
                            ChangeFlag = True
                            Exit For
                        End If
                    Next

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Acts only on trader nodes, which are nodes whose text is shorter than 5 characters or does
    ''' not start with "Group". The dealer's own member code cannot be removed.
    ''' </summary>
    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim Drow As DataRow
        Dim tmpDrow As DataRow

        If tvGroup.SelectedNode IsNot Nothing Then
            If tvGroup.SelectedNode.Text.Length < 5 Or _
              (tvGroup.SelectedNode.Text.Length >= 5 AndAlso tvGroup.SelectedNode.Text.Substring(0, 5) <> "Group") Then
                ' Tag may hold a row of the pre-sort table built in FillGrid. That is why the
                ' matching tmpTable row is also reset below, since BtnSet reads only tmpTable.
                Drow = tvGroup.SelectedNode.Tag

                If Drow("TraderCode") = Init.MemberCd Then
                    UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, Drow("TraderCode").ToString & " can't be deleted.")
                    Exit Sub
                End If

                Drow("GroupId") = 0
                Drow("Changed") = "T"

                tvGroup.SelectedNode.Remove()


                For Each tmpDrow In tmpTable.Rows
                    If tmpDrow("TraderCode") = Drow("TraderCode") Then
                        tmpDrow("GroupId") = 0

                        tmpDrow("Changed") = "T"
                        Exit For
                    End If
                Next

                ChangeFlag = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends every row marked Changed = "T", except the logged-in trader's own row, packing 12-byte
    ''' entries after a 4-byte count. When 13 entries are filled, that batch is sent and the program
    ''' waits for its reply. Any remainder is sent at the end. For example, 15 changed rows go out
    ''' as 13 and then 2.
    ''' </summary>
    Private Sub BtnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSet.Click
        Dim SendArr() As Byte
        Dim Recbytes() As Byte
        Dim LenWritten As Integer

        Dim RepMsgNo As Integer
        Dim LastGroupby As String = ""
        Dim SetHdr(11), RqstArr(), RqstHdr(), SpreadArr(), tmpArr() As Byte
        Dim Drow As DataRow
        Dim InfoLen As Integer = 0
        Dim Offset As Integer
        Dim TraderCode(6) As Byte
        Dim GroupNo As Integer
        Dim AdminFlag As String = ""
        Dim LineStr As String = ""
        Dim TraderName As String
        Dim TraderFound As Boolean
        Dim Cnt As Integer
        Dim ErrorFlg As Boolean = False

        UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Trader Group modify Query Sent, Waiting for Reply !")

        SendArr = GetSendArr(1215)

        TraderFound = False

        For Each Drow In tmpTable.Rows

            If Drow("Changed").ToString <> "T" Then
                Continue For
            End If

            TraderFound = True


            GroupNo = Val(Drow("GroupId"))
            AdminFlag = Drow("AdminFlag").ToString
            TraderName = Drow("TraderCode").ToString
            ' Pads the code with spaces to 7 bytes, e.g. "AB12" becomes "AB12" plus three spaces.
            TraderCode = System.Text.Encoding.UTF8.GetBytes(Trim(TraderName) & Space(7 - Trim(TraderName).Length))

            ' TraderFound is already set, so a change to this row alone avoids the "No Change(s)"
            ' message, but nothing is sent for it.
            If TraderName.Trim.Equals(Init.TraderCd.Trim) Then
                Continue For
            End If



            ' Entries start 4 bytes past the request header. Entry n sits at n × 12, leaving the
            ' first 4 bytes for the entry count.
            Offset = cSendArrOffset + 4 + InfoLen * SetGroupRqstDet.TotSize
            'Build Array initialize
            'Group ID
            Recbytes = GetInt2ByteArr(GroupNo)
            Array.Copy(Recbytes, 0, SendArr, Offset + SetGroupRqstDet.GroupId, 4)
            'AdminFlag
            Recbytes = System.Text.Encoding.UTF8.GetBytes(IIf(AdminFlag.Equals("True"), "Y", "N"))
            Array.Copy(Recbytes, 0, SendArr, Offset + SetGroupRqstDet.AdminFlag, 1)

            'Trader Name
            Array.Copy(TraderCode, 0, SendArr, Offset + SetGroupRqstDet.TraderCode, 7)

            ' The 13th entry (index 12) fills the batch. The count is written to the first 4 bytes
            ' and the batch is sent.
            If InfoLen = SetGroupRqst.PacketRepCount - 1 Then
                Recbytes = GetInt2ByteArr(InfoLen + 1)
                Array.Copy(Recbytes, 0, SendArr, cSendArrOffset + SetGroupRqst.MsgType, 4)

                ' A Button in Tag acts as a non-array placeholder. The loop below waits until Tag
                ' holds a byte array, which it takes as the reply.
                Me.Tag = New Button()
                RepMsgNo = NIML_MsgBridge.DispatchMsg(SendArr, 1215, 1315, Me, True, True)
                ' DecryptSendArr runs on SendArr after each dispatch, before the same buffer is
                ' refilled for the next batch.
                DecryptSendArr(SendArr)

                If RepMsgNo = SendArr.Length Then
                    While Not Me.Tag.GetType().IsArray
                        Application.DoEvents()
                    End While


                    tmpArr = Me.Tag
                    Me.Tag = Nothing

                    If UpdateFBStatus(lblReplyImage, lblReplyText, tmpArr) = eFBStatus.eFBStatus_Success Then
                        GroupNo = GetNumber(tmpArr, 8, 4)
                    Else
                        ' A rejected reply stops the loop, so later changed rows are not sent and
                        ' the final remainder send is skipped.
                        GroupNo = 1
                        ErrorFlg = True
                        Exit For

                    End If
                Else
                    GroupNo = 1
                    UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
                    ErrorFlg = True

                End If

                InfoLen = 0


            Else
                InfoLen += 1
            End If

        Next


        If Not TraderFound Then
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "No Change(s) found in Mapping !")
        End If


        ' InfoLen is 0 when the changed rows filled whole batches exactly, so no empty batch is
        ' sent.
        If InfoLen > 0 And Not ErrorFlg And TraderFound Then

            Recbytes = GetInt2ByteArr(InfoLen)
            Array.Copy(Recbytes, 0, SendArr, cSendArrOffset + SetGroupRqst.MsgType, 4)

            Me.Tag = New Button()
            RepMsgNo = NIML_MsgBridge.DispatchMsg(SendArr, 1215, 1315, Me, True, True)
            DecryptSendArr(SendArr)

            If RepMsgNo = SendArr.Length Then
                While Not Me.Tag.GetType().IsArray
                    Application.DoEvents()
                End While


                tmpArr = Me.Tag
                Me.Tag = Nothing

                If UpdateFBStatus(lblReplyImage, lblReplyText, tmpArr) = eFBStatus.eFBStatus_Success Then
                    GroupNo = GetNumber(tmpArr, 8, 4)
                Else
                    GroupNo = 1
                    ErrorFlg = True
                End If
            Else
                GroupNo = 1
                UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
                ErrorFlg = True
            End If

        End If

        ' Edits stay flagged as unsaved only when a send failed, so the close prompt still
        ' appears.
        ChangeFlag = ErrorFlg
        ChkAdminFlag.Focus()

    End Sub

    Function SetGroup() As Boolean

    End Function

    ''' <summary>
    ''' Byte offsets within the set-group request header. PacketRepCount is the number of entries
    ''' per batch.
    ''' </summary>
    Enum SetGroupRqst
        MsgType = 0
        MsgTag = 4
        NoGrps = 8
        TotSize = 12
        PacketRepCount = 13
    End Enum

    ''' <summary>
    ''' Layout of one request entry: a 4-byte group id, a 1-byte Y/N flag, and a 7-byte trader code,
    ''' 12 bytes in all.
    ''' </summary>
    Enum SetGroupRqstDet
        GroupId = 0
        AdminFlag = 4
        TraderCode = 5
        TotSize = 12
    End Enum

    ''' <summary>
    ''' Byte offsets in the download reply header. TotSize 72 is where saveGroups starts reading
    ''' entries, and PacketRepCount 21 is the number of entries per packet.
    ''' </summary>
    Enum GroupFldReply
        MsgType = 0
        MsgTag = 4
        RepCode = 8
        RepText = 12
        MemberCode = 52
        TraderCode = 59
        NoofRec = 70 'within the bytes available 72 include offset
        TotSize = 72 'including offset(offset 2 bytes + 2 additional reserved)
        PacketRepCount = 21 'maximum permissible Detailed reply in one packet

    End Enum
    ''' <summary>
    ''' Layout of one 20-byte reply entry, in the same field order that saveGroups writes to each
    ''' line.
    ''' </summary>
    Enum GroupFldReplyDet
        GroupId = 0
        TradeExpLow = 4
        TradeExpHigh = 8
        AdminFlag = 12
        TraderCode = 13
        TotSize = 20
    End Enum

    ''' <summary>
    ''' Stores a "code,flag" snapshot in the check box Tag, which the Validating handler compares
    ''' against. The dealer's own member code gets an empty Tag and a disabled box, so its flag
    ''' cannot be edited.
    ''' </summary>
    Private Sub lbTraders_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lbTraders.SelectedIndexChanged
        Dim drv As DataRowView
        Dim MemberCd As String
        drv = lbTraders.SelectedItem
        MemberCd = drv("TraderCode")

        If MemberCd = Init.MemberCd Then
            ChkAdminFlag.Enabled = False
            ChkAdminFlag.Tag = ""
        Else
            ChkAdminFlag.Enabled = True
            ChkAdminFlag.Tag = MemberCd & "," & drv("AdminFlag").ToString
        End If
        ChkAdminFlag.Checked = Convert.ToBoolean(drv("AdminFlag"))

    End Sub

    ''' <summary>
    ''' Clicking a trader node in the tree only shows its flag. The Tag is emptied so that
    ''' Validating makes no change.
    ''' </summary>
    Private Sub tvGroup_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles tvGroup.NodeMouseClick
        Dim Drow As DataRow

        If e.Node.Text.Length >= 5 Then
            If e.Node.Text.Substring(0, 5) <> "Group" Then
                Drow = e.Node.Tag
                ChkAdminFlag.Checked = Convert.ToBoolean(Drow("AdminFlag"))
                ChkAdminFlag.Enabled = False
                ChkAdminFlag.Tag = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the check box. It updates tmpTable only if the state differs from the
    ''' Tag snapshot. For example, Tag "TR1,False" with the box checked sets the row's AdminFlag to
    ''' True, marks it changed, and moves the Tag to "TR1,True", so repeated validations do not mark
    ''' the row again.
    ''' </summary>
    Private Sub ChkAdminFlag_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ChkAdminFlag.Validating
        Dim Arr() As String
        Dim MemberCd As String
        Dim Drow As DataRow

        If Convert.ToString(ChkAdminFlag.Tag).Length = 0 Then Exit Sub

        Arr = Convert.ToString(ChkAdminFlag.Tag).Split(",")

        If CBool(Arr(1)) = ChkAdminFlag.Checked Then Exit Sub

        MemberCd = Arr(0)

        For Each Drow In tmpTable.Rows
            If Drow("TraderCode") = MemberCd Then
                Drow("AdminFlag") = ChkAdminFlag.Checked
                Drow("Changed") = "T"
                ChangeFlag = True
                ChkAdminFlag.Tag = MemberCd & "," & ChkAdminFlag.Checked.ToString
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Picks the lowest unused number from 1 to MaxNo. If none is free, it uses MaxNo + 1. For
    ''' example, GroupStr "001,003" with MaxNo 3 gives Group002, while "001,002" gives Group003. The
    ''' node has no rows, so nothing is sent for it unless traders are added.
    ''' </summary>
    Private Sub BtnCreate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCreate.Click
        Dim ii As Integer = -1
        Dim i As Integer
        Dim nod As New TreeNode
        For i = 1 To MaxNo
            If InStr(GroupStr, Format(i, "000")) = 0 Then
                ii = i
                Exit For
            End If
        Next
        If ii = -1 Then
            MaxNo += 1
            ii = MaxNo
        End If
        ' A nonzero Length counts as True here.
        If GroupStr.Length Then GroupStr &= ","
        GroupStr &= Format(ii, "000")

        nod.Text = "Group" & Format(ii, "000")
        nod.Name = "Group" & Format(ii, "000")

        tvGroup.Nodes.Add(nod)
        tvGroup.Refresh()
        tvGroup.SelectedNode = nod
        UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Add Traders, else group will be deleted on set.")

    End Sub

    ''' <summary>
    ''' Sends the get-group request, then polls with DoEvents until the reply is complete or
    ''' UMSRouteObj_UMSArrived sets ExitFlag. The reply goes to saveGroups; a missing or
    ''' unsuccessful reply saves an empty array instead.
    ''' </summary>
    Private Sub DL_Groups()

        UMSRouteObj = New UMSRoute()


        CurrReq = 1314

        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)
        ' The route object is registered only for this download and is removed again at the end,
        ' on both the success and the transmission-error paths.
        Init.NIML_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)
        Dim RqstArr() As Byte = Utility.GetSendArr(1214)
        Me.Tag = New Button()

        ' Reset to empty before dispatch, so an empty SocketRcvArr after the wait means no data
        ' arrived.
        Init.SocketRcvArr = New Byte() {}
        Dim RepMsgNo As Integer = Init.NIML_MsgBridge.DispatchMsg(RqstArr, 1214, 1314, Me, False, True)

        If RepMsgNo = RqstArr.Length Then
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Get Group Query Sent, Waiting for Reply !")

            ExitFlag = False
            Dim RecLeftFlag, RecFirstFlag As Boolean
            Dim tmpArr(), tmpArr1() As Byte
            RecFirstFlag = False
            While Not ExitFlag
                If Me.Tag.GetType().IsArray Then
                    tmpArr1 = Me.Tag
                    Me.Tag = New Button()

                    ' Appends each new chunk to tmpArr. The loop stops once the total reaches 72
                    ' bytes, the header size.
                    If Not RecFirstFlag Then
                        ReDim Preserve tmpArr(0 To tmpArr1.GetLength(0) - 1)
                        Array.Copy(tmpArr1, 0, tmpArr, 0, tmpArr1.GetLength(0))
                    Else
                        ReDim Preserve tmpArr(0 To tmpArr.GetLength(0) + tmpArr1.GetLength(0) - 1)
                        Array.Copy(tmpArr1, 0, tmpArr, tmpArr.GetLength(0) - tmpArr1.GetLength(0), tmpArr1.GetLength(0))
                    End If
                    RecFirstFlag = True
                    If tmpArr.GetLength(0) = GroupFldReply.TotSize Then ExitFlag = True

                End If
                Application.DoEvents()
            End While

            ' Whatever tmpArr gathered is replaced here by SocketRcvArr, and that array is what
            ' gets checked and saved.
            tmpArr = SocketRcvArr

            RecFirstFlag = IIf(tmpArr.Length = 0, False, True)
            Init.NIML_MsgBridge.RemoveMsgNode(1314)

            If RecFirstFlag Then
                If Utility.UpdateFBStatus(lblReplyImage, lblReplyText, tmpArr) = eFBStatus.eFBStatus_Success Then
                    If RecFirstFlag Then saveGroups(tmpArr)

                Else
                    tmpArr = {}
                    saveGroups(tmpArr)

                End If
            Else
                tmpArr = {}
                saveGroups(tmpArr)

            End If

        Else

            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        NIML_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
    End Sub

    ''' <summary>
    ''' Walks 20-byte entries starting after the 72-byte header and writes each one as
    ''' "group|low|high|flag|code". The file is overwritten, not appended to. An empty array is
    ''' expected to give no lines.
    ''' </summary>
    Private Sub saveGroups(ByRef ReplyArr() As Byte)
        Dim NoOfRecords As Integer
        Dim i, j As Integer
        Dim c As Char
        Dim DataCol As New DataColumn
        Dim StreamWrite As String
        Dim ReplyDrow As DataRow
        Dim tmpArr() As Byte



        NoOfRecords = GetDLRows(ReplyArr, GroupFldReply.NoofRec)
        j = 72

        StreamWrite = ""

        For i = 1 To NoOfRecords

            StreamWrite &= GetNumber(ReplyArr, j + GroupFldReplyDet.GroupId, GroupFldReplyDet.TradeExpLow).ToString & "|"
            StreamWrite &= GetNumber(ReplyArr, j + GroupFldReplyDet.TradeExpLow, 4).ToString & "|"
            StreamWrite &= GetNumber(ReplyArr, j + GroupFldReplyDet.TradeExpHigh, 4).ToString & "|"
            StreamWrite &= GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, j + GroupFldReplyDet.AdminFlag, 1)) & "|"
            ' If the reply ends before a full 7-byte code, a single space is written in place of
            ' the code.
            If ReplyArr.GetLength(0) < j + GroupFldReplyDet.TraderCode + 7 Then
                StreamWrite &= " "
            Else
                StreamWrite &= GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, j + GroupFldReplyDet.TraderCode, 7))
            End If


            StreamWrite &= vbCrLf

            j += GroupFldReplyDet.TotSize

            'write the stream

            If i Mod GroupFldReply.PacketRepCount = 0 Then
                ' Each packet of 21 entries has its own header. After entry 21, reading resumes at
                ' RepPacketSize + 72; after entry 42, at 2 × RepPacketSize + 72.
                j = (i / GroupFldReply.PacketRepCount * RepPacketSize) + GroupFldReply.TotSize
            End If


        Next

        My.Computer.FileSystem.WriteAllText(PathStr & "\" & GroupFileName, StreamWrite, False)


    End Sub

    ''' <summary>
    ''' Ends the DL_Groups wait when a common-master message arrives whose 4-byte number at offset
    ''' 24 equals CurrReq.
    ''' </summary>
    Private Sub UMSRouteObj_UMSArrived(ByVal UMSType As Integer) Handles UMSRouteObj.UMSArrived
        Dim ReturnStr As String = ""
        Dim ReceivedArr() As Byte

        ReceivedArr = UMSRouteObj.Fetch()

        If UMSType = Init.UMSType.UDP_RCV_TYPE_MASTER_COMMON And Utility.GetNumber(ReceivedArr, 24, 4) = CurrReq Then
            ExitFlag = True
        End If
    End Sub

    ''' <summary>
    ''' Applies the shared clsCustColor theme to the form's panels, labels and buttons. It is called
    ''' from FormClosing.
    ''' </summary>
    Public Function SetColor() As Boolean

        Panel2.BackColor = clsCustColor.ActionHeaderBar_BackColor
        lblReplyText.ForeColor = clsCustColor.ReplyText_ForeColor
        lblReplyText.BackColor = clsCustColor.ReplyText_BackColor
        Label5.ForeColor = clsCustColor.Label_ForeColor
        Label5.BackColor = clsCustColor.Label_BackColor

        lblSearch.ForeColor = clsCustColor.Label_ForeColor
        lblSearch.BackColor = clsCustColor.Label_BackColor

        LinkLabel1.ForeColor = clsCustColor.Label_ForeColor
        LinkLabel1.BackColor = clsCustColor.Label_BackColor

        Panel4.BackColor = clsCustColor.RegularPanel_BackColor

        Label2.ForeColor = clsCustColor.Para_Label_ForeColor
        Label2.BackColor = clsCustColor.Para_Label_BackColor
        Label20.ForeColor = clsCustColor.Para_Label_ForeColor
        Label20.BackColor = clsCustColor.Para_Label_BackColor
        ChkAdminFlag.ForeColor = clsCustColor.ChkBox_GroupBox_ForeColor
        ChkAdminFlag.BackColor = clsCustColor.ChkBox_GroupBox_BackColor

        btnAdd.ForeColor = clsCustColor.Reg_Button_ForeColor
        btnAdd.BackColor = clsCustColor.Reg_Button_BackColor
        btnRemove.ForeColor = clsCustColor.Reg_Button_ForeColor
        btnRemove.BackColor = clsCustColor.Reg_Button_BackColor
        BtnCreate.ForeColor = clsCustColor.Reg_Button_ForeColor
        BtnCreate.BackColor = clsCustColor.Reg_Button_BackColor
        BtnSet.ForeColor = clsCustColor.Reg_Button_ForeColor
        BtnSet.BackColor = clsCustColor.Reg_Button_BackColor

        Panel3.BackColor = clsCustColor.ActionBar_BackColor
        btnCancel.ForeColor = clsCustColor.ActionButton_ForeColor
        btnCancel.BackColor = clsCustColor.ActionButton_BackColor

        Return True
    End Function

End Class
