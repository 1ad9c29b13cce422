' Provides a busy panel that shows a ProgressIndicator, a caption label and a painted gradient
' background. Setting Running to True starts the indicator and shows the panel at once. Setting it
' to False does not hide the panel immediately: it arms Timer1, and the tick then stops the
' indicator and hides the panel. AlignToTarget centres the panel on whatever object SetTarget last
' stored.
Namespace ProgressPanels
Partial Friend Class ProgressView

    Public Overridable Property Heading As String = ""

    Dim captionText As String
    ''' <summary>
    ''' The setter copies the value to Label2 right away, so the label always matches the last
    ''' assignment.
    ''' </summary>
    Public Overridable Property Caption As String
        Get
            Return captionText
        End Get
        Set(ByVal value As String)
            captionText = value
            Label2.Text = captionText
        End Set
    End Property

    Dim stepValue As Long
    ''' <summary>
    ''' A value of 1 turns Timer1 off and cancels any hide scheduled by Running = False; other
    ''' values are only stored.
    ''' </summary>
    Public Overridable Property [Step] As Long
        Get
            Return stepValue
        End Get
        Set(ByVal value As Long)
            stepValue = value
            If stepValue = 1 Then
                Timer1.Enabled = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' This property and Percentage keep no state of their own and read and write
    ''' ProgressIndicator1 directly.
    ''' </summary>
    Public Overridable Property ShowPercentage As Boolean
        Get
            Return ProgressIndicator1.ShowPercentage
        End Get
        Set(ByVal value As Boolean)
            ProgressIndicator1.ShowPercentage = value
        End Set
    End Property

    Public Overridable Property Percentage As Single
        Get
            Return ProgressIndicator1.Percentage
        End Get
        Set(ByVal value As Single)
            ProgressIndicator1.Percentage = Convert.ToSingle(value)
        End Set
    End Property


    Dim targetControl As Object
    Dim busyFlag As Boolean

    Public Sub SetTarget(ByVal value As Object)
        targetControl = value
    End Sub

    ''' <summary>
    ''' False only schedules the hide 500 ms later. A True that arrives before the tick disables the
    ''' timer, so quick off/on cycles keep the panel visible without flicker.
    ''' </summary>
    Public Overridable WriteOnly Property Running() As Boolean
        Set(ByVal value As Boolean)
            If value = True Then
                ProgressIndicator1.Start()
                Me.Visible = True
                Timer1.Enabled = False
            Else
                Timer1.Interval = 500
                Timer1.Enabled = True
            End If
        End Set
    End Property

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The timer is disabled first so the hide runs only once for each scheduled stop.
        Timer1.Enabled = False
        ProgressIndicator1.Stop()
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' The position comes from late-bound Width and Height, and any error is swallowed. For
    ''' example, (801 - 200) / 2 = 300.5 becomes Left = 300 when converted to Integer.
    ''' </summary>
    Public Sub AlignToTarget()
        Try
            Me.Left = (targetControl.Width - Me.Width) / 2
            Me.Top = (targetControl.Height - Me.Height) / 2
        Catch ex As Exception
        End Try
    End Sub
    Public Sub New()

        InitializeComponent()
        ' The indicator is stopped here so it stays idle until Running is set to True.
        ProgressIndicator1.Stop()
    End Sub

    Private Sub WaitingForm_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Dim g As Graphics
        Dim rectangleBrush As System.Drawing.Drawing2D.LinearGradientBrush
        Dim rectanglePen As Pen
        Dim rect As Rectangle
        g = e.Graphics
        rectanglePen = New Pen(Color.FromArgb(96, 155, 173), 1.0!)
        ' The size is reduced by one so the border's right and bottom edges are drawn inside the
        ' panel.
        rect = New Rectangle(0, 0, Me.Width - 1, Me.Height - 1)
        rectangleBrush = New System.Drawing.Drawing2D.LinearGradientBrush(rect, Color.FromArgb(166, 197, 227), Color.FromArgb(245, 251, 251), Drawing2D.LinearGradientMode.BackwardDiagonal)
        g.Clear(Color.FromArgb(250, 250, 250))
        g.CompositingMode = Drawing2D.CompositingMode.SourceOver
        g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        g.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighSpeed
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        g.FillRectangle(rectangleBrush, rect)
        g.DrawRectangle(rectanglePen, rect)
        g = Nothing
        rectangleBrush.Dispose()
        rectanglePen.Dispose()
    End Sub

    Private Sub WaitingForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ProgressIndicator1.CircleColor = Color.FromArgb(255, 179, 47)
    End Sub
End Class
End Namespace
