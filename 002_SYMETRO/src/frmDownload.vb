' A designer-built Windows Forms class that declares the form's labels, panels, picture box,
' Continue button and timer as WithEvents fields, plus a few public state fields and a native beep
' call. The constructor builds the controls, and Dispose releases the component container before
' handing off to the base form. Other code in the assembly can reach these members because they
' are Friend or Public.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDownload
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, any method with a Handles clause on them is attached
    ''' again whenever a field is assigned a new control. They stay Nothing until
    ''' InitializeComponent runs.
    ''' </summary>
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblHDFG As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblReplyText As System.Windows.Forms.Label
    Friend WithEvents lblReplyImage As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblPendSLOrd As System.Windows.Forms.Label
    Friend WithEvents lblPendInstOrd As System.Windows.Forms.Label
    Friend WithEvents lblPendOrd As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblBBO As System.Windows.Forms.Label
    Friend WithEvents lblGroups As System.Windows.Forms.Label
    Friend WithEvents lblNews As System.Windows.Forms.Label
    Friend WithEvents lblAdminSett As System.Windows.Forms.Label
    Friend WithEvents lblErrRect As System.Windows.Forms.Label
    Friend WithEvents lblSSD As System.Windows.Forms.Label
    Friend WithEvents lblTrades As System.Windows.Forms.Label
    Friend WithEvents lblRetSLOrd As System.Windows.Forms.Label
    Friend WithEvents lblRetInstOrd As System.Windows.Forms.Label
    Friend WithEvents lblRetOrd1 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents lblMOD As System.Windows.Forms.Label
    Friend WithEvents btnContinue As System.Windows.Forms.Button
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so Tick handlers can update these labels
    ''' directly without marshalling.
    ''' </summary>
    Friend WithEvents BBOTimer As System.Windows.Forms.Timer
    Friend WithEvents lblSpot As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblAsset As System.Windows.Forms.Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents lblContractList As Label
    Friend WithEvents lblContractListH As Label
    Friend WithEvents lblProdList As Label
    Friend WithEvents lblProdListH As Label
    Friend WithEvents lblRetOrd As Label
    Friend WithEvents lblRetOrderH As Label
    Friend WithEvents lblContractList_DC As Label
    Friend WithEvents lblContractListH_DC As Label
    Friend WithEvents lblRetOrd_DC As Label
    Friend WithEvents lblRetOrdH_DC As Label
    Friend WithEvents lblBBO_DC As Label
    Friend WithEvents lblBBOH_DC As Label
    Friend WithEvents lblTrades_DC As Label
    Friend WithEvents lblTradesH_DC As Label
    Friend WithEvents lblPendOrd_DC As Label
    Friend WithEvents lblPendOrdH_DC As Label
    Friend WithEvents lblAppMargin As Label
    Friend WithEvents lblAppMarginH As Label
    Friend WithEvents lblCTR As Label
    Friend WithEvents lblCTRH As Label
    Friend WithEvents lblClientLimit As Label
    Friend WithEvents lblClientLimitH As Label
    Friend WithEvents lblClientList As Label
    Friend WithEvents lblClientListH As Label
    Friend WithEvents lblClientPos As Label
    Friend WithEvents lblClientPosH As Label

    ''' <summary>
    ''' It starts as False, and nothing in this class sets it.
    ''' </summary>
    Public ExitFlag As Boolean          'Faster shutdown - use global variable to eliminate code execution after exit is detected
    ''' <summary>
    ''' It starts at 0, and nothing in this class reads or changes it.
    ''' </summary>
    Public CurrReq As Integer

    ''' <summary>
    ''' It starts as Nothing until some caller assigns it.
    ''' </summary>
    Public TickSign As String

    ''' <summary>
    ''' Binds to the Win32 Beep function: frequency in hertz, duration in milliseconds, and a True
    ''' result on success. The call blocks the calling thread for the whole duration, so a long beep
    ''' on the UI thread freezes the form.
    ''' </summary>
    Public Declare Unicode Function aBeep Lib "KERNEL32.DLL" Alias "Beep" (ByVal dwFreq As Integer, ByVal dwDuration As Integer) As Boolean

    ''' <summary>
    ''' InitializeComponent must run first, or every control field would still be Nothing when the
    ''' form is shown.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is Nothing when no designer component needed tracking, and this check avoids
        ' calling Dispose on it then. When disposing is False (the finalizer path), managed
        ' objects are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths, so the base form still frees its window handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
