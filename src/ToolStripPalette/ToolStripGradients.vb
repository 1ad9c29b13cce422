' Builds a vertical gradient brush, samples it into a one-pixel-wide bitmap, and reuses the
' sampled colors as a four-stop ColorBlend that reshapes the brush.
Imports System.Drawing.Drawing2D

Namespace ToolStripPalette
Module ToolStripGradients
    Sub New()
    End Sub
    Friend Function CreateGradientBrush(bounds As Rectangle, startColor As Color, endColor As Color) As LinearGradientBrush
        Dim brush As LinearGradientBrush
        Dim sample As Bitmap
        Dim canvas As Graphics
        Dim blend As ColorBlend
        brush = New LinearGradientBrush(bounds, startColor, endColor, LinearGradientMode.Vertical)
        ' A zero-height rectangle throws here or in the brush constructor.
        sample = New Bitmap(1, bounds.Height)
        canvas = Graphics.FromImage(sample)
        ' The gradient starts at bounds.Y, so the canvas is shifted to sample it from there.
        canvas.TranslateTransform(0, -bounds.Y)
        canvas.FillRectangle(brush, New Rectangle(0, bounds.Y, 1, bounds.Height))
        ' For a height of 30, rows 0, 10 and 29 are read. The blend fades from row 0 to row 10
        ' over the first 33.5%, jumps to row 29, then fades back to row 10.
        blend = New ColorBlend(4)
        blend.Colors(0) = sample.GetPixel(0, 0)
        blend.Colors(1) = sample.GetPixel(0, CInt(sample.Height / 3))
        blend.Colors(2) = sample.GetPixel(0, sample.Height - 1)
        blend.Colors(3) = sample.GetPixel(0, CInt(sample.Height / 3))
        blend.Positions(0) = 0.0F
        blend.Positions(1) = 0.335F
        blend.Positions(2) = 0.335F
        blend.Positions(3) = 1.0F
        brush.InterpolationColors = blend
        canvas.Dispose()
        sample.Dispose()
        ' The canvas and bitmap are released above, but the caller owns and must dispose the
        ' brush.
        Return brush
    End Function
    Friend DefaultInstance As Object = New RenderColors()
End Module
End Namespace
