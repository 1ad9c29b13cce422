' Builds an image-skinned card whose background switches among back, normal, hover and pressed
' images depending on mouse state and the IsActive flag, and recolors an inner label to match. The
' mouse handlers listen on both the control and Label1, so moving over the label does not break
' hover tracking. The Paint handler copies the label color and text from the fields on each
' repaint, which is why the property setters call Refresh. A click on either the card or the label
' raises StateChanged, and the subscriber decides whether to set IsActive.
Namespace HoverPanels

Partial Class HoverCard
  Inherits UserControl
#Region "变量定义"
  Private mBackImage As Object
  Private mNormalImage As Object
  Private mPressedImage As Object
  Private mHoverImage As Object
  Private mIsActive As Boolean
  Private mCaptionText As Object = ""
  Private mLabelColor As Color = Color.White
  Private mOpacity As Integer = 255
  Friend Event StateChanged As EventHandler
  ''' <summary>
  ''' Screen position of the clicked control's origin, recorded at mouse down and checked by
  ''' CheckCurrentPoint at mouse up.
  ''' </summary>
  Private mCurrentPoint As Point
  ''' <summary>
  ''' True between MouseEnter and MouseLeave; Paint combines it with mIsActive to choose the label
  ''' color.
  ''' </summary>
  Private mIsHover As Boolean = False
#End Region
#Region "属性操作"
  Public Property BackImage() As Image
    Get
      Return mBackImage
    End Get
    Set(ByVal value As Image)
      mBackImage = value
      Me.Refresh()
      Me.BackgroundImage = mBackImage
    End Set
  End Property
  Public Property IsActive() As Boolean
    Get
      Return mIsActive
    End Get
    Set(ByVal value As Boolean)
      ' An inactive card shows BackImage and an active one shows HoverImage, so an active card
      ' keeps its hover look after the mouse leaves.
      mIsActive = value
      If Not mIsActive Then
        Me.BackgroundImage = mBackImage
      Else
        Me.BackgroundImage = mHoverImage
      End If
      Me.Refresh()
    End Set
  End Property
  '普通状态
  Public Property NormalImage() As Image
    Get
      Return mNormalImage
    End Get
    Set(ByVal value As Image)
      mNormalImage = value
      Me.Refresh()
    End Set
  End Property
  '鼠标经过时状态
  Public Property HoverImage() As Image
    Get
      Return mHoverImage
    End Get
    Set(ByVal value As Image)
      mHoverImage = value
      Me.Refresh()
    End Set
  End Property
  '鼠标按下时状态
  Public Property PressedImage() As Image
    Get
      Return mPressedImage
    End Get
    Set(ByVal value As Image)
      mPressedImage = value
      Me.Refresh()
    End Set
  End Property
  Public Property CaptionText() As String
    Get
      Return mCaptionText
    End Get
    Set(ByVal value As String)
      mCaptionText = value
      Me.Refresh()
    End Set
  End Property
  '字体颜色
  Public Property LabelColor() As Color
    Get
      Return mLabelColor
    End Get
    Set(ByVal value As Color)
      mLabelColor = value
      Me.Refresh()
    End Set
  End Property
  '透明度
  Public Property Opacity() As Integer
    Get
      Return mOpacity
    End Get
    Set(ByVal value As Integer)
      mOpacity = value
      Me.Refresh()
    End Set
  End Property
#End Region
#Region "内部私有方法"
  Public Sub New()
    MyBase.New()
    ' The Load handler is attached here, so UCItem_Load later turns on the double-buffered
    ' painting styles.
    AttachLoad(Me)
    Me.InitializeComponent()
  End Sub
  Private Sub UCItem_Load(ByVal sender As Object, ByVal e As EventArgs)
    '用于设计面板拖动时,防止闪烁
    Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
    Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
    Me.SetStyle(ControlStyles.UserPaint, True)
  End Sub
#End Region

#Region "事件操作"
  Private Sub UCItem_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MyBase.MouseDown, Label1.MouseDown
    Me.BackgroundImage = Me.PressedImage
    ' e is relative to whichever control got the press, so subtracting it from the screen position
    ' gives that control's screen origin; pressing at screen (500,300) with e=(20,10) stores
    ' (480,290).
    mCurrentPoint.X = MousePosition.X - e.X
    mCurrentPoint.Y = MousePosition.Y - e.Y
  End Sub
  Private Sub UCItem_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.MouseEnter, Label1.MouseEnter
    mIsHover = True
    If mIsActive Then
      Me.BackgroundImage = Me.HoverImage
    Else
      Me.BackgroundImage = Me.NormalImage
    End If
  End Sub
  Private Sub UCItem_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.MouseLeave, Label1.MouseLeave
    mIsHover = False
    If mIsActive Then
      Me.BackgroundImage = Me.HoverImage
      Me.Label1.ForeColor = Color.White
    Else
      Me.BackgroundImage = Me.BackImage
      Me.Label1.ForeColor = mLabelColor
    End If
  End Sub
  Private Sub UCItem_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MyBase.MouseUp, Label1.MouseUp
    ' A release outside the card's rectangle returns early, leaving the pressed image until the
    ' next enter or leave event.
    Dim currentPoint As Boolean = Me.CheckCurrentPoint
    If Not currentPoint Then
      Return
    End If
    If mIsActive Then
      Me.BackgroundImage = Me.HoverImage
      Me.Label1.ForeColor = Color.White
    Else
      Me.BackgroundImage = Me.NormalImage
      Me.Label1.ForeColor = mLabelColor
    End If
  End Sub
  Private Function CheckCurrentPoint() As Boolean
    Dim flag2 As Boolean
    Dim currentPoint As Point = MousePosition
    ' Both edges count as inside; with a stored origin X of 480 and a width of 100, releasing at
    ' screen X 585 gives 105, so the check fails.
    Dim ifgtx As Boolean = currentPoint.X - (Me.mCurrentPoint.X) >= 0 And currentPoint.X - (Me.mCurrentPoint.X) <= Me.Width
    If ifgtx Then
      Dim ifgty As Boolean = currentPoint.Y - (Me.mCurrentPoint.Y) >= 0 And currentPoint.Y - (Me.mCurrentPoint.Y) <= Me.Height
      If ifgty Then
        flag2 = True
      Else
        flag2 = False
      End If
    Else
      flag2 = False
    End If
    Return flag2
  End Function
  Private Sub UCItem_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles MyBase.Paint
    ' Repaints triggered by any setter reapply the color, white when active or hovered and
    ' LabelColor otherwise, and refresh the caption text.
    If (Me.mIsActive Or Me.mIsHover) Then
      Me.Label1.ForeColor = Color.White
    Else
      Me.Label1.ForeColor = Me.mLabelColor
    End If
    Me.Label1.Text = Me.mCaptionText
  End Sub
  Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click
    ' The original sender is forwarded, so subscribers may receive Label1 rather than the card.
    RaiseEvent StateChanged(sender, e)
  End Sub
  Private Sub ControlOnMouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MyBase.MouseClick
    RaiseEvent StateChanged(sender, e)
  End Sub
#End Region
  Private Sub AttachLoad(ByVal card As HoverCard)
    AddHandler card.Load, AddressOf UCItem_Load
  End Sub
End Class
End Namespace
