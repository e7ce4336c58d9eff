' Handles closing and printing for the client-wise position form: closing waits for any grid fill
' in progress, then stops both timers and sets ExitFlag, while printing passes the grid's current
' selection bounds to the shared print options form.
Option Explicit On
Option Strict Off
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Excel
Imports FarPoint.CalcEngine
Imports System.Threading
Imports System.Windows.Forms
Imports System.IO.Compression

Partial Public Class frmQR_ClientwisePosition
    Inherits System.Windows.Forms.Form

#Region "Declaration"

#End Region
#Region "Object Declaration"

#End Region

#Region "Helper Function"
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Processes pending messages until GridFillFlag is false, so the form is not closed while
        ' a grid fill is underway.
        Do While GridFillFlag
            Application.DoEvents()
        Loop
        Timer1.Stop()
        RefreshTimer.Stop()
        ExitFlag = True
        Me.Close()
    End Sub

#End Region

    Private Sub BtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrint.Click
        With Module1.pi
            ' Anchor is where the selection began and lead where it ended, so a start value can
            ' exceed its end value.
            .ColStart = MainGrid.ActiveSheet.Models.Selection.AnchorColumn
            .ColEnd = MainGrid.ActiveSheet.Models.Selection.LeadColumn
            .RowStart = MainGrid.ActiveSheet.Models.Selection.AnchorRow
            .RowEnd = MainGrid.ActiveSheet.Models.Selection.LeadRow
        End With
        ' A disposed form cannot be shown again, so the default instance is replaced first.
        If My.Forms.printopts.IsDisposed Then My.Forms.printopts = New printopts()
        My.Forms.printopts.printingfrm = Me
        My.Forms.printopts.StartPage(Me)
    End Sub

    Private Sub frmQR_ClientwisePosition_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' FormClosing also runs when the form is closed without the Close button, so the flag and
        ' timers are handled here as well.
        ExitFlag = True
        Timer1.Stop()
        RefreshTimer.Stop()
        Utility.getFormPosition(Me)
    End Sub

End Class
