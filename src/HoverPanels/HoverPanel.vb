' Provides a panel whose MouseLeave event fires only when the cursor has really left its screen
' area, not when it just moves onto a child control. Each added child has its MouseLeave routed to
' HandleMouseLeave, which repeats the same bounds test. A leave from a child that also exits the
' panel therefore still reaches the panel's listeners.
Namespace HoverPanels
Partial Friend Class HoverPanel
    Inherits System.Windows.Forms.Panel

    Public Sub New()
        InitializePanel(Me)

        ' These style flags give flicker-free, fully owner-drawn painting.
        SetStyle(System.Windows.Forms.ControlStyles.DoubleBuffer, True)

        SetStyle(System.Windows.Forms.ControlStyles.OptimizedDoubleBuffer, True)

        SetStyle(System.Windows.Forms.ControlStyles.AllPaintingInWmPaint, True)

        SetStyle(System.Windows.Forms.ControlStyles.UserPaint, True)


        UpdateStyles()

    End Sub

    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        Dim ctrl As Control = e.Control
        AddHandler ctrl.MouseLeave, AddressOf HandleMouseLeave
        MyBase.OnControlAdded(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        Dim IsOutside As Boolean = False

        ' Control.MousePosition is in screen coordinates, so the client area is converted to
        ' match; a cursor over a child still lies inside and the event is swallowed.
        Dim region As Rectangle = RectangleToScreen(ClientRectangle)
        If Not region.Contains(Control.MousePosition) Then
            IsOutside = True
        End If

        If IsOutside Then
            MyBase.OnMouseLeave(e)
        End If
    End Sub

    Public Sub HandleMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim IsOutside As Boolean = False
        ' Raises the panel's own leave only when the cursor is off the whole panel.
        Dim region As Rectangle = RectangleToScreen(ClientRectangle)
        If Not region.Contains(Control.MousePosition) Then
            IsOutside = True
        End If
        If IsOutside Then
            MyBase.OnMouseLeave(e)
        End If
    End Sub

    ''' <summary>
    ''' Start-up hook; the constructor sets the panel's styles itself.
    ''' </summary>
    Private Sub InitializePanel(ByVal panel As HoverPanel)
    End Sub
End Class
End Namespace
