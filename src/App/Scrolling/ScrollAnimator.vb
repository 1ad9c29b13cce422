' Slides one bitmap from the image assets to the right across a paint surface, with an x position
' built from elapsed milliseconds: a steady base term plus two extra terms that each grow only
' inside their own time window. Draw is called on each paint with the elapsed time, and it stops
' drawing once the position passes limit. Reset clears the pass so it can run again.
Namespace App.Scrolling
    Friend Partial Class ScrollAnimator
        Private interval As Single
        Private speed As Single
        Private leadFactor As Single
        Private widthFactor As Single
        Private startOffset As Single
        Private baseOffset As Single
        Private rampOffset As Single
        Private tailOffset As Single
        Private finished As Boolean

        Public Shared FrameCount As Long = 0

        Public Sub New(ByVal paperWidth As Single)
            Initialize(Me)
            interval = 150
            speed = 100
            leadFactor = 30
            widthFactor = paperWidth
            ' The start lies left of the surface by leadFactor times paperWidth; a paperWidth of
            ' 10 gives -300.
            startOffset = -1 * leadFactor * paperWidth

            baseOffset = 0
            rampOffset = 0
            tailOffset = 0

            finished = False
        End Sub

        Public Sub Draw(ByRef e As System.Windows.Forms.PaintEventArgs, ByRef elapsed As Single, ByVal start As Long, ByVal limit As Long, ByVal length As Long)
            ' With widthFactor 10 this window runs from 1500 to 2300 ms, where the offset reaches
            ' 160; after the window the last value holds.
            If widthFactor * interval <= elapsed And elapsed <= interval * 4 + 200 + widthFactor * interval Then
                rampOffset = (elapsed - widthFactor * interval) / 1000 * speed * 2
            End If

            ' With widthFactor 10 this window opens at 3200 ms and closes at 13700 ms.
            If interval * 4 + 1100 + widthFactor * interval <= elapsed And elapsed <= interval * 4 + 11000 + widthFactor * interval + interval * 4 Then
                tailOffset = (elapsed - (interval * 4 + 1100 + widthFactor * interval)) / 1000 * speed * 2
            End If

            ' speed is pixels per second, so a start of -300 at 2000 ms gives -100.
            baseOffset = startOffset + speed * (elapsed / 1000)

            If Not finished Then
                ' Any failure to load or draw the bitmap is swallowed and that frame simply shows
                ' nothing.
                Try
                    Dim ih As Integer = CType(Global.Resources.ImageAssets.GetBitmap45(), System.Drawing.Image).Height
                    Dim iw As Integer = CType(Global.Resources.ImageAssets.GetBitmap45(), System.Drawing.Image).Width
                    Dim units As GraphicsUnit = GraphicsUnit.Pixel

                    Dim x As Single = baseOffset + rampOffset + tailOffset
                    Dim y As Single = 0
                    ' Create rectangle for displaying image.
                    Dim destRect As New Rectangle(CInt(x), CInt(y), iw, ih)
                    ' Create rectangle for source image.
                    Dim srcRect As New Rectangle(0, 0, iw, ih)
                    ' Draw image to screen.
                    e.Graphics.DrawImage(CType(Global.Resources.ImageAssets.GetBitmap45(), System.Drawing.Image), destRect, srcRect, units)
                Catch ex As Exception

                End Try
            End If

            ' The finished flag makes the shared counter rise once per pass, not on every later
            ' paint.
            If baseOffset + rampOffset + tailOffset > limit Then
                If Not finished Then
                    finished = True
                    FrameCount = FrameCount + 1
                End If
            End If
        End Sub

        Public Sub Reset()
            finished = False
            rampOffset = 0
            baseOffset = 0
            tailOffset = 0
            ' FrameCount is Shared, so this zeroes the count for every instance.
            FrameCount = 0
        End Sub


        ''' <summary>
        ''' Start-up hook; the constructor sets every field itself.
        ''' </summary>
        Private Sub Initialize(ByVal animator As ScrollAnimator)
        End Sub

    End Class
End Namespace
