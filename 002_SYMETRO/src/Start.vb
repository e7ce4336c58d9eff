' Declares the state of the Start window form: two event-bound UMSRoute objects, three public
' CirQueue fields, a print document, update flags and counters, four Rtf-named strings, menu and
' toolbar items, a Windows Forms timer and a native beep call. Fields marked WithEvents let
' methods with Handles clauses receive events from whatever object the field currently holds, so
' replacing the object moves the subscription with it. No field here has an initializer, so each
' starts at its type default (False, 0 or Nothing) and code reading it must allow for that first
' state.
Imports System
Imports System.Threading
Imports System.Security.Cryptography
Imports System.Math
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Printing
'***Public variable declared for timer start time at global level

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Start
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared, so one value serves the whole application and is read as Start.ALOStartTime without
    ''' an instance; until assigned it holds DateTime.MinValue, so elapsed-time arithmetic against
    ''' it before assignment yields a very large span.
    ''' </summary>
    Public Shared ALOStartTime As DateTime
    ''' <summary>
    ''' Dim at class level makes this field Private; it starts False.
    ''' </summary>
    Dim tabresized As Boolean


#Region "global const & structur"

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to this object's events; assigning Nothing detaches
    ''' those handlers and assigning a new UMSRoute reattaches them without any AddHandler call.
    ''' </summary>
    Private WithEvents UMSRouteObj As UMSRoute
    ''' <summary>
    ''' Same type as UMSRouteObj but a separate field, so its events are bound through its own
    ''' Handles clauses, independently of UMSRouteObj.
    ''' </summary>
    Private WithEvents BCastRouteObj As UMSRoute     '*** Broad Cast Test
    ''' <summary>
    ''' Public, so other classes holding this form can reach these queues directly; each is Nothing
    ''' until code assigns an instance.
    ''' </summary>
    Public PostUMSFetchArr As CirQueue
    Public PostUMSFetchArr1 As CirQueue
    Public PostBCastFetchArr As CirQueue         '*** Broad Cast Test
    ''' <summary>
    ''' Private Integer that starts at 0.
    ''' </summary>
    Private RpLenght As Integer

    ''' <summary>
    ''' WithEvents lets PrintPage and the other PrintDocument events be handled through Handles
    ''' clauses on this field; it is Nothing until a document is assigned.
    ''' </summary>
    Private WithEvents Pdoc As Drawing.Printing.PrintDocument
    ''' <summary>
    ''' OutStr starts as Nothing and intCurrentChar as 0.
    ''' </summary>
    Private OutStr As String
    Private intCurrentChar As Integer

    ''' <summary>
    ''' SpotUpdtFlag starts False and SpotUpdtCount starts at 0; Int32 is the same type as Integer.
    ''' </summary>
    Private SpotUpdtFlag As Boolean
    Private SpotUpdtCount As Int32
    '*flag use to let hold the packet from smotp during the logout 
    Private GSFlag As Boolean

    ''' <summary>
    ''' Starts as Nothing rather than an empty string; a VB comparison such as LastSessionStr = ""
    ''' treats Nothing as equal to the empty string, but calling a String method on it before
    ''' assignment throws NullReferenceException.
    ''' </summary>
    Private LastSessionStr As String

    ''' <summary>
    ''' All four strings start as Nothing, so concatenation with &amp; treats them as empty while
    ''' String method calls on them throw.
    ''' </summary>
    Private RtfMain As String
    Private RtfDetail As String
    Private RtfDetail_DI As String
    Private RtfFooter As String

    '*** to allocate the session as required
    Private WithEvents TempTCP As compTCP
    ''' <summary>
    ''' Public Boolean, so code outside the form can set or test it; it starts False.
    ''' </summary>
    Public PortAllocationFlag As Boolean

#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared Private, unlike the Friend members that follow, so only this class can reach these
    ''' two labels.
    ''' </summary>
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' Friend makes these menu and toolbar members reachable from any code in the same assembly but
    ''' not from outside it, and WithEvents lets their Click events be handled through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents ExchangeMessagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveLayoutOnExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MarketTradesTickerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelfTickerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpotTickerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents WindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsslConnStat As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PlaceBuyOrdersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlaceSellOrdersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BatchEntryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PendingOrderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TradeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PositionTransferToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ErrorRectificationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSplitButton1 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents BuyOrderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SellOrderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents OrdersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopLossOrdersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PositionTransferEntryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubmittedPositionTransferEntriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClientwisePositionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MembersOrdersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMsTradesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MembersTradesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ProductMasterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeriesMasterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstMasterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MarketSummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PendingSessionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExchangeCalendarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SingleQueryForAllFlatFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMLimitsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuErrTradeBook As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrepareToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubmitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuErrClientwisePosition As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrepareToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubmitToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubmittedErrorRectificationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A Process component held with WithEvents, so its events such as Exited can be handled
    ''' through Handles clauses on this field.
    ''' </summary>
    Friend WithEvents Process1 As System.Diagnostics.Process
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ReturnedOrdersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReturnedInstOrdersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveSeriesFilterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FiredAlertsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeyboardShortcutsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutIXTAVELTraderWrokstationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintTradeOnlineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteMarketWatchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread that owns the form, so Tick handlers can
    ''' update controls without Invoke, but a slow handler holds up painting and input for as long
    ''' as it runs.
    ''' </summary>
    Friend WithEvents UMSFetchTimer1 As System.Windows.Forms.Timer
    Friend WithEvents SpreadOrderBookPendingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpreadTradeBookToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImportantLinksToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DailyMTMToolStripMenuItem_old As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpreadOrderBookPendingToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents TradeBookToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpreadTradeBookToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptExeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AssOptToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrepareSubmitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrepareSubmitToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tslEnv As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents InstitutionalTradesConfirmationPendingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstitutionalTradesConfirmationApprovedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstitutionalTradesConfirmationRejectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Members made with Declare are implicitly Shared; this calls Beep in KERNEL32 with a
    ''' frequency in hertz and a duration in milliseconds, so aBeep(800, 250) plays an 800 Hz tone
    ''' for a quarter second and returns only when the tone ends, giving True on success. Unicode
    ''' changes nothing here because neither parameter is a string.
    ''' </summary>
    Public Declare Unicode Function aBeep Lib "KERNEL32.DLL" Alias "Beep" (ByVal dwFreq As Integer, ByVal dwDuration As Integer) As Boolean

End Class
