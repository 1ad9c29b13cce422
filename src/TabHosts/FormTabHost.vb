Imports System.Collections.ObjectModel
Imports System.Drawing.Drawing2D

Namespace TabHosts
    ''' <summary>
    ''' The tab host of the main window and of the base-data window. Each form added through
    ''' Pages.AddForm becomes a FormTabPage under a tab in the strip at the top. A click on a tab
    ''' selects its page; a click on a tab's close button closes its form, and the page of a closed
    ''' form goes away.
    ''' </summary>
    Public Class FormTabHost
        Inherits Control

        ''' <summary>
        ''' The outline of the tabs.
        ''' </summary>
        Public Enum TabStyle
            Rectangle = 0
            Rounded = 1
            Slanted = 2
        End Enum

        ''' <summary>
        ''' Raised through PaintTab for each tab before it is drawn: TabHeight is the tab's height,
        ''' Points its outline in the tab's own coordinates (bottom-left, two top-left corner
        ''' points, two top-right corner points, bottom-right). A handler may move the points.
        ''' </summary>
        Public Class TabPaintEventArgs
            Inherits EventArgs

            Public Sub New(ByVal height As Integer, ByVal outline As Point())
                TabHeight = height
                Points = outline
            End Sub

            Public ReadOnly Property TabHeight As Integer
            Public ReadOnly Property Points As Point()
        End Class

        ''' <summary>
        ''' The pages in tab order; each one is also a child control of the FormTabHost.
        ''' </summary>
        Public Class PageCollection
            Inherits Collection(Of FormTabPage)

            Private ReadOnly _owner As FormTabHost

            Friend Sub New(ByVal owner As FormTabHost)
                _owner = owner
            End Sub

            ''' <summary>
            ''' Adds form as a new page, shows it there and selects the page.
            ''' </summary>
            Public Function AddForm(ByVal form As Form) As FormTabPage
                Dim page As New FormTabPage(form)
                Add(page)
                AddHandler form.Disposed, Sub(sender, e)
                                              If Remove(page) AndAlso Not page.Disposing Then page.Dispose()
                                          End Sub
                form.Show()
                SelectPage(page)
                Return page
            End Function

            ''' <summary>
            ''' Selects page.
            ''' </summary>
            Public Sub SelectPage(ByVal page As FormTabPage)
                _owner.SelectPage(page)
            End Sub

            Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As FormTabPage)
                MyBase.InsertItem(index, item)
                item.Visible = False
                item.Bounds = _owner.PageBounds
                _owner.Controls.Add(item)
                _owner.Invalidate()
            End Sub

            ''' <summary>
            ''' Removing the selected page selects the one that takes its place in the tab order.
            ''' </summary>
            Protected Overrides Sub RemoveItem(ByVal index As Integer)
                Dim page As FormTabPage = Me(index)
                MyBase.RemoveItem(index)
                _owner.Controls.Remove(page)
                If page Is _owner._selected Then
                    _owner._selected = Nothing
                    If Count > 0 Then _owner.SelectPage(Me(Math.Min(index, Count - 1)))
                End If
                _owner.Invalidate()
            End Sub
        End Class

        Private _selected As FormTabPage
        Private _hotIndex As Integer = -1
        Private _hotClose As Integer = -1
        Private _pressedClose As Integer = -1

        Public Event PaintTab As EventHandler(Of TabPaintEventArgs)

        Public Sub New()
            Pages = New PageCollection(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        End Sub

        ''' <summary>
        ''' The pages.
        ''' </summary>
        Public ReadOnly Property Pages As PageCollection

#Region "Appearance"
        ''' <summary>Strip background, top and bottom of its gradient.</summary>
        Public Property StripTopColor As Color = SystemColors.Control
        Public Property StripBottomColor As Color = SystemColors.Control
        ''' <summary>The line under the strip.</summary>
        Public Property StripLineColor As Color = SystemColors.ControlDark
        ''' <summary>Strip background image, drawn over the gradient.</summary>
        Public Property StripImage As Image
        ''' <summary>Back colour of the page area.</summary>
        Public Property PageBackColor As Color = SystemColors.Control
        ''' <summary>Caption colour of the selected tab (the others use ForeColor).</summary>
        Public Property SelectedTextColor As Color = SystemColors.ControlText
        ''' <summary>Selected tab: gradient top, bottom, outline.</summary>
        Public Property SelectedTopColor As Color = SystemColors.Window
        Public Property SelectedBottomColor As Color = SystemColors.Window
        Public Property SelectedBorderColor As Color = SystemColors.ControlDark
        ''' <summary>Tab under the mouse (when HotTracking): gradient top, bottom, outline.</summary>
        Public Property HotTopColor As Color = SystemColors.ControlLightLight
        Public Property HotBottomColor As Color = SystemColors.ControlLight
        Public Property HotBorderColor As Color = SystemColors.ControlDark
        ''' <summary>Other tabs: gradient top, bottom, outline.</summary>
        Public Property TabTopColor As Color = SystemColors.ControlLight
        Public Property TabBottomColor As Color = SystemColors.Control
        Public Property TabBorderColor As Color = SystemColors.ControlDark
        ''' <summary>Close buttons shown on the tabs.</summary>
        Public Property ShowCloseButtons As Boolean = True
        ''' <summary>Close button images: normal, under the mouse, pressed (none: a cross is drawn).</summary>
        Public Property CloseImage As Image
        Public Property CloseHotImage As Image
        Public Property ClosePressedImage As Image
        ''' <summary>Close button back colours: normal, under the mouse, pressed; and its outline.</summary>
        Public Property CloseBackColor As Color = Color.Transparent
        Public Property CloseHotBackColor As Color = SystemColors.ControlLight
        Public Property ClosePressedBackColor As Color = SystemColors.ControlDark
        Public Property CloseBorderColor As Color = Color.Transparent
        ''' <summary>Cross colours of the close button: normal, under the mouse, pressed.</summary>
        Public Property CloseCrossColor As Color = SystemColors.ControlDarkDark
        Public Property CloseHotCrossColor As Color = SystemColors.ControlText
        Public Property ClosePressedCrossColor As Color = SystemColors.ControlText
        ''' <summary>Page area border (drawn when ShowPageBorder) and its colour.</summary>
        Public Property ShowPageBorder As Boolean
        Public Property PageBorderColor As Color = SystemColors.ControlDark
        ''' <summary>Tab under the mouse drawn in its own colours.</summary>
        Public Property HotTracking As Boolean = True
        ''' <summary>The hosted form's icon drawn on its tab, at size TabIconSize (empty: 16 x 16).</summary>
        Public Property ShowIcons As Boolean
        Public Property TabIconSize As Size
        ''' <summary>Selected caption bold.</summary>
        Public Property BoldSelectedText As Boolean
        ''' <summary>Captions centred (else left-aligned).</summary>
        Public Property CenterText As Boolean
        Public Property TabShape As TabStyle = TabStyle.Rounded
        ''' <summary>Tab outline width.</summary>
        Public Property TabBorderWidth As Integer = 1
        ''' <summary>Close button size.</summary>
        Public Property CloseButtonSize As Integer = 15
        ''' <summary>Space between tabs (negative: they overlap).</summary>
        Public Property TabSpacing As Integer
        ''' <summary>Indent of the first tab.</summary>
        Public Property FirstTabIndent As Integer = 4
        ''' <summary>Smallest and largest tab width.</summary>
        Public Property MinimumTabWidth As Integer = 80
        Public Property MaximumTabWidth As Integer = 180
#End Region

        ''' <summary>
        ''' The selected page, Nothing when there is none.
        ''' </summary>
        Friend ReadOnly Property SelectedPage As FormTabPage
            Get
                Return _selected
            End Get
        End Property

        Private Sub SelectPage(ByVal page As FormTabPage)
            If Not Pages.Contains(page) Then Return
            _selected = page
            For Each item As FormTabPage In Pages
                item.Visible = item Is page
            Next
            Invalidate()
        End Sub

        Private ReadOnly Property StripHeight As Integer
            Get
                Return Math.Max(Font.Height, CloseButtonSize) + 10
            End Get
        End Property

        Private ReadOnly Property PageBounds As Rectangle
            Get
                Return New Rectangle(0, StripHeight, Width, Math.Max(0, Height - StripHeight))
            End Get
        End Property

        Private ReadOnly Property IconSize As Size
            Get
                Return If(TabIconSize.IsEmpty, New Size(16, 16), TabIconSize)
            End Get
        End Property

        Private Function TabWidth(ByVal page As FormTabPage) As Integer
            Dim width As Integer = TextRenderer.MeasureText(page.Text, Font).Width + 16
            If ShowCloseButtons Then width += CloseButtonSize + 4
            If ShowIcons Then width += IconSize.Width + 4
            Return Math.Max(MinimumTabWidth, Math.Min(MaximumTabWidth, width))
        End Function

        Friend Function TabBounds(ByVal index As Integer) As Rectangle
            Dim x As Integer = FirstTabIndent
            For i As Integer = 0 To index - 1
                x += TabWidth(Pages(i)) + TabSpacing
            Next
            Return New Rectangle(x, 2, TabWidth(Pages(index)), StripHeight - 2)
        End Function

        Friend Function CloseBounds(ByVal index As Integer) As Rectangle
            Dim tab As Rectangle = TabBounds(index)
            Return New Rectangle(tab.Right - CloseButtonSize - 6, tab.Top + (tab.Height - CloseButtonSize) \ 2, CloseButtonSize, CloseButtonSize)
        End Function

        ''' <summary>
        ''' The tab at a point; the selected tab lies over its neighbours.
        ''' </summary>
        Private Function TabAt(ByVal point As Point) As Integer
            Dim selected As Integer = Pages.IndexOf(_selected)
            If selected >= 0 AndAlso TabBounds(selected).Contains(point) Then Return selected
            For i As Integer = 0 To Pages.Count - 1
                If TabBounds(i).Contains(point) Then Return i
            Next
            Return -1
        End Function

        Private Function Outline(ByVal width As Integer, ByVal height As Integer) As Point()
            Select Case TabShape
                Case TabStyle.Rounded
                    Return {New Point(0, height), New Point(0, 3), New Point(3, 0), New Point(width - 4, 0), New Point(width - 1, 3), New Point(width - 1, height)}
                Case TabStyle.Slanted
                    Dim slant As Integer = height \ 2
                    Return {New Point(0, height), New Point(slant - 2, 2), New Point(slant + 2, 0), New Point(width - slant - 3, 0), New Point(width - slant + 1, 2), New Point(width - 1, height)}
                Case Else
                    Return {New Point(0, height), New Point(0, 0), New Point(0, 0), New Point(width - 1, 0), New Point(width - 1, 0), New Point(width - 1, height)}
            End Select
        End Function

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            For Each page As FormTabPage In Pages
                page.Bounds = PageBounds
            Next
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            PerformLayout()
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Width <= 0 Then Return
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim strip As New Rectangle(0, 0, Width, StripHeight)
            Using brush As New LinearGradientBrush(strip, StripTopColor, StripBottomColor, LinearGradientMode.Vertical)
                g.FillRectangle(brush, strip)
            End Using
            If StripImage IsNot Nothing Then g.DrawImage(StripImage, strip)
            Dim area As Rectangle = PageBounds
            Using brush As New SolidBrush(PageBackColor)
                g.FillRectangle(brush, area)
            End Using
            If ShowPageBorder Then
                Using pen As New Pen(PageBorderColor)
                    g.DrawRectangle(pen, area.X, area.Y, area.Width - 1, area.Height - 1)
                End Using
            End If
            Using pen As New Pen(StripLineColor)
                g.DrawLine(pen, 0, strip.Bottom - 1, Width, strip.Bottom - 1)
            End Using
            For i As Integer = 0 To Pages.Count - 1
                If Pages(i) IsNot _selected Then DrawTab(g, i)
            Next
            If _selected IsNot Nothing Then DrawTab(g, Pages.IndexOf(_selected))
        End Sub

        Private Sub DrawTab(ByVal g As Graphics, ByVal index As Integer)
            Dim page As FormTabPage = Pages(index)
            Dim bounds As Rectangle = TabBounds(index)
            Dim selected As Boolean = page Is _selected
            Dim colors As Color()
            If selected Then
                colors = {SelectedTopColor, SelectedBottomColor, SelectedBorderColor}
            ElseIf HotTracking AndAlso index = _hotIndex Then
                colors = {HotTopColor, HotBottomColor, HotBorderColor}
            Else
                colors = {TabTopColor, TabBottomColor, TabBorderColor}
            End If
            Dim args As New TabPaintEventArgs(bounds.Height, Outline(bounds.Width, bounds.Height))
            RaiseEvent PaintTab(Me, args)
            Dim points As Point() = args.Points.Select(Function(p) New Point(p.X + bounds.X, p.Y + bounds.Y)).ToArray()
            Using brush As New LinearGradientBrush(bounds, colors(0), colors(1), LinearGradientMode.Vertical)
                g.FillPolygon(brush, points)
            End Using
            Using pen As New Pen(colors(2), TabBorderWidth)
                g.DrawLines(pen, points)
            End Using

            Dim text As New Rectangle(bounds.X + 8, bounds.Y, bounds.Width - 16 - If(ShowCloseButtons, CloseButtonSize + 4, 0), bounds.Height)
            If ShowIcons AndAlso page.Form.Icon IsNot Nothing Then
                g.DrawIcon(page.Form.Icon, New Rectangle(text.X, bounds.Y + (bounds.Height - IconSize.Height) \ 2, IconSize.Width, IconSize.Height))
                text.X += IconSize.Width + 4
                text.Width -= IconSize.Width + 4
            End If
            Dim caption As Font = If(selected AndAlso BoldSelectedText, New Font(Font.Name, Font.Size, FontStyle.Bold), Font)
            TextRenderer.DrawText(g, page.Text, caption, text, If(selected, SelectedTextColor, ForeColor), If(CenterText, TextFormatFlags.HorizontalCenter, TextFormatFlags.Left) Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis)
            If caption IsNot Font Then caption.Dispose()

            If ShowCloseButtons Then
                Dim button As Rectangle = CloseBounds(index)
                Dim state As Integer = If(index = _pressedClose, 2, If(index = _hotClose, 1, 0))
                Using brush As New SolidBrush({CloseBackColor, CloseHotBackColor, ClosePressedBackColor}(state))
                    g.FillRectangle(brush, button)
                End Using
                Using pen As New Pen(CloseBorderColor)
                    g.DrawRectangle(pen, button)
                End Using
                Dim image As Image = {CloseImage, CloseHotImage, ClosePressedImage}(state)
                If image IsNot Nothing Then
                    g.DrawImage(image, button)
                Else
                    Using pen As New Pen({CloseCrossColor, CloseHotCrossColor, ClosePressedCrossColor}(state), 1.5F)
                        g.DrawLine(pen, button.Left + 4, button.Top + 4, button.Right - 4, button.Bottom - 4)
                        g.DrawLine(pen, button.Right - 4, button.Top + 4, button.Left + 4, button.Bottom - 4)
                    End Using
                End If
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim index As Integer = TabAt(e.Location)
            Dim close As Integer = If(ShowCloseButtons AndAlso index >= 0 AndAlso CloseBounds(index).Contains(e.Location), index, -1)
            If index <> _hotIndex OrElse close <> _hotClose Then
                _hotIndex = index
                _hotClose = close
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            _hotIndex = -1
            _hotClose = -1
            _pressedClose = -1
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Return
            Dim index As Integer = TabAt(e.Location)
            If index < 0 Then Return
            If ShowCloseButtons AndAlso CloseBounds(index).Contains(e.Location) Then
                _pressedClose = index
                Invalidate()
            Else
                Pages.SelectPage(Pages(index))
            End If
        End Sub

        ''' <summary>
        ''' A close button closes its page's form when the press and the release both fall on it.
        ''' </summary>
        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Dim index As Integer = _pressedClose
            _pressedClose = -1
            Invalidate()
            If index >= 0 AndAlso index < Pages.Count AndAlso CloseBounds(index).Contains(e.Location) Then
                Pages(index).Form.Close()
            End If
        End Sub
    End Class
End Namespace
