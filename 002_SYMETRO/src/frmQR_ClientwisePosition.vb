' Declares the controls and per-instance state of a Windows Forms window titled "Clientwise
' Position", which holds three FarPoint Spread grids, two context menus with export and square-off
' items, query, print and close buttons, a grouping-policy selector and two timers. Field
' initializers create the working tables and the UMSRoute object before the constructor runs
' InitializeComponent, which sets up the controls. Dispose releases the component container and
' then hands off to the base form.
Imports System.Data.SqlClient
Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmQR_ClientwisePosition
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in any part of this partial class attach to each control's
    ''' events, and it rebinds those handlers whenever a field is reassigned.
    ''' </summary>
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblReplyImage As System.Windows.Forms.Label
    Friend WithEvents lblReplyText As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents FpSpread1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents MainGrid_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents MainGrid As FarPoint.Win.Spread.FpSpread
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MnuMark As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuExpToxlswithHD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToXmlToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    ''' <summary>
    ''' Timer1 and RefreshTimer are separate timers, so each can be started, stopped and given its
    ''' own interval without affecting the other.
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

    ''' <summary>
    ''' Because this is created by a field initializer, each form instance gets its own UMSRoute.
    ''' WithEvents lets this class handle that object's events.
    ''' </summary>
    Public WithEvents UMSRouteObj As New UMSRoute

    ''' <summary>
    ''' UpdateFlag is Public so code outside the form can read or set it. It starts as False for
    ''' each new instance.
    ''' </summary>
    Public UpdateFlag As Boolean = False
    ''' <summary>
    ''' The DataTable fields are created with the form, so they are never Nothing unless code
    ''' replaces them. tmpDataView has no initializer and stays Nothing until it is assigned.
    ''' </summary>
    Dim tmpTable As New DataTable
    Dim tblExport As New DataTable
    Dim tmpDataView As DataView
    Dim tmpTableSpread As New DataTable
    Dim LastCol As Integer
    Dim tmpMastCode As String
    Dim FindStr As String = ""
    Dim FormName As String = "Clientwise Position"
    Dim tmpChange As Boolean
    Dim ExitFlag As Boolean
    Dim GridFillFlag As Boolean
    ''' <summary>
    ''' The request and reply identifiers are instance fields set to fixed starting values rather
    ''' than constants.
    ''' </summary>
    Dim PacketRequestId As Integer = 3061
    Dim PacketReplyId As Integer = 3561
    Dim CurrReq As Integer
    Dim DailyFlag As Boolean = False

    Dim IdxSeriesArr As Integer

    ''' <summary>
    ''' VB runs the field initializers above before this body, so the tables and UMSRouteObj already
    ''' exist when InitializeComponent builds the controls. Until InitializeComponent runs, the
    ''' control fields are Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is disposed only on an explicit Dispose, not during
        ' finalization, and only when it was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths so the form's own handle and child controls are always
        ' released.
        MyBase.Dispose(disposing)
    End Sub
End Class
