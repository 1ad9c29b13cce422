Namespace CommandLinks
''' <summary>
''' Command-link button: Heading is the caption, Explanation the note under it, IconImage is drawn
''' at IconSize on the left. A Flat button shows its border only under the mouse or with focus.
''' </summary>
Friend Class CommandLinkButton
    Inherits Button

    ''' <summary>
    ''' Defaults to True, so a new button shows its border only while hovered or focused.
    ''' </summary>
    Private mFlat As Boolean = True
    Private mHeading As String = ""
    Private mExplanation As String = ""
    Private mIconImage As Image
    Private mIconSize As Size = New Size(16, 16)
    ''' <summary>
    ''' Set by OnMouseEnter and OnMouseLeave, and read by OnPaint for both the tint and the border.
    ''' </summary>
    Private mIsHover As Boolean = False

    Public Sub New()
        ' With UserPaint, OnPaint draws the whole button, and ResizeRedraw repaints it when the
        ' size changes so the centred layout follows the new size.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or _
                    ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or _
                    ControlStyles.ResizeRedraw, True)
    End Sub

    Public Property Flat() As Boolean
        Get
            Return mFlat
        End Get
        Set(ByVal value As Boolean)
            mFlat = value
            ' Each setter invalidates so the next paint uses the new value at once.
            Me.Invalidate()
        End Set
    End Property

    Public Property Heading() As String
        Get
            Return mHeading
        End Get
        Set(ByVal value As String)
            mHeading = value
            Me.Invalidate()
        End Set
    End Property

    Public Property Explanation() As String
        Get
            Return mExplanation
        End Get
        Set(ByVal value As String)
            mExplanation = value
            Me.Invalidate()
        End Set
    End Property

    Public Property IconImage() As Image
        Get
            Return mIconImage
        End Get
        Set(ByVal value As Image)
            mIconImage = value
            Me.Invalidate()
        End Set
    End Property

    Public Property IconSize() As Size
        Get
            Return mIconSize
        End Get
        Set(ByVal value As Size)
            mIconSize = value
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        mIsHover = True
        Me.Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        mIsHover = False
        Me.Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' Only the background comes from the base class, so the standard button face is never
        ' drawn.
        MyBase.OnPaintBackground(e)
        Dim g As Graphics = e.Graphics
        ' One pixel smaller than the control because DrawRectangle with a one-pixel pen covers its
        ' right and bottom edges: a 100×30 button is framed from 0 to 99 and 0 to 29.
        Dim frame As New Rectangle(0, 0, Me.Width - 1, Me.Height - 1)
        If mIsHover Then
            ' Alpha 40 of 255 gives a light wash of the highlight colour over the background.
            Using hoverBrush As New SolidBrush(Color.FromArgb(40, SystemColors.Highlight))
                g.FillRectangle(hoverBrush, frame)
            End Using
        End If
        If Not mFlat OrElse mIsHover OrElse Me.Focused Then
            Using framePen As New Pen(SystemColors.ControlDark)
                g.DrawRectangle(framePen, frame)
            End Using
        End If

        ' x is the left edge of the text, with a 6-pixel margin from the button's edge.
        Dim x As Integer = 6
        Dim align As TextFormatFlags = TextFormatFlags.HorizontalCenter
        If mIconImage IsNot Nothing Then
            g.DrawImage(mIconImage, New Rectangle(x, (Me.Height - mIconSize.Height) \ 2, mIconSize.Width, mIconSize.Height))
            ' With a 16-pixel icon the text starts at 6 + 16 + 6 = 28 and is left-aligned beside
            ' the icon.
            x += mIconSize.Width + 6
            align = TextFormatFlags.Left
        End If
        ' Math.Max keeps the width at zero or more when the button is narrower than x + 4.
        Dim textArea As New Rectangle(x, 0, Math.Max(Me.Width - x - 4, 0), Me.Height)
        Dim flags As TextFormatFlags = align Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis
        ' The note font is three quarters of the button font, so 12 pt gives 9 pt.
        Using noteFont As New Font(Me.Font.FontFamily, Me.Font.Size * 0.75F)
            ' A lone caption or a lone note fills the full height, and only the note uses the
            ' smaller font.
            If String.IsNullOrEmpty(mExplanation) Then
                TextRenderer.DrawText(g, mHeading, Me.Font, textArea, Me.ForeColor, flags)
            ElseIf String.IsNullOrEmpty(mHeading) Then
                TextRenderer.DrawText(g, mExplanation, noteFont, textArea, Me.ForeColor, flags)
            Else
                ' With both texts, a height of 41 gives half = 20, so the caption takes rows 0–19
                ' and the grey note takes the remaining 21 rows.
                Dim half As Integer = Me.Height \ 2
                TextRenderer.DrawText(g, mHeading, Me.Font, New Rectangle(x, 0, textArea.Width, half), Me.ForeColor, flags)
                TextRenderer.DrawText(g, mExplanation, noteFont, New Rectangle(x, half, textArea.Width, Me.Height - half), SystemColors.GrayText, flags)
            End If
        End Using
    End Sub
End Class
End Namespace
