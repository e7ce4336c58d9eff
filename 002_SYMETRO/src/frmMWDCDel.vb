''' <summary>
''' Form for deleting a saved market watch layout other than "IIBX Default". On load, SetMWNames
''' fills the combo from the stored settings. The query button asks for confirmation and deletes the
''' chosen entry. If that entry held the default flag, the flag moves to "IIBX Default". The button
''' then closes open frmMarketwatchDC windows showing the layout, rebuilds the Start form's dropdown
''' and refills the combo.
''' </summary>
Public Class frmMWDCDel

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmMWDel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetMWNames()
    End Sub

    ''' <summary>
    ''' Skipping "IIBX Default" means it can never be picked here. With nothing listed, the
    ''' selection is set to -1, so btnQuery_Click exits at once.
    ''' </summary>
    Public Function SetMWNames()
        Dim mwConfig As New Utility.MWDCClass
        Dim mw As New Utility.MarketWatchDCSettings

        mw.ReadSettings()
        cmbMWName.Items.Clear()

        Dim cntr As Integer
        For cntr = 0 To mw.MWDCDet.Count - 1
            mwConfig = mw.MWDCDet.Item(cntr)
            If mwConfig.Name <> "IIBX Default" Then
                cmbMWName.Items.Add(mwConfig.Name)
            End If
        Next

        If cmbMWName.Items.Count > 0 Then
            cmbMWName.SelectedIndex = 0
        Else
            cmbMWName.Text = ""
            cmbMWName.SelectedIndex = -1
        End If

    End Function

    Private Sub btnQuery_Click(sender As Object, e As EventArgs) Handles btnQuery.Click
        Dim sName As String
        Dim mwConfig As New Utility.MWDCClass
        Dim mw As New Utility.MarketWatchDCSettings

        mw.ReadSettings()

        If cmbMWName.SelectedIndex = -1 Then Exit Sub

        sName = cmbMWName.SelectedItem.ToString

        If MsgBox("You are deleting " & sName & " Market Watch" & vbNewLine & "Are you Sure?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical) = MsgBoxResult.No Then
            Exit Sub
        End If
        mwConfig = mw.GetElementByName(sName)
        ' The flag is read before DeleElement, so it is still known once the entry is gone.
        Dim is_def As Boolean = IIf(mwConfig.IS_DEFAULT = "Y", True, False)
        mw.DeleElement(mwConfig)

        If is_def = True Then
            mwConfig = mw.GetElementByName("IIBX Default")
            mwConfig.IS_DEFAULT = "Y"
            mw.SetElement(mwConfig)
        End If

        Dim ItemIdx As Integer
        Dim cntr As Integer

        ' Child windows are matched by type name, and the layout name is taken from each window's
        ' title.
        For Each frm As Form In Start.MdiChildren
            If frm.GetType.ToString = "SYMETRO.frmMarketwatchDC" Then
                Dim t As String = frm.Text
                ' Titles are assumed to carry an 18-character prefix and a 2-character suffix
                ' around the layout name. A title shorter than 20 characters gives Right or Left a
                ' negative length, which throws.
                Dim new_text As String = Trim(Microsoft.VisualBasic.Right(t, Len(t) - 18))
                Dim last_text As String = Trim(Microsoft.VisualBasic.Left(new_text, Len(new_text) - 2))
                If last_text = sName Then
                    frm.Close()
                End If

            End If
        Next

        Dim mi As ToolStripMenuItem

        ' The last four dropdown items are kept. With 9 items, indexes 4 down to 0 are disposed,
        ' which leaves 4. Walking backwards keeps the lower indexes valid as items go.
        For ItemIdx = Start.ToolStripDropDownButtonDC.DropDownItems.Count - 5 To 0 Step -1
            mi = Start.ToolStripDropDownButtonDC.DropDownItems.Item(ItemIdx)
            mi.Dispose()
        Next

        ' Names are reinserted at positions 0 to n-1, in settings order, ahead of the four kept
        ' items.
        For cntr = 0 To mw.MWDCDet.Count - 1
            With Start
                .ToolStripDropDownButtonDC.DropDownItems.Insert(cntr, New ToolStripMenuItem(Trim(CType(mw.MWDCDet.Item(cntr), Utility.MWDCClass).Name)))

            End With
            If CType(mw.MWDCDet.Item(cntr), Utility.MWDCClass).IS_DEFAULT = "Y" Then
                Dim cmi As ToolStripMenuItem
                Dim tFont As Font

                With Start
                    ' The default entry is found by comparing its trimmed name with each rebuilt
                    ' item's text, and then it is bolded.
                    For ItemIdx = 0 To .ToolStripDropDownButtonDC.DropDownItems.Count - 5

                        cmi = .ToolStripDropDownButtonDC.DropDownItems.Item(ItemIdx)
                        If Trim(CType(mw.MWDCDet.Item(cntr), Utility.MWDCClass).Name) = cmi.Text Then
                            tFont = New Font(cmi.Font.FontFamily, cmi.Font.Size, FontStyle.Bold, GraphicsUnit.Point)
                            .ToolStripDropDownButtonDC.DropDownItems.Item(ItemIdx).Font = tFont
                        End If
                    Next
                End With
            End If
        Next

        SetMWNames()
    End Sub

End Class
