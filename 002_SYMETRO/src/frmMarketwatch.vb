' Holds the controls and working state of a market watch form built around a FarPoint Spread grid
' named MainGrid, with menus for export, sorting, column freezing and zoom, and a Windows Forms
' timer. The constructor creates the controls through InitializeComponent, and Dispose releases
' the component container before the base form. The remaining fields carry form state: series
' lookups, per-key last values in hashtables, colour and column arrays, links to related order and
' best-bid-offer forms, and a route object with a circular queue.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports System
Imports FarPoint.Win.Spread.Layout
Imports System.Collections
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMarketwatch
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MnuMark As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToXmlToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainGrid_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents MainGrid As FarPoint.Win.Spread.FpSpread
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblZoom As System.Windows.Forms.LinkLabel
    Friend WithEvents udZoomFactor As System.Windows.Forms.NumericUpDown
    Friend WithEvents mnuSeriesSel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuColorSel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuColumnSel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuExpToxlswithHD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUnfreezeCols As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbFrozenColumns As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestoreDefToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SetAsDefToolStripMnuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApplySeriesSelectionToTickerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CustomSortToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripComboBox2 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripComboBox3 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ApplySortToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveSortToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handlers can touch the grid
    ''' directly without marshalling.
    ''' </summary>
    Friend WithEvents BCastFetchTimer As System.Windows.Forms.Timer
    Friend WithEvents ToolStripComboBox4 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents RefereshToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToCSVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToPDFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToHTMLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel

    ''' <summary>
    ''' Only tmpTable gets an instance here; tmpDataView stays Nothing until assigned. VB array
    ''' bounds are inclusive, so SeriesIdArr has Init.SeriesArr.Length + 1 by 33 by 3 slots, and its
    ''' size is fixed when the form is created. LastSeriesIdArr starts at -1, below every valid
    ''' index.
    ''' </summary>
    Dim tmpTable As New DataTable, tmpDataView As DataView, SeriesIdArr(Init.SeriesArr.Length, 32, 2) As Object, LastSeriesIdArr As Integer = -1 'Array that holds the Series Name and ID
    Dim LastCol As Integer
    Dim tmpMastCode As String
    Public SaveFrom As System.Windows.Forms.Form
    Dim tmpAutoSortCl As Integer
    Dim tmpZoomLevel As Integer
    Public DefFlag As Boolean = False
    Public TouchLineActFlag As Boolean = False
    Public BlankLineFlag As Boolean = False
    Public MarketWatchName As String
    Public MarketModiFlag As Boolean
    ''' <summary>
    ''' Upper bound 30 gives 31 entries, indices 0 through 30.
    ''' </summary>
    Public ColorArr(30) As String

    ''' <summary>
    ''' Both hashtables are public and created with the form, so outside code can read them without
    ''' a null check.
    ''' </summary>
    Public LastValArr As New Collections.Hashtable
    Public LastSprValArr As New Collections.Hashtable
    Public SelectedSeriesId As Integer

    Dim tmpChange As Boolean
    Dim FormName As String = "Market Watch"
    Dim NMCEDfltMsg As String = "Cannot Make changes to default Market Watch"
    Dim tmpfrmOrd As frmOrder
    Dim tmpfrmOrdSpread As frmOrderSpread

    Dim ActiveFlag As Boolean = False

    ''' <summary>
    ''' Same bound as ColorArr, so there are 31 column slots, indices 0 through 30.
    ''' </summary>
    Dim MyMWColArr(30) As Init.eMWColumn

    ''' <summary>
    ''' In a single Dim, every name in the list takes the type after As, so all four variables are
    ''' Color.
    ''' </summary>
    Dim GridDefFG_ODD, GridDefBG_ODD, GridDefFG_EVEN, GridDefBG_EVEN As Color

    Public MWBBOFormRef As frmMWBBO
    Public MWBBOFormOpenFlag As Boolean

    Public MWBBOSpreadFormRef As frmMWBBOSpread
    Public MWBBOSpreadFormOpenFlag As Boolean

    ''' <summary>
    ''' WithEvents lets Handles clauses on this form bind to the route object's events, and the New
    ''' creates the object together with the form.
    ''' </summary>
    Public WithEvents BCastRouteObj As New UMSRoute
    ''' <summary>
    ''' Created with the form, with 40000 passed to the constructor.
    ''' </summary>
    Public PostBCastFetchArr As New CirQueue(40000)

    ''' <summary>
    ''' An integer starting at zero, separate from the BCastFetchTimer control.
    ''' </summary>
    Dim MWRefreshTimer As Integer = 0

    Dim CellClickFlag As Boolean = False

    ''' <summary>
    ''' Created once per form instance and kept for the form's lifetime.
    ''' </summary>
    Dim nFont As Font = New Font("Arial", 8.25F, FontStyle.Regular)

    ''' <summary>
    ''' InitializeComponent must run first; until then every WithEvents control field is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so components is only touched when disposing is true and the
        ' container exists.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        ' The base call is still needed on every path, since it releases the form's window and its
        ' child controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
