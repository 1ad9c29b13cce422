' Holds the appearance and paging settings of a paged grid user control and paints its top
' gradient bar. Each property is backed by a private field with a default set in the variables
' region. Setters for text, font, font color, bar height and bar visibility push the new value
' straight into the child controls DateList, TopBar and BottomBar. The gradient color setters only
' store the color and call Invalidate, and PaintBars reads the top colors again each time TopBar
' raises Paint. Most setters compare the old and new values first and do nothing when they are
' equal, while the paging properties just store and return their values.
#Region "  命名空间 "
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
#End Region

Namespace App.Grids
Partial Friend Class PagedGridControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Declared Friend, so only code in the same assembly can attach handlers of type HandlerChain.
    ''' </summary>
    Friend Event Handlers As HandlerChain

#Region " 变量声明 "

    ''' <summary>
    ''' Both line colors have alpha 200, so under SourceOver compositing a border drawn with them
    ''' blends with the pixels beneath instead of covering them.
    ''' </summary>
    Private _topLineColor As Color = Color.FromArgb(200, 96, 155, 173)
    Private _bottomLineColor As Color = Color.FromArgb(200, 96, 155, 173)
    ''' <summary>
    ''' The left ends share one grey and the right ends share one near-white, so by default both
    ''' bars fade the same way from left to right.
    ''' </summary>
    Private _topLeftColor As Color = Color.FromArgb(191, 197, 202)
    Private _topRightColor As Color = Color.FromArgb(245, 251, 251)
    Private _bottomLeftColor As Color = Color.FromArgb(191, 197, 202)
    Private _bottomRightColor As Color = Color.FromArgb(245, 251, 251)
    ''' <summary>
    ''' Backs ShowTopGradient, and _showBottomGradient backs ShowBottomGradient; both bars start
    ''' visible.
    ''' </summary>
    Private _showTopGradient As Boolean = True
    Private _showBottomGradient As Boolean = True
    ''' <summary>
    ''' The height setters push a value to the bar only when it differs from these fields, so
    ''' setting the default of 30 again leaves the bar's own height unchanged.
    ''' </summary>
    Private _topGradientHeight As Integer = 30
    Private _bottomGradientHeight As Integer = 40
    ''' <summary>
    ''' These text fields are typed Object but hold strings, and their getters turn them back into
    ''' strings with CStr.
    ''' </summary>
    Private _topText As Object = ""
    ''' <summary>
    ''' The default display font's name, the one the grid's own cell styles use.
    ''' </summary>
    Private Const m7 As String = "微软雅黑"
    ''' <summary>
    ''' Typed Object, so the getter casts it back with CType, and the setter relies on implicit
    ''' conversion when handing it to DateList.Font.
    ''' </summary>
    Private _displayFont As Object = New Font(m7, 9)
    Private _displayFontColor As Color = Color.FromArgb(0, 0, 0)
    ''' <summary>
    ''' A Long, although _maxValue narrows the initial value to an Integer.
    ''' </summary>
    Private _pageSize As Long = 60000
    Private _pagingEnabled As Boolean = True
    Private _tableName As Object = ""
    Private _recordCount As Integer = 0
    ''' <summary>
    ''' The page index starts at 1, while the page and record counts start at 0.
    ''' </summary>
    Private _pageIndex As Integer = 1
    Private _pageCount As Integer = 0
    ''' <summary>
    ''' Field initializers run in declaration order, so PageSize already returns _pageSize here:
    ''' 60000, which fits in an Integer.
    ''' </summary>
    Private _maxValue As Integer = CInt(PageSize)
    Private _selectText As Object = ""
    Private _columnsText As Object = ""
    Private _conditionText As Object = ""
    Private _captionText As Object = ""
    Private _barStyle As BarStyle = BarStyle.Normal
    Private _autoNumbering As Boolean = False
#End Region

#Region " 属性说明 "
    <Description("表格名称."), Category("BSProperty")> _
    Public Property TableName() As String
        Get
            Return CStr(_tableName)
        End Get
        Set(ByVal value As String)
            _tableName = value
        End Set
    End Property

    <Description("是否开启分页."), Category("BSProperty")> _
    Public Property PagingEnabled() As Boolean
        Get
            Return _pagingEnabled
        End Get
        Set(ByVal value As Boolean)
            _pagingEnabled = value
        End Set
    End Property

    <Category("BSProperty"), Description("底部线条颜色.")>
    Public Property BottomLineColor() As Color
        Get
            Return _bottomLineColor
        End Get
        Set(ByVal Value As Color)
            _bottomLineColor = Value
        End Set
    End Property


    <Description("顶部线条颜色."), Category("BSProperty")> _
    Public Property TopLineColor() As Color
        Get
            Return _topLineColor
        End Get
        Set(ByVal Value As Color)
            _topLineColor = Value
        End Set
    End Property
    <Category("BSProperty"), Description("分页数.")>
    Public Property PageSize() As Long
        Get
            Return _pageSize
        End Get
        Set(ByVal Value As Long)
            _pageSize = Value
        End Set
    End Property

    <Description("显示字体颜色."), Category("BSProperty")> _
    Public Overloads Property DisplayFontColor() As Color
        Get
            Return _displayFontColor
        End Get
        Set(ByVal Value As Color)
            _displayFontColor = Value
            ' Mirroring the color onto DateList makes it show at once, without waiting for a
            ' repaint.
            DateList.ForeColor = _displayFontColor
        End Set
    End Property

    <Description("显示字体."), Category("BSProperty")> _
    Public Overloads Property DisplayFont() As Font
        Get
            Return CType(_displayFont, Font)
        End Get
        Set(ByVal Value As Font)
            _displayFont = Value
            DateList.Font = _displayFont
        End Set
    End Property
    <Category("BSProperty"), Description("顶部显示的文字.")>
    Public Overloads Property TopText() As String
        Get
            Return CStr(_topText)
        End Get
        Set(ByVal Value As String)
            Dim achangelast As Boolean
            ' In VB string comparison, Nothing equals an empty string, so setting Nothing while
            ' the text is empty counts as no change and DateList is not touched.
            achangelast = CStr(_topText) <> Value
            If achangelast Then
                _topText = Value
                DateList.Text = _topText
            End If
        End Set
    End Property


    <Category("BSProperty"), Description("底部渐变条的高度.")>
    Public Overloads Property BottomGradientHeight() As Integer
        Get
            Return _bottomGradientHeight
        End Get
        Set(ByVal Value As Integer)
            Dim achangelastheight As Boolean
            ' Skipping an equal value avoids resizing BottomBar and the layout pass that follows.
            achangelastheight = _bottomGradientHeight <> Value
            If achangelastheight Then
                _bottomGradientHeight = Value
                BottomBar.Height = _bottomGradientHeight
            End If
        End Set
    End Property
    <Category("BSProperty"), Description("顶部渐变条的高度.")>
    Public Overloads Property TopGradientHeight() As Integer
        Get
            Return _topGradientHeight
        End Get
        Set(ByVal Value As Integer)
            Dim achnagcolor As Boolean
            achnagcolor = _topGradientHeight <> Value
            If achnagcolor Then
                _topGradientHeight = Value
                TopBar.Height = _topGradientHeight
            End If
        End Set
    End Property

    <Category("BSProperty"), Description("顶部渐变条左边颜色.")>
    Public Overloads Property TopLeftColor() As Color
        Get
            Return _topLeftColor
        End Get
        Set(ByVal Value As Color)
            Dim maycolor As Boolean

            ' Invalidate only asks this control to repaint, and the new color is read when
            ' painting happens.
            maycolor = _topLeftColor <> Value
            If maycolor Then
                _topLeftColor = Value
                Invalidate()
            End If
        End Set
    End Property
    <Category("BSProperty"), Description("顶部渐变条右边颜色.")>
    Public Overloads Property TopRightColor() As Color
        Get
            Return _topRightColor
        End Get
        Set(ByVal Value As Color)
            Dim maycolor As Boolean

            maycolor = _topRightColor <> Value
            If maycolor Then
                _topRightColor = Value
                Invalidate()
            End If
        End Set
    End Property


    <Category("BSProperty"), Description("底部渐变条左边颜色.")>
    Public Overloads Property BottomLeftColor() As Color
        Get
            Return _bottomLeftColor
        End Get
        Set(ByVal Value As Color)
            Dim maycolor As Boolean
            maycolor = _bottomLeftColor <> Value
            If maycolor Then
                _bottomLeftColor = Value
                Invalidate()
            End If
        End Set
    End Property
    <Category("BSProperty"), Description("底部渐变条右边颜色.")>
    Public Overloads Property BottomRightColor() As Color
        Get
            Return _bottomRightColor
        End Get
        Set(ByVal Value As Color)
            Dim maycolor As Boolean
            maycolor = _bottomRightColor <> Value
            If maycolor Then
                _bottomRightColor = Value
                Invalidate()
            End If
        End Set
    End Property


    <Category("BSProperty"), Description("是否显示顶部渐变条.")>
    Public Overloads Property ShowTopGradient() As Boolean
        Get
            Return _showTopGradient
        End Get
        Set(ByVal Value As Boolean)
            Dim achangelast As Boolean
            achangelast = _showTopGradient <> Value
            If achangelast Then
                _showTopGradient = Value
                ' The bar's Visible state follows the field, so a hidden bar takes up no layout
                ' space.
                TopBar.Visible = _showTopGradient
            End If
        End Set
    End Property
    <Category("BSProperty"), Description("是否显示底部渐变条.")>
    Public Overloads Property ShowBottomGradient() As Boolean
        Get
            Return _showBottomGradient
        End Get
        Set(ByVal Value As Boolean)
            Dim achangelast As Boolean
            achangelast = _showBottomGradient <> Value
            If achangelast Then
                _showBottomGradient = Value
                BottomBar.Visible = _showBottomGradient
            End If
        End Set
    End Property

#End Region

#Region " 控件初始化 "

    ''' <summary>
    ''' Field initializers have already run before InitializeComponent creates the child controls,
    ''' and none of them call setters. Setters that write to DateList, TopBar or BottomBar need
    ''' those controls, so they work only after construction.
    ''' </summary>
    Sub New()
        InitializeComponent()
    End Sub
#End Region

#Region " 方法 "

    ''' <summary>
    ''' Runs only for TopBar's Paint event and draws with the top colors and the top line color.
    ''' </summary>
    Private Sub PaintBars(ByVal sender As Object, ByVal e As PaintEventArgs) Handles TopBar.Paint
        Dim mygra As Graphics
        Dim pen As Pen
        Dim rect As Rectangle
        Dim linersgraBrush As LinearGradientBrush

        mygra = e.Graphics
        pen = New Pen(_topLineColor, 1)
        ' For a bar 200 pixels wide and 30 high, rect is (0, 0, 199, 30). The fill covers x 0 to
        ' 198 and the border's right edge falls at x 199, the bar's last pixel column.
        rect = New Rectangle(0, 0, TopBar.Width - 1, TopBar.Height)
        ' The colors are read through the properties at paint time, so a change made through
        ' TopLeftColor or TopRightColor appears on the next repaint.
        linersgraBrush = New LinearGradientBrush(rect, TopLeftColor, TopRightColor, LinearGradientMode.Horizontal)

        With mygra
            ' Clearing first gives pixels the gradient does not cover a fixed light grey instead
            ' of leftover content. This includes the right column under the border, where the
            ' semi-transparent line then blends onto that grey.
            .Clear(Color.FromArgb(250, 250, 250))
            .CompositingMode = CompositingMode.SourceOver
            .CompositingQuality = CompositingQuality.HighQuality
            .InterpolationMode = InterpolationMode.HighQualityBicubic
            .PixelOffsetMode = PixelOffsetMode.HighSpeed
            .SmoothingMode = SmoothingMode.HighQuality
            .TextRenderingHint = TextRenderingHint.ClearTypeGridFit
            ' The fill comes before the outline so the border stays on top of the gradient.
            .FillRectangle(linersgraBrush, rect)
            .DrawRectangle(pen, rect)
        End With

        ' A new pen and brush are created on every paint and disposed here, so GDI+ handles do not
        ' build up over repeated repaints.
        linersgraBrush.Dispose()
        pen.Dispose()
    End Sub
#End Region


End Class
End Namespace
