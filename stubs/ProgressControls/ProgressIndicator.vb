' Stand-in for the spinner control ProgressControls.ProgressIndicator, not to be had here. A ring
' of NumberOfCircles dots of which NumberOfVisibleCircles are drawn, fading behind the leading
' dot; Start turns the ring one step every AnimationSpeed milliseconds until Stop. In the middle
' it shows, as TextDisplay (or ShowText / ShowPercentage) asks, its Text and/or Percentage.

Namespace ProgressControls

    ''' <summary>
    ''' Each Tick of the private timer moves the leading dot one place round the ring and repaints,
    ''' and OnPaint alone turns the stored properties into dots and centre text, so each setter
    ''' shown only stores its value and invalidates.
    ''' </summary>
    <Flags>
    Public Enum TextDisplayModes
        None = 0
        Text = 1
        Percentage = 2
        Both = Text Or Percentage
    End Enum

    Public Class ProgressIndicator
        Inherits Control

        Private ReadOnly _timer As New System.Windows.Forms.Timer()
        Private _step As Integer
        Private _circleColor As Color = Color.DarkGray
        Private _circleSize As Single = 1.0F
        Private _numberOfCircles As Integer = 8
        Private _numberOfVisibleCircles As Integer = 8
        Private _percentage As Single
        Private _textDisplay As TextDisplayModes = TextDisplayModes.None

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
            _timer.Interval = 100
            AddHandler _timer.Tick, AddressOf OnStep
        End Sub

        ''' <summary>Milliseconds per step of the ring.</summary>
        Public Property AnimationSpeed As Integer
            Get
                Return _timer.Interval
            End Get
            Set(ByVal value As Integer)
                _timer.Interval = Math.Max(1, value)
            End Set
        End Property

        Public Property CircleColor As Color
            Get
                Return _circleColor
            End Get
            Set(ByVal value As Color)
                _circleColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Dot size as a fraction of the space between two dots.</summary>
        Public Property CircleSize As Single
            Get
                Return _circleSize
            End Get
            Set(ByVal value As Single)
                _circleSize = value
                Invalidate()
            End Set
        End Property

        Public Property NumberOfCircles As Integer
            Get
                Return _numberOfCircles
            End Get
            Set(ByVal value As Integer)
                _numberOfCircles = Math.Max(1, value)
                Invalidate()
            End Set
        End Property

        Public Property NumberOfVisibleCircles As Integer
            Get
                Return _numberOfVisibleCircles
            End Get
            Set(ByVal value As Integer)
                _numberOfVisibleCircles = Math.Max(0, value)
                Invalidate()
            End Set
        End Property

        Public Property Percentage As Single
            Get
                Return _percentage
            End Get
            Set(ByVal value As Single)
                _percentage = value
                Invalidate()
            End Set
        End Property

        Public Property TextDisplay As TextDisplayModes
            Get
                Return _textDisplay
            End Get
            Set(ByVal value As TextDisplayModes)
                _textDisplay = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Shows Text in the middle (the Text flag of TextDisplay).</summary>
        Public Property ShowText As Boolean
            Get
                Return (_textDisplay And TextDisplayModes.Text) <> 0
            End Get
            Set(ByVal value As Boolean)
                TextDisplay = If(value, _textDisplay Or TextDisplayModes.Text, _textDisplay And Not TextDisplayModes.Text)
            End Set
        End Property

        ''' <summary>Shows Percentage in the middle (the Percentage flag of TextDisplay).</summary>
        Public Property ShowPercentage As Boolean
            Get
                Return (_textDisplay And TextDisplayModes.Percentage) <> 0
            End Get
            Set(ByVal value As Boolean)
                TextDisplay = If(value, _textDisplay Or TextDisplayModes.Percentage, _textDisplay And Not TextDisplayModes.Percentage)
            End Set
        End Property

        Public Sub Start()
            _timer.Start()
        End Sub

        Public Sub [Stop]()
            _timer.Stop()
        End Sub

        Private Sub OnStep(ByVal sender As Object, ByVal e As EventArgs)
            _step = (_step + 1) Mod _numberOfCircles
            Invalidate()
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Dim side As Single = Math.Min(Width, Height)
            Dim spacing As Single = CSng(Math.PI * side / 2 / _numberOfCircles)
            Dim dot As Single = Math.Max(1.0F, spacing * _circleSize)
            Dim radius As Single = (side - dot) / 2 - 1
            Dim cx As Single = Width / 2.0F, cy As Single = Height / 2.0F
            ' The leading dot is at _step; the visible ones behind it fade out.
            For i As Integer = 0 To Math.Min(_numberOfVisibleCircles, _numberOfCircles) - 1
                Dim index As Integer = (_step - i + _numberOfCircles) Mod _numberOfCircles
                Dim angle As Double = 2 * Math.PI * index / _numberOfCircles - Math.PI / 2
                Dim alpha As Integer = 255 - i * 200 \ Math.Max(1, _numberOfVisibleCircles)
                Using brush As New SolidBrush(Color.FromArgb(alpha, _circleColor))
                    g.FillEllipse(brush, CSng(cx + radius * Math.Cos(angle) - dot / 2), CSng(cy + radius * Math.Sin(angle) - dot / 2), dot, dot)
                End Using
            Next
            Dim text As String = ""
            If ShowText Then text = Me.Text
            If ShowPercentage Then text = (text & " " & Math.Round(_percentage) & "%").Trim()
            If text <> "" Then
                Dim format As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                Using brush As New SolidBrush(ForeColor)
                    g.DrawString(text, Font, brush, New RectangleF(0, 0, Width, Height), format)
                End Using
            End If
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then _timer.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
