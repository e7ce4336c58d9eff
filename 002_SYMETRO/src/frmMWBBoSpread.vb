' Declares the controls and state of a Windows Forms window built around a sell series, a buy
' series and a spread series, each shown in FarPoint Spread grids in two sets (SellGrid, BuyGrid,
' SpreadGrid and their "1" counterparts) with a sheet per grid. Labels sit beside the grids for
' close price, change-over, trend and LTP values. Public fields let other code set series ids, a
' multiplier, a frmMarketwatch reference and a query flag on the form. The constructor builds the
' controls, and Dispose releases the components container before handing off to the base Form.
Option Strict Off
Option Explicit On
Imports FarPoint.Win.Spread
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMWBBOSpread
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' All controls are declared WithEvents, so any handler elsewhere in the class can bind to them
    ''' with a Handles clause.
    ''' </summary>
    Friend WithEvents lblSellSeriesCode As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents lblNClosePrice As System.Windows.Forms.Label
    Friend WithEvents lblNChangeOver As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lblNTrend As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblTrend As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblChangeOver As System.Windows.Forms.Label
    Friend WithEvents lblClosePrice As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblBuySeriesCode As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents lblFTrend As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents lblFChangeOver As System.Windows.Forms.Label
    Friend WithEvents lblFClosePrice As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents lblFarMonthSeries As System.Windows.Forms.Label
    Friend WithEvents lblSpreadSeries As System.Windows.Forms.Label
    Friend WithEvents lblNearMonthSeries As System.Windows.Forms.Label
    Friend WithEvents lblSellBids As System.Windows.Forms.Label
    Friend WithEvents lblSellOffers As System.Windows.Forms.Label
    Friend WithEvents lblBuyOffers As System.Windows.Forms.Label
    Friend WithEvents lblBuyBids As System.Windows.Forms.Label
    Friend WithEvents lblSellFarSidhaBadla As System.Windows.Forms.Label
    Friend WithEvents lblBuyFarUltaBadl As System.Windows.Forms.Label
    ''' <summary>
    ''' Each FpSpread is paired with the SheetView it displays, and cell data is read and written
    ''' through the sheet field, not the grid control.
    ''' </summary>
    Friend WithEvents SellGrid As FarPoint.Win.Spread.FpSpread
    Friend WithEvents SellGrid_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents BuyGrid As FarPoint.Win.Spread.FpSpread
    Friend WithEvents BuyGrid_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents SpreadGrid As FarPoint.Win.Spread.FpSpread
    Friend WithEvents SpreadGrid_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents SellGrid1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents SellGrid1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents SpreadGrid1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents SpreadGrid1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents BuyGrid1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents BuyGrid1_Sheet1 As FarPoint.Win.Spread.SheetView
    ''' <summary>
    ''' The two menu items are the only entries declared for this context menu.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ViewAROIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewAbsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblNLTP As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblLTP As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblFLTP As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label

    ''' <summary>
    ''' These public fields have no validation or change notification, so a caller that sets them
    ''' after the form is shown must refresh any dependent display itself.
    ''' </summary>
    Public SeriesId As Integer
    Public Multiplier As Integer
    Public MWFormRef As frmMarketwatch
    ''' <summary>
    ''' Starts False for every new instance, so the query behaviour is off unless a caller sets it.
    ''' </summary>
    Public QueryFlag As Boolean = False


    ''' <summary>
    ''' These hold the strings shown for an unchanged, rising or falling value, and stay Nothing
    ''' until assigned.
    ''' </summary>
    Private EqualSym As String
    Private UpSym As String
    Private DownSym As String

    ''' <summary>
    ''' The buy and sell ids are public while their names stay private, so only code inside the
    ''' class can fill in the names.
    ''' </summary>
    Public BuySeriesId As Integer
    Private BuySeiresName As String
    Public SellSeriesId As Integer
    Private SellSeriesName As String
    Private SpreadSeriesName As String
    ''' <summary>
    ''' Holds a frmOrderSpread instance, which stays Nothing until the class creates or assigns one.
    ''' </summary>
    Private tmpfrmOrdSpread As frmOrderSpread
    ''' <summary>
    ''' As a Byte this can only hold 0 to 255, and assigning a value outside that range raises an
    ''' overflow.
    ''' </summary>
    Private MthDiff As Byte

    ''' <summary>
    ''' The constructor only runs InitializeComponent, so the controls exist only after that call
    ''' returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only the container is released here, and only on the disposing path, since a finalizer
        ' run must not touch other managed objects.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        ' The base call runs on every path, so Form cleanup happens whether or not components was
        ' created.
        MyBase.Dispose(disposing)
    End Sub
End Class
