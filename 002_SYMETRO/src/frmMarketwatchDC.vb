' Declares the fields of a Windows Forms window built around a FarPoint Spread grid, along with
' its menu items, zoom and search controls, a timer and the state the window keeps between events.
' Field initialisers below run as the object is built, before the constructor body calls
' InitializeComponent. Dispose releases the component container and then hands the rest of cleanup
' to the base form.
#Region ":::::: Imports Directives"
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMarketwatchDC
    
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents means any Handles clause in this class on these controls attaches
    ''' automatically each time the field is assigned, and other code in the same assembly can reach
    ''' the controls.
    ''' </summary>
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
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can update the grid
    ''' without marshalling.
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
    ''' tmpTable exists from construction, while tmpDataView stays Nothing until some code assigns
    ''' it.
    ''' </summary>
    Dim tmpTable As DataTable = New DataTable
    Dim tmpDataView As DataView
    ''' <summary>
    ''' VB bounds are upper limits, so each dimension holds one more slot than written: with five
    ''' entries in SeriesDCArr the array is 6 by 22 by 3, which is 396 elements.
    ''' </summary>
    Dim SeriesIdArr(Init.SeriesDCArr.Length, 21, 2) As Object
    ''' <summary>
    ''' Starts at -1, which is outside every valid array index.
    ''' </summary>
    Dim LastSeriesIdArr As Integer = -1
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
    ''' Bound 20 gives 21 slots, indices 0 to 20; MyMWDCColArr below has the same size.
    ''' </summary>
    Public DCColorArr(20) As String
    ''' <summary>
    ''' Both hashtables are created with the form, so they are never Nothing when first read.
    ''' </summary>
    Public LastValArr As New Hashtable
    Public LastSprValArr As New Hashtable
    Public SelectedSeriesId As Integer
    Private tmpChange As Boolean
    Private FormName As String = "Market Watch (DC)"
    Private NMCEDfltMsg As String = "Cannot Make changes to default Market Watch"
    Dim tmpfrmOrd As frmOrderDC
    Dim tmpfrmOrdSpread As frmOrderSpread
    Dim ActiveFlag As Boolean = False
    Dim MyMWDCColArr(20) As Init.eMWColumn
    ''' <summary>
    ''' Color is a structure, so these four hold Color.Empty until assigned.
    ''' </summary>
    Dim GridDefFG_ODD, GridDefBG_ODD, GridDefFG_EVEN, GridDefBG_EVEN As Color
    Public MWBBOFormRef As frmMWDCBBO
    Public MWBBOFormOpenFlag As Boolean
    Public MWBBOSpreadFormOpenFlag As Boolean
    ''' <summary>
    ''' Because it is created at declaration, handlers bound to its events through Handles are live
    ''' as soon as the form object exists.
    ''' </summary>
    Public WithEvents BCastRouteObj As New UMSRoute
    Public PostBCastFetchArr As New CirQueue(40000)
    Dim MWRefreshTimer As Integer = 0
    Dim CellClickFlag As Boolean = False
    ''' <summary>
    ''' One font instance is built per form and reused rather than created on each draw.
    ''' </summary>
    Dim nFont As New System.Drawing.Font("Arial", 8.25, FontStyle.Regular)

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose; the disposing check skips
        ' them when called from a finalizer, and the null check covers a form whose container was
        ' never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call comes last so the form's own window resources are released after the child
        ' components.
        MyBase.Dispose(disposing)
    End Sub
End Class
