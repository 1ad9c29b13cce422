' A user control that swaps its background image as the mouse enters, leaves, presses and
' releases, and raises Activated when it or its Label1 or Panel2 child is clicked. SelectState
' picks the pressed image over the normal or base image in every mouse handler. MouseDown stores
' the control's screen corner in diff, which MouseUp uses to test whether the release landed
' inside. Paint copies the caption text and colour into Label1, so caption setters take effect
' through Refresh.
Imports System.Windows.Forms

Namespace HoverButtonControls
Friend Class HoverButton
    Friend Event Activated As EventHandler

    Friend Sub AddActivated(ByVal value As EventHandler)
        AddHandler Activated, value
    End Sub

    Friend Sub RemoveActivated(ByVal value As EventHandler)
        RemoveHandler Activated, value
    End Sub

    Private m_leave As Image
    Public Function GetBaseImage() As Image
        Return m_leave
    End Function

    ''' <summary>
    ''' Unlike the other image setters, this one shows the new image at once, whatever SelectState
    ''' is; the others only refresh, so their image appears at the next mouse event.
    ''' </summary>
    Public Sub SetBaseImage(ByVal value As Image)
        m_leave = value
        Me.Refresh()
        Me.BackgroundImage = m_leave
    End Sub

    Private SelectState As Boolean = False
    Public Function GetIsHovered() As Boolean
        Return SelectState
    End Function

    ''' <summary>
    ''' True shows the pressed image and false shows the base image; the hover image is never chosen
    ''' here.
    ''' </summary>
    Public Sub SetIsHovered(ByVal value As Boolean)
        SelectState = value

        Dim calc As Boolean = (Not SelectState)

        If calc Then
            Me.BackgroundImage = m_leave
        Else
            Me.BackgroundImage = m_down
        End If

        Me.Refresh()
    End Sub

    Private m_enter As Image
    Public Function GetNormalImage() As Image
        Return m_enter
    End Function

    Public Sub SetNormalImage(ByVal value As Image)
        m_enter = value
        Me.Refresh()
    End Sub

    Private m_down As Image
    Public Function GetPressedImage() As Image
        Return m_down
    End Function

    Public Sub SetPressedImage(ByVal value As Image)
        m_down = value
        Me.Refresh()
    End Sub

    Private m_hover As Image
    Public Function GetHoverImage() As Image
        Return m_hover
    End Function

    Public Sub SetHoverImage(ByVal value As Image)
        m_hover = value
        Me.Refresh()
    End Sub

    Private m_defaultimage As Image
    Public Function GetIconImage() As Image
        Return m_defaultimage
    End Function

    ''' <summary>
    ''' The icon is drawn as Panel2's background, not this control's.
    ''' </summary>
    Public Sub SetIconImage(ByVal value As Image)
        m_defaultimage = value
        Me.Refresh()
        Me.Panel2.BackgroundImage = Me.m_defaultimage
    End Sub

    Private m_label As String = ""
    Public Function GetCaptionText() As String
        Return m_label
    End Function

    Public Sub SetCaptionText(ByVal value As String)
        m_label = value
        Me.Refresh()
    End Sub

    Private m_color As Color = System.Drawing.Color.White
    Public Function GetCaptionColor() As Color
        Return m_color
    End Function

    Public Sub SetCaptionColor(ByVal value As Color)
        m_color = value
        Me.Refresh()
    End Sub

    Private m_tran As Integer = 255
    Public Function GetAlpha() As Integer
        Return m_tran
    End Function

    Public Sub SetAlpha(ByVal value As Integer)
        m_tran = value
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Double buffering with user painting reduces flicker when the background image is swapped.
    ''' </summary>
    Private Sub HoverButton_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or _
        ControlStyles.AllPaintingInWmPaint Or _
        ControlStyles.UserPaint, True)
    End Sub

    Private diff As Point
    Private Sub Button_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, Label1.MouseDown, Panel2.MouseDown
        ' The hover image is shown only while a button is held down, so it acts as press feedback.
        Me.BackgroundImage = Me.GetHoverImage()

        ' diff is the screen position of this control's top-left corner, also when the press lands
        ' on Label1 or Panel2. For example, with the corner at screen (480,290) a release at
        ' (650,310) measures (170,20), inside a 192×52 control.
        diff = Me.PointToScreen(New Point(0, 0))
    End Sub

    ''' <summary>
    ''' While SelectState is set, entering and leaving both keep the pressed image; otherwise
    ''' entering shows the normal image.
    ''' </summary>
    Private Sub Button_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter, Label1.MouseEnter, Panel2.MouseEnter
        Dim dev As Boolean = Me.SelectState

        If (dev = True) Then
            Me.BackgroundImage = Me.GetPressedImage()
        Else
            Me.BackgroundImage = Me.GetNormalImage()
        End If
    End Sub

    Private Sub Button_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave, Label1.MouseLeave, Panel2.MouseLeave
        Dim dev As Boolean = Me.SelectState

        If (dev = True) Then
            Me.BackgroundImage = Me.GetPressedImage()
        Else
            Me.BackgroundImage = Me.GetBaseImage()
        End If
    End Sub


    Private Sub Button_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, Label1.MouseUp, Panel2.MouseUp
        ' A release outside the control returns early and leaves the hover image showing until the
        ' next leave or enter.
        Dim CS As Boolean = Me.ClientDestination()

        If (CS = False) Then
            Return
        End If

        Dim dev As Boolean = Me.SelectState

        If (dev = False) Then
            Me.BackgroundImage = Me.GetNormalImage()
        Else
            Me.BackgroundImage = Me.GetPressedImage()
        End If

    End Sub

    ''' <summary>
    ''' Both bounds are inclusive. With diff at (480,290) and a width of 192, a cursor X of 672
    ''' gives 192 and counts as inside, while 673 gives 193 and falls outside. MousePosition is read
    ''' in screen coordinates at the time of the call.
    ''' </summary>
    Private Function ClientDestination() As Boolean
        Dim rs As Boolean
        Dim ps As Point = MousePosition
        Dim X As Boolean
        Dim Z As Boolean

        X = ((ps.X - Me.diff.X) >= 0 And (ps.X - Me.diff.X) <= Me.Width)

        If (X = False) Then
            rs = False
        Else
            Z = ((ps.Y - Me.diff.Y) >= 0 And (ps.Y - Me.diff.Y) <= Me.Height)

            If (Z = False) Then
                rs = False
            Else
                rs = True
            End If
        End If

        Return rs
    End Function

    ''' <summary>
    ''' Label text and colour are set here rather than in the setters, which is why each caption
    ''' setter calls Refresh.
    ''' </summary>
    Private Sub Button_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Me.Label1.ForeColor = Me.m_color
        Me.Label1.Text = Me.m_label

    End Sub

    ''' <summary>
    ''' The click handlers raise Activated with the clicked child as sender, not always this
    ''' control. They do not test ClientDestination.
    ''' </summary>
    Private Sub Button_MouseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.MouseClick
        RaiseEvent Activated(sender, e)
    End Sub

    Private Sub Button_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        RaiseEvent Activated(sender, e)
    End Sub

    Private Sub Button_MouseClick2(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel2.MouseClick
        RaiseEvent Activated(sender, e)
    End Sub

    ''' <summary>
    ''' Style flags are set later, in the Load handler, not in the constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub
End Class
End Namespace
