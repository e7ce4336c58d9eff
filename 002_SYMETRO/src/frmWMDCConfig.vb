' Declares the controls and shared state of a configuration form: a FarPoint Spread grid with its
' sheet, buttons, a check box, a rich text box and three context menus with their items. The
' WithEvents fields let event handlers elsewhere in the class attach with Handles clauses. Public
' fields carry state that other code reads and sets, and the constructor builds the controls.
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.CalcEngine
Imports FarPoint.Win.Spread.CellType.NumberCellType
Imports System.Drawing


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmWMDCConfig
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents BtnCCLsBG As System.Windows.Forms.Button
    ''' <summary>
    ''' ColorGrid and ColorGrid_Sheet1 are declared as separate fields, so code can reach the sheet
    ''' directly without indexing the grid's Sheets collection.
    ''' </summary>
    Friend WithEvents ColorGrid As FarPoint.Win.Spread.FpSpread
    Friend WithEvents ColorGrid_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents ChkTouchLine As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Each context menu is paired with its own items: copy and paste, Sr mark and unmark all, and
    ''' Cl mark, unmark all and clear.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Mnucopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RViewer As System.Windows.Forms.RichTextBox
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MnuSrMarkAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSrUnMarkAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MnuClMarkAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuClUnMarkAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnMoveUp As System.Windows.Forms.Button
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents btnSrUnmarkAll As System.Windows.Forms.Button
    Friend WithEvents btnSrMarkAll As System.Windows.Forms.Button
    Friend WithEvents btnclmUnMarkAll As System.Windows.Forms.Button
    Friend WithEvents btnclmMarkAll As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblSearch As System.Windows.Forms.Label

#Region "Global variables declaration"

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
    Public TmpFont As Font
    ''' <summary>
    ''' The SortStr fields start as empty strings rather than Nothing, so string operations on them
    ''' work before any value is assigned.
    ''' </summary>
    Public SortStr1 As String = ""
    Public SortStr2 As String = ""
    Public SortStr3 As String = ""
    Public SortStr4 As String = ""
    Public SetDef As Boolean
    Public Bline As Boolean
    Public TouchActSr As Boolean
    Public ModiFlag As Boolean
    ''' <summary>
    ''' Fields declared with Dim at class level are private to this class.
    ''' </summary>
    Dim FindStr As String = ""
    Dim s As String
    Dim cr As CellRange
    Dim tmpCopy As Integer
    Dim tmpPaste As Integer
    Public isNewMW As Boolean = False
    Public tmpfrmMW As frmMarketwatchDC

#End Region

    ''' <summary>
    ''' The control fields have no initializers, so they hold Nothing until InitializeComponent
    ''' runs; keep that call first in the constructor.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
