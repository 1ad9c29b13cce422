' Draws a splitter bar with a gradient background and a row of small dots, laid out along or
' across the bar depending on which side it is docked to. The constructor sets colours, dot count,
' angle and a 4 by 100 size. It then hooks dock, system-colour and resize events so the cursor and
' painting follow later changes. Property setters and the resize handler only invalidate; all
' drawing happens in OnPaintBackground, which reads the current Dock and properties on each paint.
' The shared helpers each wrap one framework call and DirectCast their Object arguments, so a
' wrong type throws InvalidCastException.
Imports System.ComponentModel

Namespace App.Splitters
<Description("3D Splitter")> _
<System.Drawing.ToolboxBitmap(GetType(Splitter))> _
<ToolboxItem(True)> _
Partial Friend Class DottedSplitter
    Inherits Splitter
    Public Sub New()
        MyBase.New()
        RefreshExternalState()
        ' Styles go on before the size is set, so the first layout already uses user painting with
        ' double buffering.
        ApplyControlStyles(Me)
        Me._lightColor = GetLightSeparatorColor()
        Me._darkColor = GetDarkSeparatorColor()
        ' The outline defaults to transparent, so the drawn border is invisible until OutlineColor
        ' is set.
        Me._outlineColor = GetTransparentColor()
        Me._dotCount = 5
        Me._paintAngle = 90.0F
        ' Set before the event handlers are attached, so this size change does not reach
        ' HandleResize.
        SetSize(Me, New Size(4, 100))
        ' Picks the initial cursor from whatever dock style the base splitter starts with.
        Me.UpdateCursor()
        SubscribeDockChanged(Me, New EventHandler(AddressOf Me.HandleDockChanged))
        SubscribeSystemColorsChanged(Me, New EventHandler(AddressOf Me.HandleSystemColorsChanged))
        SubscribeResize(Me, New EventHandler(AddressOf Me.HandleResize))
    End Sub

    Private _lightColor As System.Drawing.Color
    <Browsable(True), Description("Splitter için açık renk"), Category("PRIRONOR Kontrol"), DefaultValue(GetType(Color), "ProfessionalColors.SeparatorLight")> _
    Public Property LightColor As System.Drawing.Color
        Get
            Return Me._lightColor
        End Get
        Set(value As System.Drawing.Color)
            Me._lightColor = value
            InvalidateControl(Me)
        End Set
    End Property

    Private _darkColor As System.Drawing.Color
    <Browsable(True), Description("Splitter için koyu renk"), Category("PRIRONOR Kontrol"), DefaultValue(GetType(Color), "ProfessionalColors.SeparatorDark")> _
    Public Property DarkColor As System.Drawing.Color
        Get
            Return Me._darkColor
        End Get
        Set(value As System.Drawing.Color)
            Me._darkColor = value
            InvalidateControl(Me)
        End Set
    End Property

    Private _outlineColor As System.Drawing.Color
    <Browsable(True), Description("Splitter dış çizgi rengi"), Category("PRIRONOR Kontrol"), DefaultValue(GetType(Color), "ProfessionalColors.SeparatorDark")> _
    Public Property OutlineColor As System.Drawing.Color
        Get
            Return Me._outlineColor
        End Get
        Set(value As System.Drawing.Color)
            Me._outlineColor = value
            InvalidateControl(Me)
        End Set
    End Property

    Private _dotCount As Integer
    <Browsable(True), Description("Splitter içerisindeki nokta sayısı"), Category("PRIRONOR Kontrol"), DefaultValue(5)> _
    Public Property DotCount As Integer
        Get
            Return Me._dotCount
        End Get
        Set(value As Integer)
            ' No range check: zero or a negative value makes the paint loop run no times, so no
            ' dots are drawn.
            Me._dotCount = value
            InvalidateControl(Me)
        End Set
    End Property

    Private _paintAngle As Single
    <Browsable(True), Description("Splitter boyama açısı"), Category("PRIRONOR Kontrol")> _
    Public Property PaintAngle As Single
        Get
            Return Me._paintAngle
        End Get
        Set(value As Single)
            ' Passed straight to LinearGradientBrush as degrees clockwise from the x-axis; the
            ' default of 90 fades from light at the top to dark at the bottom.
            Me._paintAngle = value
            InvalidateControl(Me)
        End Set
    End Property

    Private Sub UpdateCursor()
        ' Left or Right docking resizes horizontally and gets the east-west cursor, Top or Bottom
        ' gets north-south, and Fill or None falls back to the default arrow.
        If Me.Dock = DockStyle.Left OrElse Me.Dock = DockStyle.Right Then
            SetCursor(Me, GetSizeWECursor())
        ElseIf Me.Dock = DockStyle.Top OrElse Me.Dock = DockStyle.Bottom Then
            SetCursor(Me, GetSizeNSCursor())
        Else
            SetCursor(Me, GetDefaultCursor())
        End If
    End Sub

    Private Sub HandleDockChanged()
        Call Me.UpdateCursor()
    End Sub

    Private Sub HandleSystemColorsChanged()
        ' Overwrites any colours set through the properties with the current theme colours,
        ' leaving OutlineColor unchanged; each setter invalidates, so two repaints are requested.
        Me.DarkColor = GetDarkSeparatorColor()
        Me.LightColor = GetLightSeparatorColor()
    End Sub

    Private Sub HandleResize(ByVal sender As Object, ByVal e As EventArgs)
        ' Forces a repaint so the dots are re-centred for the new size.
        Call InvalidateControl(Me)
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Call MyBase.OnPaintBackground(e)
        Dim oClientRect As Rectangle = GetClientRectangle(Me)
        ' LinearGradientBrush rejects an empty rectangle, and no dots would fit anyway, so a
        ' collapsed splitter gets only the base background.
        If oClientRect.Width <= 0 OrElse oClientRect.Height <= 0 Then
            Return
        End If
        ' Created once per paint and released at the end, after both dock branches have used them.
        Dim oDarkBrush As Brush = New SolidBrush(Me.DarkColor)
        Dim oLightBrush As Brush = New SolidBrush(Me.LightColor)
        ' Vertical bar: dots stack downward 5 px apart. At 4x100 with 5 dots, nTop = Round((100 -
        ' 25) / 2) = 38 and nLeft = Round(4 / 2) = 2, giving dots at y 38, 43, 48, 53 and 58.
        If Me.Dock = DockStyle.Left OrElse Me.Dock = DockStyle.Right Then
            Using oBackBrush As Brush = New System.Drawing.Drawing2D.LinearGradientBrush(oClientRect, Me.LightColor, Me.DarkColor, Me.PaintAngle)
                FillRectangleWithBrush(GetGraphics(e), oBackBrush, oClientRect)
            End Using
            Dim nPointStep As Integer = 5
            Dim nPointSize As Integer = 2
            Dim nTop As Integer = CInt(RoundValue((oClientRect.Height - Me.DotCount * nPointStep) / 2))
            Dim nLeft As Integer = CInt(RoundValue(GetWidth(Me) / 2))
            Dim nTimes As Integer = Me.DotCount - 1
            For nCount As Integer = 0 To nTimes
                ' Each dot is three overlapping 2x2 squares: dark at the origin, light one pixel
                ' down and right, then gray one pixel right. The gray square is painted last, so
                ' it covers the dark square's right column and the light square's top row where
                ' they meet.
                FillRect(GetGraphics(e), oDarkBrush, nLeft, nTop, nPointSize, nPointSize)
                FillRect(GetGraphics(e), oLightBrush, nLeft + 1, nTop + 1, nPointSize, nPointSize)
                FillRect(GetGraphics(e), GetGrayTextBrush(), nLeft + 1, nTop, nPointSize, nPointSize)
                nTop = nTop + nPointStep
            Next
        ElseIf Me.Dock = DockStyle.Bottom OrElse Me.Dock = DockStyle.Top Then
            Using oBackBrush As Brush = New System.Drawing.Drawing2D.LinearGradientBrush(oClientRect, Me.LightColor, Me.DarkColor, Me.PaintAngle)
                FillRectangleWithBrush(GetGraphics(e), oBackBrush, oClientRect)
            End Using
            Dim nPointStep As Integer = 4
            Dim nPointSize As Integer = 2
            Dim nLeft As Integer = CInt(RoundValue((oClientRect.Width - Me.DotCount * nPointStep) / 2))
            Dim nTop As Integer = CInt(RoundValue((oClientRect.Height - 1) / 2))
            Dim nTimes As Integer = Me.DotCount - 1
            For nCount As Integer = 0 To nTimes
                FillRect(GetGraphics(e), oDarkBrush, nLeft, nTop, nPointSize, nPointSize)
                FillRect(GetGraphics(e), oLightBrush, nLeft + 1, nTop + 1, nPointSize, nPointSize)
                FillRect(GetGraphics(e), GetGrayTextBrush(), nLeft + 1, nTop, nPointSize, nPointSize)
                nLeft = nLeft + nPointStep
            Next
        End If
        ' Fill and None skip both branches, leaving only the base background and this outline.
        ' Width and height are reduced by one because DrawRectangle covers one pixel more than the
        ' size it is given.
        DrawOutline(GetGraphics(e), New Pen(Me.OutlineColor), New Rectangle(0, 0, GetWidth(Me) - 1, GetHeight(Me) - 1))
        ' Releases the two solid brushes made at the top of the method; the gradient brushes were
        ' already released by their Using blocks.
        If TypeOf (oDarkBrush) Is IDisposable Then
            DisposeBrush(oDarkBrush)
        End If
        If TypeOf (oLightBrush) Is IDisposable Then
            DisposeBrush(oLightBrush)
        End If
    End Sub

    Friend Shared Sub InvalidateControl(ByVal control As Object)
        ' Only queues a repaint; the drawing itself happens later in OnPaintBackground.
        DirectCast(control, Control).Invalidate()
    End Sub

    Friend Shared Sub RefreshExternalState()
        AppServices.AppBootstrap.rdt()
    End Sub

    Friend Shared Function GetLightSeparatorColor() As Color
        ' Read at call time, so the result follows the current system theme, which
        ' HandleSystemColorsChanged relies on when it reapplies the colours.
        Return System.Windows.Forms.ProfessionalColors.SeparatorLight
    End Function

    Friend Shared Function GetDarkSeparatorColor() As Color
        Return System.Windows.Forms.ProfessionalColors.SeparatorDark
    End Function

    Friend Shared Function GetTransparentColor() As Color
        Return System.Drawing.Color.Transparent
    End Function

    Friend Shared Sub SetSize(ByVal control As Object, ByVal value As Size)
        DirectCast(control, Control).Size = value
    End Sub

    Friend Shared Sub SubscribeDockChanged(ByVal control As Object, ByVal handler As Object)
        AddHandler DirectCast(control, Control).DockChanged, DirectCast(handler, EventHandler)
    End Sub

    Friend Shared Sub SubscribeSystemColorsChanged(ByVal control As Object, ByVal handler As Object)
        AddHandler DirectCast(control, Control).SystemColorsChanged, DirectCast(handler, EventHandler)
    End Sub

    Friend Shared Sub SubscribeResize(ByVal control As Object, ByVal handler As Object)
        AddHandler DirectCast(control, Control).Resize, DirectCast(handler, EventHandler)
    End Sub

    Friend Shared Function GetDock(ByVal splitter As Object) As System.Windows.Forms.DockStyle
        Return DirectCast(splitter, Splitter).Dock
    End Function

    Friend Shared Function GetSizeWECursor() As Object
        Return System.Windows.Forms.Cursors.SizeWE
    End Function

    Friend Shared Sub SetCursor(ByVal control As Object, ByVal value As Object)
        DirectCast(control, Control).Cursor = DirectCast(value, System.Windows.Forms.Cursor)
    End Sub

    Friend Shared Function GetSizeNSCursor() As Object
        Return System.Windows.Forms.Cursors.SizeNS
    End Function

    Friend Shared Function GetDefaultCursor() As Object
        Return System.Windows.Forms.Cursors.Default
    End Function

    Friend Shared Function GetClientRectangle(ByVal control As Object) As Rectangle
        Return DirectCast(control, Control).ClientRectangle
    End Function

    Friend Shared Function GetGraphics(ByVal args As Object) As Object
        Return DirectCast(args, PaintEventArgs).Graphics
    End Function

    Friend Shared Sub FillRectangleWithBrush(ByVal graphics As Object, ByVal brush As Object, ByVal rect As Rectangle)
        DirectCast(graphics, System.Drawing.Graphics).FillRectangle(DirectCast(brush, System.Drawing.Brush), rect)
    End Sub

    Friend Shared Sub DisposeObject(ByVal value As Object)
        DirectCast(value, IDisposable).Dispose()
    End Sub

    Friend Shared Function RoundValue(ByVal value As Double) As Double
        ' Uses the default midpoint rule, which rounds halves to the nearest even number: 37.5
        ' becomes 38, 36.5 becomes 36 and 1.5 becomes 2.
        Return Math.Round(value)
    End Function

    Friend Shared Function GetWidth(ByVal control As Object) As Integer
        Return DirectCast(control, Control).Width
    End Function

    Friend Shared Sub FillRect(ByVal graphics As Object, ByVal brush As Object, ByVal x As Integer, ByVal y As Integer, ByVal rectWidth As Integer, ByVal rectHeight As Integer)
        DirectCast(graphics, System.Drawing.Graphics).FillRectangle(DirectCast(brush, System.Drawing.Brush), x, y, rectWidth, rectHeight)
    End Sub

    Friend Shared Function GetGrayTextBrush() As Object
        ' A shared system brush owned by the framework; unlike the two solid brushes, the paint
        ' method does not dispose it.
        Return System.Drawing.SystemBrushes.GrayText
    End Function

    Friend Shared Function GetHeight(ByVal control As Object) As Integer
        Return DirectCast(control, Control).Height
    End Function

    Friend Shared Sub DrawOutline(ByVal graphics As Object, ByVal pen As Object, ByVal rect As Rectangle)
        DirectCast(graphics, System.Drawing.Graphics).DrawRectangle(DirectCast(pen, System.Drawing.Pen), rect)
    End Sub

    Friend Shared Sub DisposeBrush(ByVal brush As Object)
        DirectCast(brush, System.Drawing.Brush).Dispose()
    End Sub

    ''' <summary>
    ''' The splitter paints itself in OnPaintBackground, double-buffered and again on every resize.
    ''' </summary>
    Friend Shared Sub ApplyControlStyles(ByVal control As Object)
        ' SetStyle is protected, so the argument must be cast to DottedSplitter for this shared
        ' method to reach it.
        DirectCast(control, DottedSplitter).SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or _
            ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    End Sub
End Class
End Namespace
