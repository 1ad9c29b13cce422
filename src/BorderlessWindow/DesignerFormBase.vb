Namespace BorderlessWindow
''' <summary>
''' Base of the borderless windows (TitleBarForm, ConfirmDialog, ActivationForm). The window has
''' no system frame and draws its own title strip; WindowBorderStyle is the frame it acts as:
''' with a sizable style its edges still resize it, with a fixed style they do not.
''' ShowMaximizeButton says whether the window may be maximized.
''' </summary>
Friend Class DesignerFormBase
    Inherits Form

    Public Sub New()
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
    End Sub

    Public Property WindowBorderStyle As System.Windows.Forms.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable

    Public Property ShowMaximizeButton() As Boolean
        Get
            Return Me.MaximizeBox
        End Get
        Set(ByVal value As Boolean)
            Me.MaximizeBox = value
        End Set
    End Property

    ''' <summary>
    ''' The edge band (in pixels) that a sizable window answers as its frame.
    ''' </summary>
    Private Const Grip As Integer = 4

    Protected Overrides Sub WndProc(ByRef m As Message)
        MyBase.WndProc(m)
        ' WM_NCHITTEST: report the edges and corners as frame so they resize the window.
        If m.Msg <> &H84 OrElse Me.WindowState <> FormWindowState.Normal Then Return
        If WindowBorderStyle <> System.Windows.Forms.FormBorderStyle.Sizable AndAlso WindowBorderStyle <> System.Windows.Forms.FormBorderStyle.SizableToolWindow Then Return
        Dim p As Point = Me.PointToClient(Cursor.Position)
        Dim l As Boolean = p.X < Grip, r As Boolean = p.X >= Me.ClientSize.Width - Grip
        Dim t As Boolean = p.Y < Grip, b As Boolean = p.Y >= Me.ClientSize.Height - Grip
        If t AndAlso l Then
            m.Result = New IntPtr(13)      ' HTTOPLEFT
        ElseIf t AndAlso r Then
            m.Result = New IntPtr(14)      ' HTTOPRIGHT
        ElseIf b AndAlso l Then
            m.Result = New IntPtr(16)      ' HTBOTTOMLEFT
        ElseIf b AndAlso r Then
            m.Result = New IntPtr(17)      ' HTBOTTOMRIGHT
        ElseIf l Then
            m.Result = New IntPtr(10)      ' HTLEFT
        ElseIf r Then
            m.Result = New IntPtr(11)      ' HTRIGHT
        ElseIf t Then
            m.Result = New IntPtr(12)      ' HTTOP
        ElseIf b Then
            m.Result = New IntPtr(15)      ' HTBOTTOM
        End If
    End Sub
End Class
End Namespace
