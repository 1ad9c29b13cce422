Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Namespace Rendering
    Friend NotInheritable Class NineSliceRenderer
        ''' <summary>
        ''' Draws frame index (1-based) of an image made of count frames side by side into dest,
        ''' nine-slice: the corners keep their size, the borders of widths margins.Left, .Top, .Right
        ''' and .Bottom stretch along one side, the middle stretches both ways.
        ''' </summary>
        Public Shared Sub DrawNineSlice(ByVal g As Graphics, ByVal image As Image, ByVal dest As Rectangle, ByVal margins As Rectangle, ByVal index As Integer, ByVal count As Integer)
            Dim frameWidth As Integer = image.Width \ count
            Dim frameLeft As Integer = (index - 1) * frameWidth
            Dim srcX As Integer() = {frameLeft, frameLeft + margins.Left, frameLeft + frameWidth - margins.Right, frameLeft + frameWidth}
            Dim srcY As Integer() = {0, margins.Top, image.Height - margins.Bottom, image.Height}
            Dim dstX As Integer() = {dest.Left, dest.Left + margins.Left, dest.Right - margins.Right, dest.Right}
            Dim dstY As Integer() = {dest.Top, dest.Top + margins.Top, dest.Bottom - margins.Bottom, dest.Bottom}
            Using attributes As New ImageAttributes()
                ' Keeps the stretched edges from blending with the transparent outside of the image.
                attributes.SetWrapMode(WrapMode.TileFlipXY)
                For row As Integer = 0 To 2
                    For col As Integer = 0 To 2
                        Dim target As Rectangle = Rectangle.FromLTRB(dstX(col), dstY(row), dstX(col + 1), dstY(row + 1))
                        Dim srcWidth As Integer = srcX(col + 1) - srcX(col)
                        Dim srcHeight As Integer = srcY(row + 1) - srcY(row)
                        If target.Width > 0 AndAlso target.Height > 0 AndAlso srcWidth > 0 AndAlso srcHeight > 0 Then
                            g.DrawImage(image, target, srcX(col), srcY(row), srcWidth, srcHeight, GraphicsUnit.Pixel, attributes)
                        End If
                    Next
                Next
            End Using
        End Sub
    End Class
End Namespace
