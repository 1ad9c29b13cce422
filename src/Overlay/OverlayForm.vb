' Draws a layered, click-through window around a borderless form, extending 5 pixels past each of
' its edges, and keeps that form in front of it. The constructor copies the followed form's
' topmost state, icon and caption and subscribes to its location, size and visibility events. It
' then paints once and sets the click-through style. Painting draws a nine-slice image into a
' 32-bit bitmap and hands it to UpdateLayeredWindow through a screen-compatible memory DC, so the
' window's pixels and alpha come only from that bitmap. StyleHelper separately ORs bits into a
' control's standard window style.
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports LayeredWindows

Namespace Overlay

    Partial Friend Class OverlayForm

        ''' <summary>
        ''' The form the overlay follows. It is set in the constructor and read by all three event
        ''' handlers and by RenderLayeredBitmap for sizing.
        ''' </summary>
        Private t As Form

        Public Sub New(ByVal t As BorderlessWindow.DesignerFormBase)
            InitializeOverlay(Me)
            ' The field must be set before any line below reads t; InitializeOverlay runs earlier
            ' and does not touch it.
            Me.t = t
            InitializeComponent()
            Me.TopMost = t.TopMost
            t.BringToFront()
            Me.ShowInTaskbar = False
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            ' For example, a followed form at (100, 50) sized 300 by 200 gives an overlay at (95,
            ' 45) sized 310 by 210, a 5-pixel margin on every side. The event handlers below keep
            ' this same offset.
            Me.Location = New Point(t.Location.X - 5, t.Location.Y - 5)
            Me.Icon = t.Icon ' 设置图标相同
            Me.ShowIcon = t.ShowIcon
            Me.Width = t.Width + 10
            Me.Height = t.Height + 10
            Me.Text = t.Text ' 标题
            AddHandler t.LocationChanged, New EventHandler(AddressOf t_LocationChanged)
            AddHandler t.SizeChanged, New EventHandler(AddressOf t_SizeChanged)
            AddHandler t.VisibleChanged, New EventHandler(AddressOf t_VisiableChanged)
            ' Reading Handle inside this call creates the window with the layered extended style
            ' from CreateParams, which UpdateLayeredWindow needs; the click-through bits are then
            ' ORed onto that style.
            RenderLayeredBitmap()
            SetClickThroughStyle()
        End Sub

        Private Sub AttachToTarget()
            Me.TopMost = t.TopMost
            t.BringToFront()
            Me.ShowInTaskbar = False
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            Me.Location = New Point(t.Location.X - 5, t.Location.Y - 5)
            Me.Icon = t.Icon ' 设置图标相同
            Me.ShowIcon = t.ShowIcon
            Me.Width = t.Width + 10
            Me.Height = t.Height + 10
            Me.Text = t.Text ' 标题
            AddHandler t.LocationChanged, New EventHandler(AddressOf t_LocationChanged)
            AddHandler t.SizeChanged, New EventHandler(AddressOf t_SizeChanged)
            AddHandler t.VisibleChanged, New EventHandler(AddressOf t_VisiableChanged)
            RenderLayeredBitmap()
            SetClickThroughStyle()
        End Sub

        Protected Overrides ReadOnly Property CreateParams() As CreateParams
            Get
                ' Adding the bit here makes the window layered from the moment its handle exists,
                ' before SetClickThroughStyle runs.
                Dim cp As CreateParams = MyBase.CreateParams
                cp.ExStyle = cp.ExStyle Or &H80000 ' WS_EX_LAYERED
                Return cp
            End Get
        End Property

        Private Sub InitializeStyles()
            Me.SetStyle(ControlStyles.UserPaint Or _
                ControlStyles.ResizeRedraw Or _
                ControlStyles.AllPaintingInWmPaint Or _
                ControlStyles.DoubleBuffer Or _
                ControlStyles.OptimizedDoubleBuffer, True)
            Me.UpdateStyles()
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        End Sub

        Private Sub t_LocationChanged(ByVal sender As Object, ByVal e As EventArgs)
            Me.Location = New Point(t.Left - 5, t.Top - 5)
        End Sub

        Private Sub t_SizeChanged(ByVal sender As Object, ByVal e As EventArgs)
            Me.Width = t.Width + 10
            Me.Height = t.Height + 10
            ' Only a size change repaints, since the bitmap is built at the followed form's size
            ' plus 10; a move just shifts the existing layered content.
            RenderLayeredBitmap()
        End Sub

        Private Sub t_VisiableChanged(ByVal sender As Object, ByVal e As EventArgs)
            ' Shows or hides the overlay together with the followed form.
            Me.Visible = t.Visible
        End Sub

        Private Sub SetClickThroughStyle()
            Dim exStyle As Integer = NativeWindowMethods.GetWindowLong(Me.Handle, -20)
            ' Index -20 is the extended style. The style read above is kept, with WS_EX_LAYERED
            ' (&H80000) and WS_EX_TRANSPARENT (&H20), which lets mouse input fall through to the
            ' windows below.
            Dim result As Integer = NativeWindowMethods.SetWindowLong(Me.Handle, -20, exStyle Or &H80020)
        End Sub

        ''' <summary>
        ''' Called from the constructor and on each size change of the followed form; each call
        ''' builds a fresh bitmap and pushes it to the window in one UpdateLayeredWindow call.
        ''' </summary>
        Public Sub RenderLayeredBitmap()
            Dim bmp As Bitmap
            '定义闭合图形
            Dim rect As Rectangle
            '创建GDI+绘图对象
            Dim grphs As System.Drawing.Graphics
            Dim oldBits As IntPtr
            Dim hScreenDC As IntPtr
            Dim hBitmap As IntPtr
            Dim hMemDC As IntPtr
            Dim saveInHmnBmp As Boolean
            Dim topSize As NativeWindowMethods.NativeSize
            Dim pBlend As NativeWindowMethods.BlendFunction
            Dim srcLoc As NativeWindowMethods.NativePoint

            bmp = New Bitmap(t.Width + 10, t.Height + 10)
            '定义闭合图形
            rect = New Rectangle(20, 20, 20, 20)
            '创建GDI+绘图对象
            grphs = Graphics.FromImage(bmp)
            grphs.SmoothingMode = SmoothingMode.HighQuality
            grphs.PixelOffsetMode = PixelOffsetMode.HighQuality
            Rendering.NineSliceRenderer.DrawNineSlice(grphs, Resources.ImageAssets.GetBitmap60(), Me.ClientRectangle, Rectangle.FromLTRB(rect.X, rect.Y, rect.Width, rect.Height), 1, 1)

            ' UpdateLayeredWindow with per-pixel alpha needs 32-bit pixels that carry alpha, so
            ' any other format is refused before any GDI handle is made from the bitmap.
            saveInHmnBmp = Not Image.IsCanonicalPixelFormat(bmp.PixelFormat) Or Not Image.IsAlphaPixelFormat(bmp.PixelFormat)
            If saveInHmnBmp Then
                Throw New ApplicationException("The bitmap must be a 32-bit image with an alpha channel.")
            End If

            oldBits = IntPtr.Zero
            '获取屏幕的设备上下文
            hScreenDC = NativeWindowMethods.GetDC(IntPtr.Zero)
            hBitmap = IntPtr.Zero
            '建立一个与屏幕设备上下文兼容的内存设备上下文
            hMemDC = NativeWindowMethods.CreateCompatibleDC(hScreenDC)
            Try
                Dim topLoc As New NativeWindowMethods.NativePoint(Me.Left, Me.Top)
                topSize = New NativeWindowMethods.NativeSize(Me.Width, Me.Height)
                pBlend = New NativeWindowMethods.BlendFunction()
                srcLoc = New NativeWindowMethods.NativePoint(0, 0)
                ' The GDI bitmap is created inside Try, so the Finally block can tell from a
                ' nonzero handle whether it must be selected out and deleted.
                hBitmap = bmp.GetHbitmap(Color.FromArgb(0))
                '选择新的GDI+位图图象进入设备上下文
                oldBits = NativeWindowMethods.SelectObject(hMemDC, hBitmap)
                ' BlendOp 0 is AC_SRC_OVER, SourceConstantAlpha 255 leaves the per-pixel alpha
                ' unscaled, and AlphaFormat 1 is AC_SRC_ALPHA, telling Windows the bitmap carries
                ' its own alpha.
                pBlend.BlendOp = 0
                pBlend.SourceConstantAlpha = Byte.Parse("255")
                pBlend.AlphaFormat = 1
                pBlend.BlendFlags = 0
                ' Flag 2 is ULW_ALPHA, so the blend function is applied; the same call moves the
                ' window to topLoc and sizes it to topSize.
                NativeWindowMethods.UpdateLayeredWindow(Me.Handle, hScreenDC, topLoc, topSize, hMemDC, srcLoc, 0, pBlend, 2)
            Finally
                If hBitmap <> IntPtr.Zero Then
                    ' The old bitmap goes back into the memory DC first, because a GDI bitmap
                    ' still selected into a DC cannot be deleted.
                    NativeWindowMethods.SelectObject(hMemDC, oldBits)
                    NativeWindowMethods.DeleteObject(hBitmap)
                End If
                ' GetDC pairs with ReleaseDC and CreateCompatibleDC with DeleteDC; both run even
                ' if drawing or a native call fails.
                NativeWindowMethods.ReleaseDC(IntPtr.Zero, hScreenDC)
                NativeWindowMethods.DeleteDC(hMemDC)
                ' The GDI+ bitmap and its Graphics are made anew on each call, so they go too.
                grphs.Dispose()
                bmp.Dispose()
            End Try
        End Sub

        Private Shared Sub InitializeOverlay(ByVal form As OverlayForm)
        End Sub

        Private Sub FrmShadow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        End Sub

        Partial Friend Class StyleHelper

            Public Sub New()
                InitializeHelper(Me)
            End Sub

            Private Shared Sub InitializeHelper(ByVal helper As StyleHelper)
            End Sub

            Public Shared Sub AddLayeredStyles(ByVal frm As Object)
                ' Index -16 is the standard window style, not the extended one. There, &H80000 and
                ' &H20000 are WS_SYSMENU and WS_MINIMIZEBOX. The argument must be a Control, or
                ' DirectCast throws.
                Dim style As Integer = NativeWindowMethods.GetWindowLong(CType(New HandleRef(frm, DirectCast(frm, Control).Handle), IntPtr), -16)
                NativeWindowMethods.SetWindowLong(CType(New HandleRef(frm, DirectCast(frm, Control).Handle), IntPtr), -16, style Or &H80000 Or &H20000)
            End Sub

        End Class

    End Class

End Namespace
