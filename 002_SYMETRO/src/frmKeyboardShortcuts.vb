''' <summary>The shortcut keys of the main window's menus.</summary>
Public Class frmKeyboardShortcuts
    Inherits frmQR_Base

    Public Sub New()
        MyBase.New("Keyboard Shortcuts", "Menu|S", "Item|S", "Shortcut|S")
    End Sub

    Protected Overrides Sub FillData()
        ' Ampersands marking access keys are stripped, so "&File" is listed as "File".
        For Each MenuItem As ToolStripMenuItem In Start.MenuStrip1.Items
            AddShortcuts(MenuItem.Text.Replace("&", ""), MenuItem)
        Next
    End Sub

    Private Sub AddShortcuts(ByVal MenuName As String, ByVal MenuItem As ToolStripMenuItem)
        For Each SubItem As ToolStripItem In MenuItem.DropDownItems
            ' Separators and items that are not Available are skipped, along with their sub-items.
            If TypeOf SubItem Is ToolStripMenuItem AndAlso SubItem.Available Then
                With CType(SubItem, ToolStripMenuItem)
                    If .ShortcutKeys <> Keys.None Then AddRow(MenuName, .Text.Replace("&", ""), New KeysConverter().ConvertToString(.ShortcutKeys))
                    ' Recurses into each sub-menu while keeping the top-level name, so nested
                    ' items are listed under their top menu.
                    AddShortcuts(MenuName, CType(SubItem, ToolStripMenuItem))
                End With
            End If
        Next
    End Sub
End Class
