' Declares the controls and working state of a Windows Forms screen built on FarPoint Spread
' grids. It has a main grid and an expiry grid inside a split container, a context menu of export
' commands, a timer and grouping-policy controls. Data tables and data views hold the rows the
' grids work with.
Imports System.Threading
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports System.IO.Compression
Imports System.Data.SqlClient
Imports FarPoint.CalcEngine
Imports spr = FarPoint.Win.Spread

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMTM
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents lblReplyImage As Label
    Friend WithEvents lblReplyText As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents FpSpread1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents MainGrid_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnCancel As Button
    Friend WithEvents MainGrid As FarPoint.Win.Spread.FpSpread
    Friend WithEvents lblSearch As Label
    Friend WithEvents BtnPrint As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents MainGrid_Expiry As FarPoint.Win.Spread.FpSpread
    Friend WithEvents MainGrid_Expiry_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnDaily As Button
    Friend WithEvents Timer1 As Windows.Forms.Timer
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents MnuMark As ToolStripMenuItem
    Friend WithEvents MnuExpToxlswithHD As ToolStripMenuItem
    Friend WithEvents ExportToXmlToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExportToCSVToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExportToPDFToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExportToHTMLToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents llGrouping As LinkLabel
    Friend WithEvents cbGroupingPolicy As ComboBox
    Friend WithEvents lblGroupingPolicy As Label
    Friend WithEvents MsgBridge1 As MsgBridge

    ''' <summary>
    ''' Created along with the form and declared WithEvents, so any handler with a Handles clause on
    ''' it receives its events for the form's whole lifetime.
    ''' </summary>
    Public WithEvents UMSRouteObj As New UMSRoute

    ''' <summary>
    ''' These tables are created with the form, so code reading them never gets Nothing, only an
    ''' empty table before it is filled.
    ''' </summary>
    Dim tmpTable As New DataTable
    Dim tblExport As New DataTable
    Dim tmpTable_Exp As New DataTable
    Dim tmpTable_DGT As New DataTable
    Dim LastCol As Integer
    Dim tmpMastCode As String   'to look into master table for getting description
    Dim FormName As String = "MTM"
    Dim ExitFlag As Boolean             'Identify application exit or screen close
    ''' <summary>
    ''' The request and reply packet ids are set here and stay fixed unless code assigns new values.
    ''' </summary>
    Dim PacketRequestId As Integer = 3058
    Dim PacketReplyId As Integer = 3558
    Dim CurrReq As Integer
    ''' <summary>
    ''' Both views start as Nothing, so any code that reads them must run after they are assigned.
    ''' </summary>
    Private tmpDataView As DataView
    Private tmpDataView_Exp As DataView

    ''' <summary>
    ''' InitializeComponent has to run first, because every WithEvents control field stays Nothing
    ''' until it does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit dispose, and only if it exists, while the
        ' base Dispose runs in every case.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
