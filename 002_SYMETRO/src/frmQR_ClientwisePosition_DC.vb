' Declares the controls and per-instance state of a Windows Forms form built around three FarPoint
' spread grids, with context menus for exporting and squaring off, action buttons, two timers and
' a grouping-policy selector. The constructor calls InitializeComponent, which creates and lays
' out the controls declared here. Dispose releases the designer's component container before the
' base form tears down its window and child controls. The rest of the class works on the
' DataTables, the view and the flags kept in the global-variables region.
Imports System.ComponentModel
Imports UMS_GeneralReports
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmQR_ClientwisePosition_DC
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is only released during an explicit Dispose; when called from a finalizer
        ' (disposing False), other managed objects are left alone. The Nothing check covers a form
        ' whose designer added no container-backed components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs whether or not the container existed, so the base form always releases its handle
        ' and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls. Each field stays Nothing until
    ''' InitializeComponent assigns it, so they cannot be touched before the constructor has run.
    ''' </summary>
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblReplyImage As System.Windows.Forms.Label
    Friend WithEvents lblReplyText As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    ''' <summary>
    ''' Three separate spread grids are declared (FpSpread1, MainGrid, SpreadGrid); only MainGrid
    ''' and SpreadGrid have a sheet view field here.
    ''' </summary>
    Friend WithEvents FpSpread1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents MainGrid_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents MainGrid As FarPoint.Win.Spread.FpSpread
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MnuMark As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuExpToxlswithHD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToXmlToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    ''' <summary>
    ''' Two independent timers; their intervals and enabled state come from the designer settings.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents SpreadGrid As FarPoint.Win.Spread.FpSpread
    Friend WithEvents SpreadGrid_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiCmsSFBestPrice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCmsSFMaxQty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportToMSExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToMSExcelWithHeadersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToXmlToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SquareOffOrderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnSquareOff As System.Windows.Forms.Button
    Friend WithEvents BtnPrint As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnQuery As System.Windows.Forms.Button
    Friend WithEvents btnQrySel As System.Windows.Forms.Button
    Friend WithEvents SquareOffMaxQuantityToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToCSVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToPDFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToHTMLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents llGrouping As System.Windows.Forms.LinkLabel
    Friend WithEvents cbGroupingPolicy As System.Windows.Forms.ComboBox
    Friend WithEvents lblGroupingPolicy As System.Windows.Forms.Label

#Region "Global Variables"
    ''' <summary>
    ''' Created by its field initializer, which VB runs before the constructor body. Handlers
    ''' declared with Handles on this object are therefore wired before InitializeComponent runs.
    ''' </summary>
    Public WithEvents UMSRouteObj As New UMSRoute
    Public UpdateFlag As Boolean = False
    ''' <summary>
    ''' Both DataTables are created empty with the form, so later code can fill them without a null
    ''' check. tmpDataView starts as Nothing and must be assigned before use.
    ''' </summary>
    Dim tmpTable As New DataTable
    Dim tmpDataView As DataView
    Dim tmpTableSpread As New DataTable
    Dim LastCol As Integer
    Dim tmpMastCode As String
    Dim FindStr As String = ""
    Dim FormName As String = "Clientwise Position (Delivery Contract)"
    Dim tmpChange As Boolean
    Dim ExitFlag As Boolean
    Dim GridFillFlag As Boolean

    ''' <summary>
    ''' Fixed request and reply identifiers held per form instance; CurrReq has no initial value, so
    ''' it starts at zero.
    ''' </summary>
    Dim PacketRequestId As Integer = 5061
    Dim PacketReplyId As Integer = 5561
    Dim CurrReq As Integer
    Dim DailyFlag As Boolean = False
    Dim IdxSeriesArr As Integer

#End Region

    ''' <summary>
    ''' Field initializers run before this body, then InitializeComponent builds the controls that
    ''' the WithEvents fields refer to.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
