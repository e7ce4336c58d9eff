Imports System.Text

Partial Public Class frmDownload
    Inherits System.Windows.Forms.Form

    '3098-3598: the institutional client master, in the new-header master-list pattern of the
    'product and contract lists. One record per packet, its fields in inst.mas's order: name 100,
    'code 25, id 4, type 1, clearing member name 100 and code 10, group 4.
    Private Sub DL_InstClientList()
        Dim ReplyArr() As Byte = DL_MasterList(3098, 3598, lblClientList, lblClientListH, "Inst. Client List")
        Dim SB As New StringBuilder(Format(Now, "yyyyMMdd") & vbCrLf)
        For iRowInd As Integer = 1 To GetDLRows_New(ReplyArr, 230)
            Dim iStart As Integer = (iRowInd - 1) * RepPacketSize_New + 232
            SB.Append(Encoding.UTF8.GetString(ReplyArr, iStart, 100).Trim & "|" & Encoding.UTF8.GetString(ReplyArr, iStart + 100, 25).Trim & "|" & _
                      GetNumber(ReplyArr, iStart + 125, 4).ToString & "|" & Chr(ReplyArr(iStart + 129)) & "|" & _
                      Encoding.UTF8.GetString(ReplyArr, iStart + 130, 100).Trim & "|" & Encoding.UTF8.GetString(ReplyArr, iStart + 230, 10).Trim & "|" & _
                      GetNumber(ReplyArr, iStart + 240, 4).ToString & vbCrLf)
        Next
        My.Computer.FileSystem.WriteAllText(PathStr & "\inst.mas", SB.ToString, False)
    End Sub

End Class
