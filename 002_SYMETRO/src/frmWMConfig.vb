' Declares part of a Windows Forms form: the controls it uses, a FarPoint Spread grid with its
' sheet, check boxes, buttons, a rich text box and three context menus with copy, paste, mark and
' unmark items, plus public fields that other code can read and set. The constructor runs the
' designer's InitializeComponent, which builds the controls.
Imports FarPoint.Win.Spread
Imports FarPoint.Win

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmWMConfig
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents BtnCCLsBG As System.Windows.Forms.Button
    ''' <summary>
    ''' The sheet below belongs to this grid; code that reads or changes grid cells works through
    ''' it.
    ''' </summary>
    Friend WithEvents ColorGrid As FarPoint.Win.Spread.FpSpread
    Friend WithEvents ColorGrid_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents ChkTouchLine As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Holds the Mnucopy and MnuPaste items declared below.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Mnucopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RViewer As System.Windows.Forms.RichTextBox
    ''' <summary>
    ''' The Sr mark and unmark items below are attached to this menu.
    ''' </summary>
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MnuSrMarkAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSrUnMarkAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MnuClMarkAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuClUnMarkAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnMoveUp As System.Windows.Forms.Button
    Friend WithEvents btnReset As Button
    Friend WithEvents btnSrUnmarkAll As Button
    Friend WithEvents btnSrMarkAll As Button
    Friend WithEvents btnclmUnMarkAll As Button
    Friend WithEvents btnclmMarkAll As Button
    Friend WithEvents Label10 As Label
    Friend WithEvents lblSearch As Label

    ''' <summary>
    ''' Public fields are read and written by other code, not only by this form.
    ''' </summary>
    Public SaveAS As Boolean
    Public FileName As String
    Public FilePath As String
    Public FileExt As String
    Public PassEntryName As String
    Public ExcelFlag As Boolean
    Public XMLFlag As Boolean
    Public ExcelWithHDFlag As Boolean
    Public tmpPassTbl As DataTable
    Public tmpPassColTbl As DataTable
    Public TmpFont As Drawing.Font
    ''' <summary>
    ''' Set to an empty string at declaration, so they are never Nothing before assignment.
    ''' </summary>
    Public SortStr1 As String = ""
    Public SortStr2 As String = ""
    Public SortStr3 As String = ""
    Public SortStr4 As String = ""
    Public tmpfrmMW As frmMarketwatch
    Public SetDef As Boolean
    Public Bline As Boolean
    Public TouchActSr As Boolean
    Public ModiFlag As Boolean
    Private FindStr As String = ""
    Private s As String
    Private cr As Model.CellRange
    Private tmpCopy As Integer
    Private tmpPaste As Integer
    ''' <summary>
    ''' False unless the caller sets it.
    ''' </summary>
    Public isNewMW As Boolean = False

    ''' <summary>
    ''' InitializeComponent assigns every WithEvents field, which attaches their Handles-clause
    ''' event handlers, so the controls and handlers are ready before any other code uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
