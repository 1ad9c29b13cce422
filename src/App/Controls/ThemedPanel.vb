' A WinForms panel that paints a small glyph in ForeColor, centred in its bounds. When the render
' style is Overflow it draws a short bar above a downward triangle; otherwise it draws a
' cross-shaped mark. Three colour properties each pair with ShouldSerialize and Reset methods,
' which the constructor uses to set their defaults. Mouse enter and leave flip a hover flag and
' repaint. Setting the render mode also repaints, but setting the render style does not, so a
' style change shows only on the next paint.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

Namespace App.Controls
Friend Class ThemedPanel

    ''' <summary>
    ''' Set only by the mouse enter and leave handlers; OnPaint reads it to choose the smoothing
    ''' mode.
    ''' </summary>
    Private BackToggle As Boolean = False
    Private _renderStyle As RenderStyle
    Private _renderMode As System.Windows.Forms.ToolStripRenderMode
    ''' <summary>
    ''' These defaults drive the ShouldSerialize and Reset pairs, so the designer writes a colour to
    ''' code only when it differs from its system colour.
    ''' </summary>
    Private ReadOnly DefaultNormalColor As Color = SystemColors.ControlLightLight
    Private ReadOnly DefaultBorderColor As Color = SystemColors.ControlDark
    Private ReadOnly DefaultShadowColor As Color = SystemColors.ControlDarkDark

    Public Sub New()
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SuspendLayout()
        ' The style must be enabled before BackColor is set to Transparent, because a standard
        ' control rejects a transparent back colour otherwise.
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        BackColor = Color.Transparent

        ' Starting each colour at its default means ShouldSerialize returns False until a user
        ' changes it.
        ResetNormalColor()
        ResetBorderColor()
        ResetShadowColor()
        ResumeLayout()
    End Sub

    Friend Function GetRenderMode() As System.Windows.Forms.ToolStripRenderMode
        Return Me._renderMode
    End Function

    Friend Sub SetRenderMode(ByVal value As System.Windows.Forms.ToolStripRenderMode)
        Me._renderMode = value
        ' The glyph is repainted at once so a new mode takes effect without waiting for another
        ' paint.
        Invalidate()
    End Sub

    Public Function GetRenderStyle() As RenderStyle
        Return Me._renderStyle
    End Function

    Public Sub SetRenderStyle(ByVal value As RenderStyle)
        ' No Invalidate here, unlike SetRenderMode, so the panel keeps its old glyph until
        ' something else causes a repaint.
        Me._renderStyle = value
    End Sub

    <Category("Appearance")>
    <Browsable(True)>
    Public Property NormalColor As Color

    Public Function ShouldSerializeNormalColor() As Boolean
        Return NormalColor <> DefaultNormalColor
    End Function

    Public Sub ResetNormalColor()
        NormalColor = DefaultNormalColor
    End Sub

    <Category("Appearance")>
    <Browsable(True)>
    Public Property BorderColor As Color

    Public Function ShouldSerializeBorderColor() As Boolean
        Return BorderColor <> DefaultBorderColor
    End Function

    Public Sub ResetBorderColor()
        BorderColor = DefaultBorderColor
    End Sub

    <Browsable(True)>
    <Category("Appearance")>
    Public Property ShadowColor As Color


    Public Function ShouldSerializeShadowColor() As Boolean
        Return ShadowColor <> DefaultShadowColor
    End Function

    Public Sub ResetShadowColor()
        ShadowColor = DefaultShadowColor
    End Sub

    <DebuggerStepThrough()>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim path As GraphicsPath

        Dim Xstart As Integer
        Dim Ystart As Integer
        Dim showtriangle As Boolean
        Dim Ispointcolor As Boolean

        Dim FillEllipse As Rectangle

        Dim Scale As Matrix

        ' Default MarkCoordinates: (11 pixels wide and 8 pixels high)
        Dim MarkCoordinates() As Point = New Point() {New Point(0, 0), _
                                                        New Point(2, 0), _
                                                        New Point(5, 3), _
                                                        New Point(8, 0), _
                                                        New Point(10, 0), _
                                                        New Point(6, 4), _
                                                        New Point(10, 8), _
                                                        New Point(8, 8), _
                                                        New Point(5, 5), _
                                                        New Point(2, 8), _
                                                        New Point(0, 8), _
                                                        New Point(4, 4)}

        ' Default DiscardButtonCoordinates: (11 pixels wide and 6 pixels high)
        Dim DiscardButtonCoordinates() As Point = New Point() {New Point(0, 0), _
                                                        New Point(11, 0), _
                                                        New Point(5, 6)}

        FillEllipse = New Rectangle
        FillEllipse.Size = New Size(Width - 1, Height - 1)

        ' The hover flag is copied so the paint works on one value for the whole pass.
        Ispointcolor = BackToggle
        If Ispointcolor Then
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            e.Graphics.SmoothingMode = SmoothingMode.Default
        End If

        path = New GraphicsPath
        Scale = New Matrix

        ' Translate the Matrix but not scale it:
        Xstart = (Width - 11) / 2
        ' The glyph is 11 pixels wide, so this centres it. For a 21 by 21 panel, Xstart is 5 and
        ' Ystart is 6. The division yields a Double that Integer assignment rounds to even, so a
        ' width of 22 gives 6 and a width of 24 also gives 6.
        Ystart = (Height - 11) / 2 + 1

        ' Only Overflow selects the bar-and-triangle glyph; every other style draws the mark.
        showtriangle = _renderStyle = RenderStyle.Overflow
        Dim foreBrush As New SolidBrush(ForeColor)
        Dim forePen As New Pen(ForeColor)
        If showtriangle Then
            ' The bar covers rows Ystart and Ystart+1. The triangle is shifted down by 3, which
            ' leaves a one-pixel gap between bar and triangle.
            e.Graphics.FillRectangle(foreBrush, Xstart, Ystart, 11, 2)
            path.AddPolygon(DiscardButtonCoordinates)
            Scale.Translate(Xstart, Ystart + 3)
            ' Transform the GraphicsPath object according to the Matrix scale object:
            path.Transform(Scale)
            e.Graphics.FillPolygon(foreBrush, path.PathPoints)
        Else
            ' The mark spans x 0 to 10 and y 0 to 8. It is outlined and then filled so that its
            ' edge pixels match the fill.
            path.AddPolygon(MarkCoordinates)
            Scale.Translate(Xstart, Ystart)
            ' Transform the GraphicsPath object according to the Matrix scale object:
            path.Transform(Scale)
            e.Graphics.DrawPolygon(forePen, path.PathPoints)
            e.Graphics.FillPolygon(foreBrush, path.PathPoints)
        End If

        ' Path, matrix, brush and pen are recreated on every paint, so each one is released here.
        path.Dispose()
        Scale.Dispose()
        foreBrush.Dispose()
        forePen.Dispose()
    End Sub

    Private Sub ButtonMouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter
        ' Invalidate makes OnPaint run again, so it sees the new flag value.
        Me.BackToggle = True
        Me.Invalidate()
    End Sub

    Private Sub ButtonMouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave
        Me.BackToggle = False
        Me.Invalidate()
    End Sub

End Class
End Namespace
