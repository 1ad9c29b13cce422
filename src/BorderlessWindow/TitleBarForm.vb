' Makes a borderless form draggable by its Panel1 title strip and paints its own frame and
' caption. A left press on Panel1 while the form isn't maximized releases mouse capture and sends
' the window a non-client left-button-down message on the caption area, so Windows runs its normal
' drag-move loop. The form's Paint handler fills and outlines the area below the panel. The
' panel's Paint handler draws the same gradient and border across the panel, then the form's Text
' on top. Clicking PngButton1 closes the form, and Load sets ShowMaximizeButton to False.
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D

Namespace BorderlessWindow
Partial Class TitleBarForm
    <DllImport("user32.dll")> _
    Public Shared Function ReleaseCapture() As Boolean
    End Function
    <DllImport("user32.dll")> _
    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    End Function

    Private Sub png2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseDown
        ' A maximized window is left in place, so dragging can't pull it out of its maximized
        ' layout.
        If e.Button = Windows.Forms.MouseButtons.Left And Me.WindowState <> FormWindowState.Maximized Then
            Call move_form()
        End If
    End Sub
    Private Sub move_form()
        ' The panel holds mouse capture after the press, so capture is released first to let the
        ' system move loop take the mouse.
        Call ReleaseCapture()
        ' &HA1 is WM_NCLBUTTONDOWN and wParam 2 is HTCAPTION, so Windows treats the press as a
        ' title-bar press and moves the form.
        Call SendMessage(Me.Handle, &HA1, 2, 0)
    End Sub
    Private Sub TitleBarForm_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim g As Graphics = e.Graphics
        Dim pe As Pen = New Pen(Color.FromArgb(96, 155, 173), 1.0F)
        ' Width and height are reduced by one so DrawRectangle's outline stays on the surface; a
        ' 300x200 form with a 30-high panel gives (0,30,299,169).
        Dim rt As Rectangle = New Rectangle(0, Panel1.Height, Me.Width - 1, Me.Height - Panel1.Height - 1)
        Dim lb As LinearGradientBrush = New LinearGradientBrush(rt, Color.FromArgb(166, 197, 227), Color.FromArgb(245, 251, 251), LinearGradientMode.BackwardDiagonal)
        With g
            ' Clear repaints the whole surface, including the panel region, before the gradient is
            ' laid over the lower part.
            .Clear(Color.FromArgb(250, 250, 250))
            .CompositingMode = CompositingMode.SourceOver
            .CompositingQuality = CompositingQuality.HighQuality
            .InterpolationMode = InterpolationMode.HighQualityBicubic
            .PixelOffsetMode = PixelOffsetMode.HighSpeed
            .SmoothingMode = SmoothingMode.HighQuality
            .TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
            .FillRectangle(lb, rt)
            .DrawRectangle(pe, rt)
        End With
        lb.Dispose()
        pe.Dispose()
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Dim g As Graphics = e.Graphics
        Dim pen1 As New Pen(Color.FromArgb(96, 155, 173), 1.0F)
        ' Only the width is reduced by one.
        Dim bk1 As Rectangle = New Rectangle(0, 0, (Panel1.Width - 1), Panel1.Height)
        Dim bk2 As LinearGradientBrush = New LinearGradientBrush(bk1, Color.FromArgb(166, 197, 227), _
         Color.FromArgb(245, 251, 251), LinearGradientMode.BackwardDiagonal)
        ''绘图
        With g
            .Clear(Color.FromArgb(250, 250, 250))
            .CompositingMode = CompositingMode.SourceOver
            .CompositingQuality = CompositingQuality.HighQuality
            .InterpolationMode = InterpolationMode.HighQualityBicubic
            .PixelOffsetMode = PixelOffsetMode.HighSpeed
            .SmoothingMode = SmoothingMode.HighQuality
            .TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
            .FillRectangle(bk2, bk1)
            .DrawRectangle(pen1, bk1)
        End With

        Dim brush2 As SolidBrush = New SolidBrush(Color.Black)
        Dim pointf As PointF = New PointF(5, 8)
        With e.Graphics
            .CompositingMode = CompositingMode.SourceOver
            .CompositingQuality = CompositingQuality.HighQuality
            .InterpolationMode = InterpolationMode.HighQualityBicubic
            .PixelOffsetMode = PixelOffsetMode.HighSpeed
            .SmoothingMode = SmoothingMode.HighQuality
            .TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
            ' The caption is drawn after the gradient so it sits on top, starting 5 pixels right
            ' and 8 down from the panel's corner.
            .DrawString(Me.Text, Me.Font, brush2, pointf)
        End With
        bk2.Dispose()
        pen1.Dispose()
        brush2.Dispose()
    End Sub
    Private Sub PngButton1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PngButton1.MouseClick
        Me.Close()
    End Sub

    Private Sub TitleBarForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ShowMaximizeButton is turned off when the form loads.
        ShowMaximizeButton = False
    End Sub

End Class
End Namespace
