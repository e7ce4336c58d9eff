''' <summary>The value of each asset, from broadcast 1716 (AssetViewArr; slot 0 is unused).</summary>
Public Class frmAssetView
    Inherits frmQR_Broadcast

    Public Sub New()
        MyBase.New("Asset View", "Asset Id|I", "Asset Code|S", "Asset Value|R")
    End Sub

    Protected Overrides Sub FillData()
        If Init.AssetViewArr Is Nothing Then Exit Sub
        For i As Integer = 1 To Init.AssetViewArr.GetLength(0) - 1
            With Init.AssetViewArr(i)
                AddRow(.AssetId, .AssetCode, .AssetValue / 100)
            End With
        Next
    End Sub
End Class
