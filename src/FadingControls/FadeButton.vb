' A custom button that paints itself as an accent-coloured rounded frame with a two-band fill, a
' caption and three nested glow rings whose strength is animated. Mouse enter, leave, down and up,
' focus loss and resizing switch between two timers: tmrOn raises the glow and fade offset on each
' tick, and tmrOut lowers them. Both timers hand a state string to SetState. SetState and every
' property setter force a repaint. The Paint handler picks its fill from the current state string
' and the two animated values.
Namespace FadingControls
Class FadeButton

    Private _accentColor As Color = Color.FromArgb(0, 152, 255)
    Property AccentColor() As Color
        Get
            Return _accentColor
        End Get
        Set(ByVal value As Color)
            _accentColor = value
            ' Every setter repaints at once with Refresh, so a change shows without waiting for
            ' the next timer tick.
            Me.Refresh()
        End Set
    End Property

    Private _topAlpha As Integer = 192
    ''' <summary>
    ''' TopAlpha and BottomAlpha must stay at least 96, the largest fade offset, because Paint
    ''' subtracts the offset and Color.FromArgb rejects an alpha below 0.
    ''' </summary>
    Property TopAlpha() As Integer
        Get
            Return _topAlpha
        End Get
        Set(ByVal value As Integer)
            _topAlpha = value
            Me.Refresh()
        End Set
    End Property

    Private _bottomAlpha As Integer = 255
    Property BottomAlpha() As Integer
        Get
            Return _bottomAlpha
        End Get
        Set(ByVal value As Integer)
            _bottomAlpha = value
            Me.Refresh()
        End Set
    End Property

    Private _caption As String = Localization.AppResources.rbj(32778)
    Property Caption() As String
        Get
            Return _caption
        End Get
        Set(ByVal value As String)
            _caption = value
            Me.Refresh()
        End Set
    End Property

    Private _textColor As Color = Color.White
    Public Property TextColor As Color
        Get
            Return _textColor
        End Get
        Set(ByVal value As Color)

            _textColor = value
            Me.Refresh()
        End Set
    End Property

    Private _textAlpha As Integer = 255
    Public Property TextAlpha As Integer
        Get
            Return _textAlpha
        End Get
        Set(ByVal value As Integer)
            _textAlpha = value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Paint only compares _state against resource strings. The string MouseDown passes picks the
    ''' pressed look, and the one tmrOn passes picks the faded top band. Any other value, including
    ''' this initial one, draws the top band at full TopAlpha.
    ''' </summary>
    Private _state As String = Localization.AppResources.rbj(32790)

    ''' <summary>
    ''' _fadeOffset (0 to 96) is subtracted from the fill alphas, and _glowAlpha (0 to 255) drives
    ''' the glow rings. Only the timers and MouseDown change them.
    ''' </summary>
    Private _fadeOffset As Integer = 0
    Private _reserved As Integer = 0
    Private _glowAlpha As Integer = 0

    Private _isPressed As Boolean = False, _isMouseOver As Boolean = False

    Public Sub New()
        AppServices.AppBootstrap.rdt()
        InitializeButton(Me)
        InitializeComponent()
    End Sub

#Region "渐入效果"
    ''' <summary>
    ''' From rest, 16 ticks take the glow through 0, 16, …, 240, 256 and the offset from 0 to 96 in
    ''' steps of 6. The 17th tick clamps the glow back to 255 and stops the timer. That brief
    ''' overshoot to 256 is why Paint clamps before building colours.
    ''' </summary>
    Private Sub tmrOn_Tick(sender As Object, e As EventArgs) Handles tmrOn.Tick
        If Me._glowAlpha < 255 Then
            Me._glowAlpha += 16
        Else
            Me.tmrOn.Enabled = False
            Me._glowAlpha = 255
        End If

        If Me._fadeOffset < 96 Then
            Me._fadeOffset += 6
        Else
            Me.tmrOn.Enabled = False
            Me._fadeOffset = 96
        End If

        Me.SetState(Localization.AppResources.rbj(32854))
    End Sub
#End Region

#Region "渐出效果"
    ''' <summary>
    ''' From full, the glow goes 255, 239, …, 15 and snaps to 0 on the 16th tick. That is the same
    ''' tick on which the offset steps from 6 to 0, so one disable ends both.
    ''' </summary>
    Private Sub tmrOut_Tick(sender As Object, e As EventArgs) Handles tmrOut.Tick
        If Me._glowAlpha > 16 Then
            Me._glowAlpha -= 16
        Else
            Me.tmrOut.Enabled = False
            Me._glowAlpha = 0
        End If

        If Me._fadeOffset > 0 Then
            Me._fadeOffset -= 6
        Else
            Me.tmrOut.Enabled = False
            Me._fadeOffset = 0
        End If

        Me.SetState(Localization.AppResources.rbj(32868))
    End Sub
#End Region

    ''' <summary>
    ''' Builds a closed outline from quarter arcs of diameter r*2 at the four corners, clockwise
    ''' from the top left. AddArc joins each arc to the previous one with a straight edge, and
    ''' CloseFigure adds the left edge. The loop always runs case 0 first, so path is set before it
    ''' is used.
    ''' </summary>
    Function CreateRoundedPath(ByVal rect As Rectangle, ByVal r As Integer) As Drawing2D.GraphicsPath
        Dim path As Drawing2D.GraphicsPath

        For index As Integer = 0 To 3 Step 1
            Select Case index
                Case 0
                    path = New Drawing2D.GraphicsPath()
                    path.AddArc(rect.X, rect.Y, r * 2, r * 2, 180, 90)
                Case 1
                    path.AddArc(rect.X + rect.Width - r * 2, rect.Y, r * 2, r * 2, 270, 90)
                Case 2
                    path.AddArc(rect.X + rect.Width - r * 2, rect.Y + rect.Height - r * 2, r * 2, r * 2, 0, 90)
                Case 3
                    path.AddArc(rect.X, rect.Bottom - r * 2, r * 2, r * 2, 90, 90)
                    path.CloseFigure()
            End Select
        Next
        Return path
    End Function

    ''' <summary>
    ''' Refresh repaints synchronously, so each timer tick and each press shows its new state
    ''' straight away.
    ''' </summary>
    Public Sub SetState(ByVal str As String)
        Me._state = str
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Losing focus in the middle of a press clears the press and starts the fade-out. Without a
    ''' press, nothing changes.
    ''' </summary>
    Private Sub FadeButton_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LostFocus
        If Me._isPressed = False Then Exit Sub
        Me.tmrOn.Enabled = False
        Me.tmrOut.Enabled = True
        Me._isPressed = False
    End Sub

    Private Sub FadeButton_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MouseEnter
        Me._isMouseOver = True
        Me.tmrOn.Enabled = True
        Me.tmrOut.Enabled = False
    End Sub

    ''' <summary>
    ''' Also handles SizeChanged, so resizing fades the glow out too. While a press is held, the
    ''' glow stays full until MouseUp or focus loss.
    ''' </summary>
    Private Sub FadeButton_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SizeChanged, Me.MouseLeave
        Me._isMouseOver = False
        If Me._isPressed = True Then Exit Sub
        Me.tmrOn.Enabled = False
        Me.tmrOut.Enabled = True
    End Sub

    ''' <summary>
    ''' A left press skips the animation and sets both values straight to their maxima.
    ''' </summary>
    Private Sub FadeButton_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me._isPressed = True
            Me.tmrOn.Enabled = False
            Me._glowAlpha = 255
            Me._fadeOffset = 96
            Me.SetState(Localization.AppResources.rbj(32836))
        End If
    End Sub

    ''' <summary>
    ''' Releasing over the button restarts tmrOn, which on its next tick only clamps and stops,
    ''' since the values are already full. Releasing outside starts the fade-out.
    ''' </summary>
    Private Sub FadeButton_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseUp
        Me._isPressed = False
        If Me._isMouseOver = True Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Me.tmrOn.Enabled = True
                Me.tmrOut.Enabled = False
            End If
        Else
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Me.tmrOn.Enabled = False
                Me.tmrOut.Enabled = True
            End If
        End If
    End Sub

    Private Sub FadeButton_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        ' Everything is drawn onto an off-screen bitmap first and copied to the screen in one
        ' call, so the frame and fills never show half drawn.
        Dim bufferBitmap As New Bitmap(Me.Width, Me.Height)
        Dim bufferGraphics As Graphics = Graphics.FromImage(bufferBitmap)
        bufferGraphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality

        Dim outerRect As New Rectangle(0, 0, Me.Width - 1, Me.Height - 1)
        ' With Height 30, the top band is Int(12) = 12 rows (y 1 to 12). The bottom band starts at
        ' y 12 with height 16 and ends at y 27, like innerRect, so the two bands overlap by one
        ' row.
        Dim topRect As New Rectangle(1, 1, Me.Width - 3, CInt(Int(Me.Height / 5 * 2)))
        Dim bottomRect As New Rectangle(1, topRect.Bottom - 1, Me.Width - 3, Me.Height - topRect.Height - 2)
        Dim innerRect As New Rectangle(1, 1, Me.Width - 3, Me.Height - 3)
        Dim borderPen As New Pen(Me._accentColor)
        Dim backBrush As New SolidBrush(Color.White)
        Dim borderPath As Drawing2D.GraphicsPath = Me.CreateRoundedPath(outerRect, 3)
        bufferGraphics.DrawPath(borderPen, borderPath)
        ' The white base fills the area inside the border, so the translucent bands blend over
        ' white rather than over the transparent bitmap.
        bufferGraphics.FillRectangle(backBrush, innerRect)

        ' The text box starts one pixel up and left. The pressed branch shifts it back by (1,1),
        ' so the caption appears to sink while pressed.
        Dim textRect As New Rectangle(-1, -1, Me.Width, Me.Height)
        Dim textFormat As New StringFormat()
        textFormat.Alignment = StringAlignment.Center
        textFormat.LineAlignment = StringAlignment.Center
        Dim textPath As New Drawing2D.GraphicsPath()
        Dim textBrush As New SolidBrush(Color.FromArgb(Me._textAlpha, Me._textColor))

        Dim gradientBrush As Drawing2D.LinearGradientBrush
        Dim bottomBrush As SolidBrush
        If Me._state = Localization.AppResources.rbj(32836) Then
            Dim pressedBrush As New SolidBrush(Color.Silver)
            bufferGraphics.FillRectangle(pressedBrush, innerRect)
            pressedBrush.Dispose()
            ' With the defaults and a full press, the top gradient ends at alpha 192-96=96 and the
            ' bottom band uses 255-96=159, both lighter than at rest.
            gradientBrush = New Drawing2D.LinearGradientBrush(topRect, Color.White, Color.FromArgb(Me._topAlpha - Me._fadeOffset, Me._accentColor), Drawing2D.LinearGradientMode.Vertical)
            bufferGraphics.FillRectangle(gradientBrush, topRect)
            bottomBrush = New SolidBrush(Color.FromArgb(Me._bottomAlpha - Me._fadeOffset, Me._accentColor))
            bufferGraphics.FillRectangle(bottomBrush, bottomRect)
            textRect.Offset(1, 1)
        ElseIf Me._state = Localization.AppResources.rbj(32854) Then
            gradientBrush = New Drawing2D.LinearGradientBrush(topRect, Color.White, Color.FromArgb(Me._topAlpha - Me._fadeOffset, Me._accentColor), Drawing2D.LinearGradientMode.Vertical)
            bufferGraphics.FillRectangle(gradientBrush, topRect)
            bottomBrush = New SolidBrush(Color.FromArgb(Me._bottomAlpha - Me._fadeOffset, Me._accentColor))
            bufferGraphics.FillRectangle(bottomBrush, bottomRect)
            textRect.Offset(0, 0)
        Else
            ' This branch ignores the offset for the top gradient but still subtracts it for the
            ' bottom band. During a fade-out, the bottom band therefore regains full BottomAlpha
            ' as the offset drops to 0.
            gradientBrush = New Drawing2D.LinearGradientBrush(topRect, Color.White, Color.FromArgb(Me._topAlpha, Me._accentColor), Drawing2D.LinearGradientMode.Vertical)
            bufferGraphics.FillRectangle(gradientBrush, topRect)
            bottomBrush = New SolidBrush(Color.FromArgb(Me._bottomAlpha - Me._fadeOffset, Me._accentColor))
            bufferGraphics.FillRectangle(bottomBrush, bottomRect)
            textRect.Offset(0, 0)
        End If

        ' Clamps the 256 that tmrOn can leave behind for one tick.
        If Me._glowAlpha >= 256 Then
            Me._glowAlpha = 255
        End If

        Dim alpha As Integer = Me._glowAlpha
        If alpha < 0 Then
            alpha = 0
        End If
        Dim outerGlowRect As New Rectangle(0, 0, Me.Width - 1, Me.Height - 1)
        Dim outerGlowPen As New Pen(Color.FromArgb(alpha, Me._accentColor))
        Dim outerGlowPath As Drawing2D.GraphicsPath = Me.CreateRoundedPath(outerGlowRect, 3)
        bufferGraphics.DrawPath(outerGlowPen, outerGlowPath)

        ' Each inner ring lights only after the glow passes a threshold. At glow 255 the three
        ' rings get alphas 255, 159 and 95, and at glow 128 they get 128, 32 and 0, so the glow
        ' grows from the outside in.
        alpha = Me._glowAlpha
        If alpha < 96 Then
            alpha = 96
        End If
        Dim middleGlowRect As New Rectangle(1, 1, Me.Width - 3, Me.Height - 3)
        Dim middleGlowPen As New Pen(Color.FromArgb(alpha - 96, Me._accentColor))
        Dim middleGlowPath As Drawing2D.GraphicsPath = Me.CreateRoundedPath(middleGlowRect, 2)
        bufferGraphics.DrawPath(middleGlowPen, middleGlowPath)

        alpha = Me._glowAlpha
        If alpha < 160 Then
            alpha = 160
        End If
        Dim innerGlowRect As New Rectangle(2, 2, Me.Width - 5, Me.Height - 5)
        Dim innerGlowPen As New Pen(Color.FromArgb(alpha - 160, Me._accentColor))
        Dim innerGlowPath As Drawing2D.GraphicsPath = Me.CreateRoundedPath(innerGlowRect, 1)
        bufferGraphics.DrawPath(innerGlowPen, innerGlowPath)

        ' The caption is drawn as a filled path in the control's font, centred in textRect.
        ' CInt(Font.Style) passes the style flags as the integer that AddString expects.
        textPath.AddString(Me._caption, Me.Font.FontFamily, CInt(Me.Font.Style), Me.Font.Size, textRect, textFormat)
        bufferGraphics.FillPath(textBrush, textPath)

        Dim screenGraphics As Graphics = e.Graphics
        screenGraphics.DrawImage(bufferBitmap, 0, 0)
        ' The timers repaint many times a second, so everything this paint created is released
        ' here; the screen Graphics belongs to the caller.
        For Each item As IDisposable In New IDisposable() {borderPen, backBrush, borderPath, textFormat, textPath, textBrush, gradientBrush, bottomBrush,
                                                            outerGlowPen, outerGlowPath, middleGlowPen, middleGlowPath, innerGlowPen, innerGlowPath, bufferGraphics, bufferBitmap}
            item.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Start-up hook; the designer part and the fields set everything the button needs.
    ''' </summary>
    Private Sub InitializeButton(ByVal button As FadeButton)
    End Sub
End Class
End Namespace
