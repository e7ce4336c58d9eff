' Handles the form's cancel, activation and closing events. Later activations copy this form's
' column array into a shared one. Closing matches the window title to a drop-down menu item and
' passes that item to Start's MenuCheck_DC, then stops the broadcast timer and removes this form's
' route from the register.
Imports VB = Microsoft.VisualBasic
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win

Imports System.Data.SqlTypes
Imports System.Data.Common

Partial Public Class frmMarketwatchDC
    Inherits System.Windows.Forms.Form

    Private Sub btnCancel_Click(sender As Object, e As EventArgs)
        Close()
    End Sub
    Private Sub frmMarketwatch_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' The first activation only sets the flag, so the copy into Init.MWDCColArr happens from
        ' the second activation on.
        If (ActiveFlag = False) Then
            ActiveFlag = True
            Exit Sub
        End If
        MyMWDCColArr.CopyTo(Init.MWDCColArr, 0)
    End Sub
    Private Sub frmMarketwatch_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim tempStr, tempStr1 As String
        Dim tempToolStripMnu As ToolStripMenuItem
        Dim TempForm As Form
        tempStr = Me.Text
        ' For a 25-character title, the 7 characters after the first 18 are trimmed and their last
        ' two dropped. Math.Max stops a negative length when fewer than two remain.
        If (Len(tempStr) > 18) Then
            tempStr1 = Trim(Microsoft.VisualBasic.Right(tempStr, Len(tempStr) - 18))
            tempStr1 = Trim(Microsoft.VisualBasic.Left(tempStr1, Math.Max(0, Len(tempStr1) - 2)))
            ' The loop ends at Count - 5, so the last four drop-down items are never compared.
            For i As Integer = 0 To Start.ToolStripDropDownButtonDC.DropDownItems.Count - 5
                tempToolStripMnu = CType(Start.ToolStripDropDownButtonDC.DropDownItems(i), ToolStripMenuItem)
                If (tempToolStripMnu.Text = Trim(tempStr1)) Then
                    CallByName(Start, "MenuCheck_DC", CallType.Method, tempToolStripMnu, tempStr1)
                End If
            Next
        End If
        BCastFetchTimer.Enabled = False
        Init.NIML_MsgBridge.BCastRouteRegister.Remove(BCastRouteObj)
    End Sub
End Class
