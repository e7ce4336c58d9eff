Imports FarPoint.Win.Spread
Imports System.Drawing
Imports System.Drawing.Drawing2D


Public Class PathGradientSelectionRenderer_130816
    Implements ISelectionRenderer

    Public Sub PaintSelection(ByVal g As Drawing.Graphics, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer) Implements FarPoint.Win.Spread.ISelectionRenderer.PaintSelection
        ' Zero or negative size paints nothing, so the brush is never built from an empty
        ' rectangle.
        If width > 0 And height > 0 Then

            Dim path As New GraphicsPath
            'Create the path for the GraphicsPath object. In this case a rectangle.
            Dim r As New Rectangle(x, y, width, height)
            path.AddRectangle(r)
            'Create the PathGradientBrush object from the points array
            Dim pts As PointF() = path.PathPoints
            Dim pthBrush As New Drawing2D.PathGradientBrush(pts)
            ' Set the color at the center of the path to blue.
            pthBrush.CenterColor = Color.FromArgb(100, 0, 0, 255)

            ' Set the color along the edge of the path to blue.
            Dim colors() As Color = {Color.FromArgb(100, 0, 0, 255)}
            ' Center and edge share one color, so the fill is an even tint. Alpha 100 of 255 keeps
            ' the cell text visible underneath.
            pthBrush.SurroundColors = colors

            'Do the fillpath
            g.FillRectangle(pthBrush, x, y, width, height)
            pthBrush.Dispose()
            path.Dispose()

        End If
    End Sub

End Class
