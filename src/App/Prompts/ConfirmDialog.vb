' Shows a confirmation dialog with two command links. The constructor places the message in Label1
' and the title in the form caption, and Panel1's paint handler also draws that caption as header
' text. Dragging Panel1 with the left button moves the window through a native non-client message.
' CommandLink1 closes the dialog with OK and CommandLink2 closes it with No. The closing handler
' turns any other way of closing into No, so a closed dialog reports either OK or No.
Namespace App.Prompts
Friend Class ConfirmDialog
    Public Declare Function ReleaseCapture Lib "user32.dll" () As Boolean
    Public Declare Function SendMessage Lib "user32.dll" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Public Sub New(ByVal message As String, ByVal title As String)
        InitializeComponent()
        Label1.Text = message
        Me.Text = title
    End Sub

    Private Sub caozuo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Any close that did not set OK first is reported as No instead of Cancel, including
        ' closing from the caption or pressing Alt+F4.
        If Me.DialogResult <> Windows.Forms.DialogResult.OK Then Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private Sub 画面_MouseDown(sender As Object, e As MouseEventArgs) Handles Panel1.MouseDown
        ' A maximized window is left in place. Otherwise the drag would start from the maximized
        ' size.
        If e.Button = Windows.Forms.MouseButtons.Left And Me.WindowState <> FormWindowState.Maximized Then
            移动窗体()
        End If
    End Sub
    ''' <summary>
    ''' Releasing the mouse capture and then sending WM_NCLBUTTONDOWN with HTCAPTION (2) makes
    ''' Windows treat the press as a click on the title bar. Windows then moves the form until the
    ''' button is released.
    ''' </summary>
    Private Sub 移动窗体()
        ReleaseCapture()
        SendMessage(Me.Handle, &HA1, 2, 0)
    End Sub

    Private Sub caozuo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The dialog opens with focus on the link that confirms.
        CommandLink1.Focus()
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Panel2.Paint
        Dim g As Graphics = CType(e.Graphics, Graphics)

        g.Clear(Color.FromArgb(250, 250, 250))
        g.CompositingMode = Drawing2D.CompositingMode.SourceOver
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        g.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighSpeed
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        ' The width and height are reduced by one so that the one-pixel border, drawn with the
        ' same rectangle, stays inside the panel instead of being clipped at the right and bottom
        ' edges.
        Dim rect As New Rectangle(0, 0, Panel2.Width - 1, Panel2.Height - 1)
        Dim fillBrush As New Drawing2D.LinearGradientBrush(rect, Color.FromArgb(166, 197, 227), Color.FromArgb(245, 251, 251), Drawing2D.LinearGradientMode.BackwardDiagonal)
        Dim borderPen As New Pen(Color.FromArgb(96, 155, 173), 1)
        g.FillRectangle(fillBrush, rect)
        g.DrawRectangle(borderPen, rect)
        ' Brushes and pens hold GDI+ handles, so they are released as soon as painting ends.
        fillBrush.Dispose()
        borderPen.Dispose()
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Panel1.Paint
        Dim g As Graphics = CType(e.Graphics, Graphics)
        g.Clear(Color.FromArgb(250, 250, 250))
        g.CompositingMode = Drawing2D.CompositingMode.SourceOver
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        g.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighSpeed
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        Dim rect As New Rectangle(0, 0, Panel1.Width - 1, Panel1.Height)
        Dim textBrush As New SolidBrush(Color.Black)
        Dim fillBrush As New Drawing2D.LinearGradientBrush(rect, Color.FromArgb(166, 197, 227), Color.FromArgb(245, 251, 251), Drawing2D.LinearGradientMode.BackwardDiagonal)
        Dim borderPen As New Pen(Color.FromArgb(96, 155, 173), 1)
        g.FillRectangle(fillBrush, rect)
        g.DrawRectangle(borderPen, rect)
        With e.Graphics
            .CompositingMode = Drawing2D.CompositingMode.SourceOver
            .CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            .InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            .PixelOffsetMode = Drawing2D.PixelOffsetMode.HighSpeed
            .SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            .TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
            ' Draws the title set in the constructor at a fixed offset of (2, 8) over the
            ' gradient.
            .DrawString(Me.Text, Me.Font, textBrush, New PointF(2, 8))
        End With

        textBrush.Dispose()
        fillBrush.Dispose()
        borderPen.Dispose()
    End Sub

    Private Sub CommandLink1_Click(sender As Object, e As EventArgs) Handles CommandLink1.Click
        ' DialogResult is set before Close so that the FormClosing handler sees OK and leaves it
        ' unchanged.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub CommandLink2_Click(sender As Object, e As EventArgs) Handles CommandLink2.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
        Close()
    End Sub
End Class
End Namespace
