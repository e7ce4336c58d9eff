' Handles activation and closing of a market-watch form: reactivation publishes its column array
' to Init, and closing clears the matching Start menu entry, stops the broadcast fetch timer and
' unregisters its broadcast route.
Imports CLRM
Partial Public Class frmMarketwatch
    Inherits System.Windows.Forms.Form

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Close()

    End Sub

    Private Sub frmMarketwatch_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        ' The first activation only sets the flag; each later one copies MyMWColArr into
        ' Init.MWColArr from index 0.
        If Not ActiveFlag Then ActiveFlag = True Else MyMWColArr.CopyTo(Init.MWColArr, 0)


    End Sub
    Private Sub frmMarketwatch_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim LocalMenuItem As ToolStripMenuItem
        Dim frmFormName As Form
        Dim idx As Integer
        Dim sMarketName As String

        sMarketName = Me.Text
        ' Drops the first 14 and last 2 characters, so a 20-character title leaves 4.
        If Len(Me.Text) > 14 Then
            sMarketName = Trim(Microsoft.VisualBasic.Right(sMarketName, Len(sMarketName) - 14))
            sMarketName = Trim(Microsoft.VisualBasic.Left(sMarketName, Math.Max(0, Len(sMarketName) - 2)))
            ' The last four drop-down items are never checked.
            For idx = 0 To Start.ToolStripDropDownButton1.DropDownItems.Count - 5

                LocalMenuItem = Start.ToolStripDropDownButton1.DropDownItems.Item(idx)

                If (LocalMenuItem.Text = Trim(sMarketName)) Then CallByName(Start, "MenuCheck", CallType.Method, LocalMenuItem, sMarketName)
            Next

        End If
        BCastFetchTimer.Enabled = False
        NIML_MsgBridge.BCastRouteRegister.Remove(BCastRouteObj)
    End Sub

End Class
