' Holds the designer-managed half of the pending orders form: the spreadsheet grid, action
' buttons, the export context menu, grouping controls and a message bridge, plus the form-level
' state for tables, flags and changes to a selected order. Dispose frees the component container
' before handing off to the base form. The constructor builds the controls through
' InitializeComponent.
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports SYMETRO.Model

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPendingOrders
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components can be Nothing, hence the check; when disposing is False, managed objects are
        ' left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in both cases and after the container is freed, so the form's own resources are
        ' always released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblReplyImage As System.Windows.Forms.Label
    Friend WithEvents lblReplyText As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnRemoveAll As System.Windows.Forms.Button
    Friend WithEvents btnChange As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents MainGrid As FarPoint.Win.Spread.FpSpread
    Friend WithEvents MainGrid_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblSearch As Label
    Friend WithEvents btnRefresh As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents BtnPrint As Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As Windows.Forms.ContextMenuStrip
    Friend WithEvents MnuMark As Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuExpToxlswithHD As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToXmlToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToCSVToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToPDFToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToHTMLToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents FlowLayoutPanel1 As Windows.Forms.FlowLayoutPanel
    Friend WithEvents LinkLabel1 As Windows.Forms.LinkLabel
    Friend WithEvents llGrouping As Windows.Forms.LinkLabel
    Friend WithEvents cbGroupingPolicy As Windows.Forms.ComboBox
    Friend WithEvents lblGroupingPolicy As Windows.Forms.Label
    Friend WithEvents MsgBridge1 As MsgBridge

#Region "Variables and Functions"
    ''' <summary>
    ''' WithEvents lets members of this class handle the route object's events through Handles
    ''' clauses.
    ''' </summary>
    Public WithEvents UMSRouteObj As New UMSRoute
    Dim tmpTable As New DataTable
    Dim tblExport As New DataTable
    Dim LastCol As Integer
    Dim tmpMastCode As String
    Dim FormName As String = "Pending Orders"
#End Region

#Region "Property"
    Dim tmpChange As Boolean
    Dim ExitFlag As Boolean
    Public Clientwise As Boolean
    Public Serieswise As Boolean
#End Region

#Region "Variables Related to Modification"
    Dim ModiFlag As Integer = 0
    ''' <summary>
    ''' Starts at -1, which lies outside any valid row index.
    ''' </summary>
    Dim CurrRow As Integer = -1
    Dim OrgQty As Integer
    Dim OrgPrice As Decimal
    Dim OrgProPrice As Decimal
    Dim OrgRetation As String
    Dim OrgRetetionDays As Integer
    ''' <summary>
    ''' With no As clause these fields are typed Object, each holding a boxed Integer; in each
    ''' request and reply pair the reply id is the request id plus 500, as 2002 and 2502.
    ''' </summary>
    Dim PendOrdModiPackRqstId = 2002
    Dim PendOrdModiPackRplyId = 2502
    Dim PendOrdModiSLPackRqstId = 2031
    Dim PendOrdModiSLPackRplyId = 2531
    Dim IdxSeriesArr As Integer

#End Region

    ''' <summary>
    ''' Controls must be created here before any code reads the fields declared above.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
