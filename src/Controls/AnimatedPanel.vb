' Drives a looping scroll animation. A timer adds 10 to a shared offset every tick and repaints.
' Each paint draws every ScrollAnimator with that offset, its index and the control's size.
Namespace Controls
Class AnimatedPanel
    Inherits System.Windows.Forms.UserControl

    Dim x As Single = 0.0F

    Dim rects() As App.Scrolling.ScrollAnimator
    Private Sub GifControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ReDim with upper bound 4 gives five elements, indices 0 to 4, each built with its own
        ' index.
        ReDim rects(4)
        For count As Integer = 0 To rects.Length - 1
            rects(count) = New App.Scrolling.ScrollAnimator(count)
        Next
    End Sub


    Private Sub GifControl_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        For count As Integer = 0 To rects.Length - 1
            rects(count).Draw(e, x, count, Me.Width, Me.Height)
        Next
        ' FrameCount is shared by all animators; once it reaches 4, the offset returns to 0 and
        ' every animator is reset, restarting the sequence.
        If App.Scrolling.ScrollAnimator.FrameCount >= 4 Then
            Me.x = 0.0F
            For count As Integer = 0 To rects.Length - 1
                rects(count).Reset()
            Next
        End If
    End Sub

    Private Sub Me_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    Public Sub StartAnimation()
        TickTimer.Enabled = True
        TickTimer.Interval = 10
    End Sub

    Public Sub StopAnimation()
        TickTimer.Enabled = False
    End Sub

    Private Sub TickTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TickTimer.Tick
        ' Refresh repaints at once, so each tick's offset is drawn before the next.
        x += 10.0F
        Me.Refresh()
    End Sub

End Class
End Namespace
