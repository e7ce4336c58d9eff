' Paints a spreadsheet selection area as a translucent blue fill, using a gradient brush built
' over the selection rectangle.
Imports FarPoint.Win.Spread

Public Class PathGradientSelectionRenderer : Implements ISelectionRenderer

    Public Sub PaintSelection(ByVal g As System.Drawing.Graphics, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer) Implements ISelectionRenderer.PaintSelection
        ' Zero or negative sizes draw nothing.
        If width > 0 And height > 0 Then
            Dim path As New System.Drawing.Drawing2D.GraphicsPath
            Dim rect As New Rectangle(x, y, width, height)
            path.AddRectangle(rect)
            ' The four corners of the rectangle path form the brush boundary.
            Dim pst As System.Drawing.PointF() = path.PathPoints
            Dim pgb As New System.Drawing.Drawing2D.PathGradientBrush(pst)
            ' The center and surround share one color at alpha 100, so the fill is uniform.
            pgb.CenterColor = Color.FromArgb(100, 0, 0, 255)
            Dim clr As Color() = {Color.FromArgb(100, 0, 0, 255)}
            pgb.SurroundColors = clr
            g.FillRectangle(pgb, x, y, width, height)
            pgb.Dispose()
            path.Dispose()
        End If
    End Sub
End Class
