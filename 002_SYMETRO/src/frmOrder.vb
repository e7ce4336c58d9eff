' Designer half of an order entry form: it declares the panels, labels and option type and strike
' price combo boxes, plus public fields holding order state such as fill series, quantity, price
' and order id. The constructor builds the controls, and Dispose releases them.
Imports CLRMClient.CLRMClient
Imports Global_Order

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOrder
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents sqLTQty As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cmbOptionType As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cmbStrikePrice As System.Windows.Forms.ComboBox

    Public FormType As Char
    Public FillSeriesId, FillQty As Integer
    Public FillPrice As Decimal
    Public ModiFormRef As frmPendingOrders
    Public ModiFlag As Boolean
    Public OrgQty As Integer
    Public OrderId As String
    Public frmMWW As frmMarketwatch
    Public frmBBO As frmMWBBO
    Public ExitFlag As Boolean
    Public ConfFlag As Boolean = False
    Private FindStr As String = ""
    Private SubmitErrCode As Integer
    Private EnterPressed As Boolean
    Public TickSize As Integer
    ''' <summary>
    ''' Default text for empty entries: two decimals for price, a whole number for quantity.
    ''' </summary>
    Public BlnkPriceStr As String = "0.00"
    Public BlnkQtyStr As String = "0"
    Public CellClickFlag As Boolean
    Public IdxSeriesArr As Integer

    ''' <summary>
    ''' InitializeComponent must run first, because every WithEvents control field is Nothing until
    ''' it does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer created no container, and a False disposing
        ' leaves managed objects alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, releasing the form and its child controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
