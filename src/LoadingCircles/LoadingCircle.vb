Imports System.Drawing.Drawing2D

Namespace LoadingCircles
''' <summary>
''' Spinning busy indicator: SpokeCount spokes, SpokeThickness pixels thick, running from radius
''' InnerCircleRadius out to OuterCircleRadius around the centre in colour SpokeColor. While Active
''' is on, the bright spoke moves on one place every RotationSpeed milliseconds and the spokes
''' behind it fade. StylePreset applies a style preset.
''' </summary>
Friend Class LoadingCircle
    Inherits Control

    Public Enum StylePresets
        LargeMetro
    End Enum

    ''' <summary>
    ''' Timer whose Tick handler moves the bright spoke; its Enabled flag is what Active reads and
    ''' writes, its Interval is what RotationSpeed reads and writes, and Dispose releases it.
    ''' </summary>
    Private WithEvents spinTimer As New Timer()
    ''' <summary>
    ''' Index of the brightest spoke, kept in the range 0 to mSpokeCount - 1 by the Mod in the Tick
    ''' handler and by the resets to 0 whenever the spoke count changes.
    ''' </summary>
    Private position As Integer = 0
    ''' <summary>
    ''' These starting values match the LargeMetro preset, so a new control already looks like that
    ''' preset.
    ''' </summary>
    Private mColor As Color = Color.DarkGray
    Private mInnerRadius As Integer = 5
    Private mSpokeCount As Integer = 12
    Private mOuterRadius As Integer = 11
    Private mThickness As Integer = 2
    Private mMode As StylePresets = StylePresets.LargeMetro

    Public Sub New()
        ' Double buffering with all painting done in WM_PAINT keeps the frequent Invalidate calls
        ' from flickering, and ResizeRedraw repaints on resize so the spokes stay centred.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or _
                    ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or _
                    ControlStyles.ResizeRedraw, True)
        ' At 100 ms per step, 12 spokes make a full turn every 1.2 seconds.
        spinTimer.Interval = 100
    End Sub

    ''' <summary>On: the spokes turn.</summary>
    Public Property Active() As Boolean
        Get
            Return spinTimer.Enabled
        End Get
        Set(ByVal value As Boolean)
            spinTimer.Enabled = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>Spoke colour.</summary>
    Public Property SpokeColor() As Color
        Get
            Return mColor
        End Get
        Set(ByVal value As Color)
            mColor = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>Inner radius.</summary>
    Public Property InnerCircleRadius() As Integer
        Get
            Return mInnerRadius
        End Get
        Set(ByVal value As Integer)
            mInnerRadius = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>Number of spokes.</summary>
    Public Property SpokeCount() As Integer
        Get
            Return mSpokeCount
        End Get
        Set(ByVal value As Integer)
            mSpokeCount = value
            ' Starting again at spoke 0 keeps position inside the new range, e.g. position 10
            ' would not exist after a change to 8 spokes.
            position = 0
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>Outer radius.</summary>
    Public Property OuterCircleRadius() As Integer
        Get
            Return mOuterRadius
        End Get
        Set(ByVal value As Integer)
            mOuterRadius = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>Milliseconds per step.</summary>
    Public Property RotationSpeed() As Integer
        Get
            Return spinTimer.Interval
        End Get
        Set(ByVal value As Integer)
            ' No repaint is needed because only the timing changes; the Windows Forms Timer
            ' rejects intervals below 1.
            spinTimer.Interval = value
        End Set
    End Property

    ''' <summary>Spoke thickness.</summary>
    Public Property SpokeThickness() As Integer
        Get
            Return mThickness
        End Get
        Set(ByVal value As Integer)
            mThickness = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>Style preset; LargeMetro is 12 spokes 2 thick from radius 5 to 11.</summary>
    Public Property StylePreset() As StylePresets
        Get
            Return mMode
        End Get
        Set(ByVal value As StylePresets)
            mMode = value
            ' Fields are set directly rather than through the property setters, so only the single
            ' Invalidate below repaints.
            If value = StylePresets.LargeMetro Then
                mInnerRadius = 5
                mOuterRadius = 11
                mSpokeCount = 12
                mThickness = 2
                position = 0
            End If
            Me.Invalidate()
        End Set
    End Property

    Private Sub spinTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles spinTimer.Tick
        ' Wraps round, e.g. with 12 spokes position 11 steps to 0.
        position = (position + 1) Mod mSpokeCount
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        Dim cx As Single = Me.Width / 2.0F, cy As Single = Me.Height / 2.0F
        For i As Integer = 0 To mSpokeCount - 1
            ' Spoke i sits i/n of a full turn from the positive x axis; y grows downward, so the
            ' angle runs clockwise on screen, e.g. with 12 spokes spoke 3 is at pi/2 and points
            ' straight down.
            Dim angle As Double = 2 * Math.PI * i / mSpokeCount
            ' The spoke at position is the brightest; the ones behind it fade out.
            Dim age As Integer = (position - i + mSpokeCount) Mod mSpokeCount
            ' Multiplication binds before integer division, so age 0 gives 255, and with 12 spokes
            ' age 1 gives 255 - 200\12 = 239 and age 11 gives 255 - 2200\12 = 72; alpha never
            ' drops to 55 or below.
            Dim alpha As Integer = 255 - age * 200 \ mSpokeCount
            Using pen As New Pen(Color.FromArgb(alpha, mColor), mThickness)
                pen.StartCap = LineCap.Round
                pen.EndCap = LineCap.Round
                ' Each spoke runs along its angle from the inner radius to the outer radius, and
                ' the round caps extend both ends by half the pen thickness.
                e.Graphics.DrawLine(pen, CSng(cx + mInnerRadius * Math.Cos(angle)), CSng(cy + mInnerRadius * Math.Sin(angle)), _
                                    CSng(cx + mOuterRadius * Math.Cos(angle)), CSng(cy + mOuterRadius * Math.Sin(angle)))
            End Using
        Next
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The timer is released only on an explicit dispose.
        If disposing Then spinTimer.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
