' Holds shared color settings for WinForms controls, grouped by control kind, plus one routine
' that restyles a FarPoint Spread grid. The fields are Public Shared and not ReadOnly, so any code
' may reassign them, and every later reader sees the new value. SetGridSkin copies the skins of
' the grid on frmQR_ExchCalendar onto the grid it is given, then overrides several of its colors
' with one light gray.
Imports FarPoint.Win.Spread

Public NotInheritable Class clsCustColor

    ''' <summary>
    ''' The three-argument FromArgb takes red, green and blue and sets alpha to 255, so this color
    ''' is fully opaque. The same holds for the other three-argument colors below.
    ''' </summary>
    Public Shared ActionHeaderBar_BackColor As Color = Color.FromArgb(47, 63, 115)

#Region "DataGridView"
    Public Shared MarketWatchQueryResult_BackColor As Color = Color.LightSteelBlue
#End Region

#Region "Panels Section"

    Public Shared RegularPanel_BackColor As Color = SystemColors.Control
    Public Shared QR_Client_Panel_BackColor As Color = Color.Gainsboro
    Public Shared MemberLimit_Panel_BackColor As Color = Color.FromArgb(200, 196, 188)
#End Region

#Region "ComboBox(es)"
    Public Shared cmbBox_foreColor As Color = SystemColors.WindowText
    Public Shared cmbBox_BackColor As Color = SystemColors.Window


#End Region

#Region "Spread"

    ''' <summary>
    ''' Column widths are auto-fitted through Utility before any skin is applied. The caller's grid
    ''' must have at least one sheet, because Sheets(0) is indexed directly. The function returns
    ''' True on every path that completes; any failure surfaces as an exception.
    ''' </summary>
    Public Shared Function SetGridSkin(ByVal MainGrid As FarPoint.Win.Spread.FpSpread) As Boolean
        Utility.SetAutoFitColumnWidth(MainGrid)
        ' Red, green and blue are all 240 and alpha is 240, a nearly opaque light gray. It is
        ' reused for alternating rows, the gray area, the group bar and the group indent.
        Dim mainColor As Color = Color.FromArgb(240, 240, 240, 240)
        Dim grpInf As New GroupInfo
        ' Both skins come from the grid on frmQR_ExchCalendar, so every grid styled here takes
        ' that grid's look.
        Dim mainSkin As SpreadSkin = frmQR_ExchCalendar.MainGrid.Skin
        Dim skinSheet As SheetSkin = frmQR_ExchCalendar.MainGrid_Sheet1.ActiveSkin

        ' The skins are applied before the color settings below, so those settings win. Applying
        ' the skins afterwards would overwrite them.
        skinSheet.Apply(MainGrid.Sheets(0))
        mainSkin.Apply(MainGrid)

        grpInf.BackColor = mainColor
        grpInf.IndentColor = mainColor

        MainGrid.AllowColumnMove = True

        With MainGrid.Sheets(0)
            .RowHeaderVisible = False
            .OperationMode = OperationMode.RowMode
            ' AlternatingRows(1) is the second alternating style, so every other row takes
            ' mainColor.
            .AlternatingRows(1).BackColor = mainColor
            .GrayAreaBackColor = mainColor
            .GroupBarInfo.BackColor = mainColor
            ' Each call appends another GroupInfo to sheet 0.
            .GroupInfos.Add(grpInf)
        End With

        Return True
    End Function
#End Region

#Region "Label Shades"
    Public Shared Para_Label_ForeColor As Color = Color.Black
    Public Shared Para_Label_BackColor As Color = Color.Transparent

    Public Shared Text_ForeColor As Color = SystemColors.WindowText
    Public Shared Text_BackColor As Color = SystemColors.Window
    Public Shared Text_ActionBar_ForeColor As Color = Color.WhiteSmoke
    Public Shared Text_ActionBar_BackColor As Color = Color.LightSlateGray

    Public Shared Label_ForeColor As Color = Color.WhiteSmoke
    Public Shared Label_BackColor As Color = Color.Transparent

    Public Shared Label_Heading_ForeColor As Color = Color.Black
    Public Shared Label_Heading_BackColor As Color = Color.Transparent
    Public Shared Label_GroupBox_ForeColor As Color = Color.Black
    Public Shared Label_GroupBox_BackColor As Color = SystemColors.Control

    Public Shared Label_Download_ForeColor As Color = Color.Black
    Public Shared Label_Download_BackColor As Color = Color.WhiteSmoke

    Public Shared Label_MemLimit_ForeColor As Color = Color.FromArgb(64, 64, 64)
    Public Shared Label_MemLimit_BackColor As Color = Color.Transparent

    Public Shared Label_Res_MemLimit_ForeColor As Color = Color.FromArgb(64, 64, 64)
    Public Shared Label_Res_MemLimit_BackColor As Color = Color.WhiteSmoke

    Public Shared Label_MTM_ForeColor As Color = Color.WhiteSmoke
    Public Shared Label_MTM_BackColor As Color = Color.Transparent

    Public Shared Label_MWATCH_RES_ForeColor As Color = Color.Black
    Public Shared Label_MWATCH_RES_BackColor As Color = Color.LightSteelBlue
#End Region

#Region "Label Link(s)"

    Public Shared Link_ForeColor As Color = Color.WhiteSmoke
    Public Shared Link_BackColor As Color = Color.Transparent
    Public Shared Link_ActiveColor As Color = Color.Red
    ''' <summary>
    ''' Link_ForeColor is declared above, so this copies its value once when the class is
    ''' initialized. Reassigning Link_ForeColor later does not change this field.
    ''' </summary>
    Public Shared Link_LinkColor As Color = Link_ForeColor
    Public Shared Link_DisableLinkColor As Color = Color.FromArgb(23, 44, 60)
    Public Shared Link_VisitedLinkColor As Color = Color.FromArgb(128, 0, 128)


#End Region

#Region "GroupBox Section"

    Public Shared GroupBox_ForeColor As Color = SystemColors.ControlText
    Public Shared GroupBox_BackColor As Color = SystemColors.Control
#End Region

#Region "RadioButton"
    Public Shared RadioButton_GroupBox_ForeColor As Color = SystemColors.ControlText
    Public Shared RadioButton_GroupBox_BackColor As Color = SystemColors.Control
#End Region

#Region "Checkboxes"
    Public Shared ChkBox_GroupBox_ForeColor As Color = Color.Black
    Public Shared ChkBox_GroupBox_BackColor As Color = SystemColors.Control

#End Region


#Region "Buttons"
    Public Shared Reg_Button_ForeColor As Color = Color.Black
    Public Shared Reg_Button_BackColor As Color = SystemColors.Control

    Public Shared ActionBar_ForeColor As Color = Color.Black
    Public Shared ActionBar_BackColor As Color = Color.FromArgb(192, 127, 48)

    Public Shared ActionButton_ForeColor As Color = Color.WhiteSmoke
    Public Shared ActionButton_BackColor As Color = Color.Transparent

    Public Shared DownloadButton_ForeColor As Color = Color.Black
    Public Shared DownloadButton_BackColor As Color = Color.WhiteSmoke


#End Region

#Region "ReplyText"
    Public Shared ReplyText_ForeColor As Color = Color.Blue
    Public Shared ReplyText_BackColor As Color = Color.Ivory
#End Region

    ''' <summary>
    ''' This field is typed Object, so it holds a boxed Color. Readers must convert it back to Color
    ''' before using it as one.
    ''' </summary>
    Public Shared Download_PictureBox_BackColor As Object = Color.Gold

End Class
