Imports System.Drawing.Imaging

Namespace ImageButtons
''' <summary>
''' Image button (the close button of the borderless windows): IdleImage at rest, HoverImage at
''' HoverOpacity under the mouse, ClickImage while pressed. ClickText is drawn over the image, and
''' IdleBackColor fills the button at rest when it has no image.
''' </summary>
Friend Class PngImageButton
    Inherits Control

    ''' <summary>
    ''' The image of the current state is copied into BackgroundImage by ShowState, and the base
    ''' painting draws it from there.
    ''' </summary>
    Private mClickImage As Image
    Private mHoverImage As Image
    Private mIdleImage As Image
    Private mClickText As String = ""
    ''' <summary>
    ''' At 255 WithOpacity returns the hover image unchanged, so the hover image is drawn fully
    ''' opaque.
    ''' </summary>
    Private mHoverOpacity As Integer = 255
    Private mIdleBackColor As Color = Color.White
    ''' <summary>
    ''' These two flags are the only mouse state ShowState reads; when both are set, pressed wins.
    ''' </summary>
    Private mIsHover As Boolean = False
    Private mIsPressed As Boolean = False

    Public Sub New()
        ' UserPaint, AllPaintingInWmPaint and OptimizedDoubleBuffer together paint the control in
        ' one buffered pass without flicker. ResizeRedraw repaints the whole control after a size
        ' change, and SupportsTransparentBackColor allows a transparent BackColor.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or _
                    ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or _
                    ControlStyles.ResizeRedraw, True)
    End Sub

    Public Property ClickImage() As Image
        Get
            Return mClickImage
        End Get
        Set(ByVal value As Image)
            mClickImage = value
            ' Each image setter calls ShowState, so a new image for the state currently shown
            ' appears at once.
            ShowState()
        End Set
    End Property

    Public Property ClickText() As String
        Get
            Return mClickText
        End Get
        Set(ByVal value As String)
            mClickText = value
            ' The text is drawn in OnPaint and is not part of BackgroundImage, so a repaint is
            ' enough.
            Me.Invalidate()
        End Set
    End Property

    Public Property HoverImage() As Image
        Get
            Return mHoverImage
        End Get
        Set(ByVal value As Image)
            mHoverImage = value
            ShowState()
        End Set
    End Property

    ''' <summary>
    ''' Alpha (0 to 255) of the hover image.
    ''' </summary>
    Public Property HoverOpacity() As Integer
        Get
            Return mHoverOpacity
        End Get
        Set(ByVal value As Integer)
            mHoverOpacity = value
            ShowState()
        End Set
    End Property

    Public Property IdleBackColor() As Color
        Get
            Return mIdleBackColor
        End Get
        Set(ByVal value As Color)
            mIdleBackColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property IdleImage() As Image
        Get
            Return mIdleImage
        End Get
        Set(ByVal value As Image)
            mIdleImage = value
            ShowState()
        End Set
    End Property

    ''' <summary>
    ''' Puts the image of the current mouse state into BackgroundImage.
    ''' </summary>
    Private Sub ShowState()
        If mIsPressed Then
            Me.BackgroundImage = mClickImage
        ElseIf mIsHover Then
            ' Hovering has no effect until HoverImage is set; with no hover image the background
            ' image is cleared.
            Me.BackgroundImage = WithOpacity(mHoverImage, mHoverOpacity)
        Else
            Me.BackgroundImage = mIdleImage
        End If
        Me.Invalidate()
    End Sub

    Private Shared Function WithOpacity(ByVal image As Image, ByVal alpha As Integer) As Image
        ' A missing image or an alpha of 255 or more returns the original image; otherwise a faded
        ' copy of the same size is drawn.
        If image Is Nothing OrElse alpha >= 255 Then Return image
        Dim faded As New Bitmap(image.Width, image.Height)
        Using g As Graphics = Graphics.FromImage(faded), attributes As New ImageAttributes()
            Dim matrix As New ColorMatrix()
            ' Matrix33 scales only the alpha channel of the identity matrix, and negative alphas
            ' are clamped to 0. For example, alpha 128 gives 128/255 ≈ 0.50, so each pixel keeps
            ' about half its opacity.
            matrix.Matrix33 = Math.Max(alpha, 0) / 255.0F
            attributes.SetColorMatrix(matrix)
            g.DrawImage(image, New Rectangle(0, 0, image.Width, image.Height), 0, 0, image.Width, image.Height, GraphicsUnit.Pixel, attributes)
        End Using
        Return faded
    End Function

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        mIsHover = True
        ShowState()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        mIsHover = False
        ' Leaving also clears pressed, so dragging out drops the click image. Re-entering restores
        ' only hover.
        mIsPressed = False
        ShowState()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        ' Only the left button shows the click image, but releasing any button clears it.
        If e.Button = MouseButtons.Left Then
            mIsPressed = True
            ShowState()
        End If
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        mIsPressed = False
        ShowState()
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        MyBase.OnPaintBackground(e)
        ' The idle colour is painted over the base BackColor only at rest and only when there is
        ' no idle image.
        If Not mIsHover AndAlso Not mIsPressed AndAlso Me.BackgroundImage Is Nothing Then
            Using brush As New SolidBrush(mIdleBackColor)
                e.Graphics.FillRectangle(brush, Me.ClientRectangle)
            End Using
        End If
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' The text is centred in the client area in ForeColor, over whatever background was
        ' painted.
        If mClickText <> "" Then
            TextRenderer.DrawText(e.Graphics, mClickText, Me.Font, Me.ClientRectangle, Me.ForeColor, _
                                  TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        End If
    End Sub
End Class
End Namespace
