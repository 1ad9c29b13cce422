' Lets the user drag a red-orange label around its parent with the left mouse button, resize it
' from the bottom-right corner, and delete it from a right-click menu. MovableLabel_MouseMoveEdge
' picks the drag mode from where the pointer sits and records it through SetMode.
' MovableLabel_MouseMove reads that mode through GetMode, then either moves or resizes the label.
' MouseDown stores the press point, clears both flags and notifies Target; MouseUp clears the
' flags and sets the mode back to None.
Namespace ResizableLabels
    Partial Friend Class MovableLabel
        Inherits Label

        Private isMoving As Boolean ' 用来判断是否正在移动控件
        Private isResizing As Boolean ' 用来判断是否正在改变控件大小
        ''' <summary>
        ''' Stored as Short, so CShort throws OverflowException for a coordinate outside about
        ''' ±32767.
        ''' </summary>
        Private mouseDownX As Short ' 用来记录鼠标按下时的横坐标
        Private mouseDownY As Short ' 用来记录鼠标按下时的纵坐标
        Private deleteMenuItem As ToolStripMenuItem ' 右键菜单的子项
        Private labelMenu As ContextMenuStrip = New ContextMenuStrip() ' 右键菜单所用到的变量

        ''' <summary>
        ''' Called late-bound through CallByName, so any object that has a method with the
        ''' resource-named method name and one parameter works.
        ''' </summary>
        Public Target As Object ' 鼠标按下时通知的对象

        ''' <summary>
        ''' Set by the edge handler and by MouseUp, and read on every move to choose between moving
        ''' and resizing.
        ''' </summary>
        Private mode As DragState = DragState.None

        Private Sub MovableLabel_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown
            ' 设置鼠标按下的标记和按下的坐标
            If e.Button = MouseButtons.Left Then
                mouseDownX = CShort(e.X)
                mouseDownY = CShort(e.Y)
                isMoving = False
                isResizing = False
            End If

            Try
                ' 激活控件，获取焦点
                Focus()
                ' Passes this label to Target. Any failure is swallowed by the empty Catch,
                ' including a Nothing Target or a missing method.
                CallByName(Target, Localization.AppResources.GetString(28518), CallType.Method, Me)
            Catch ex As Exception
            End Try
        End Sub

        Private Sub MovableLabel_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove
            If GetMode() = DragState.None Then
                ' 移动控件
                isMoving = Not isResizing
                Dim newLocation As Point = New Point()
                If e.Button = MouseButtons.Left And isMoving And Not isResizing Then
                    ' The press point is not reset here because e is relative to the label, which
                    ' moves with the pointer. For example, with a press at (10,5) and a move to
                    ' (15,5), X grows by 5 and the pointer is back at (10,5).
                    newLocation.X = CType(sender, Control).Location.X + (e.X - mouseDownX)
                    newLocation.Y = CType(sender, Control).Location.Y + (e.Y - mouseDownY)
                    CType(sender, Control).Location = newLocation
                End If
            Else
                ' 改变控件大小
                isResizing = Not isMoving
                If e.Button = MouseButtons.Left And Not isMoving And isResizing Then
                    Dim newSize As System.Drawing.Size
                    ' Each dimension changes only if the result stays above 10 pixels. Otherwise
                    ' it keeps its current value.
                    If CType(sender, Control).Size.Width + (e.X - mouseDownX) > 10 Then
                        newSize.Width = CType(sender, Control).Size.Width + (e.X - mouseDownX)
                    Else
                        newSize.Width = CType(sender, Control).Size.Width
                    End If
                    If CType(sender, Control).Size.Height + (e.Y - mouseDownY) > 10 Then
                        newSize.Height = CType(sender, Control).Size.Height + (e.Y - mouseDownY)
                    Else
                        newSize.Height = CType(sender, Control).Size.Height
                    End If
                    CType(sender, Control).Size = newSize
                    ' Resizing doesn't move the label, so the press point is moved to the pointer
                    ' to make the next change incremental. For example, width 130 with the press
                    ' at 127 and a move to 137 gives width 140, then mouseDownX becomes 137.
                    mouseDownX = CShort(e.X)
                    mouseDownY = CShort(e.Y)
                End If
            End If
        End Sub

        Private Sub MovableLabel_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseUp
            ' 松开左键时取消移动和改变大小
            If e.Button = MouseButtons.Left Then
                isMoving = False
                isResizing = False
                ' Also puts the cursor back to SizeAll.
                SetMode(DragState.None)
            End If
        End Sub

        Public Sub New()
            AppServices.AppBootstrap.rdt()
            PrepareLabel(Me)

            ' 设置控件的背景色和鼠标形状
            BackColor = Color.Tomato
            Cursor = Cursors.SizeAll

            ' 设置控件的大小和文本左对齐
            Size = New System.Drawing.Size(130, 25)
            TextAlign = ContentAlignment.MiddleLeft

            ' 创建右键菜单的子项
            deleteMenuItem = New ToolStripMenuItem()
            ' 设置右键菜单的子项内容
            deleteMenuItem.Name = Localization.AppResources.GetString(28554)
            deleteMenuItem.Text = Localization.AppResources.GetString(28596)
            labelMenu.Items.Clear()
            ' 设置右键菜单子项的单击事件
            AddHandler deleteMenuItem.Click, AddressOf DeleteMenuItem_Click
            labelMenu.Items.Add(deleteMenuItem)
            ContextMenuStrip = labelMenu

            ' Stops the label from sizing itself to its text, so the size set by dragging is kept.
            AutoSize = False
        End Sub

        ''' <summary>
        ''' Disposing the label removes it from its parent's controls.
        ''' </summary>
        Private Sub DeleteMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
            ' 清空文字
            Text = ""

            ' 释放控件
            Dispose()
        End Sub

        Public Function GetMode() As DragState
            Return mode
        End Function

        ''' <summary>
        ''' The cursor follows the mode so the user can see which drag will happen. None and any
        ''' unlisted value fall to SizeAll.
        ''' </summary>
        Public Sub SetMode(ByVal value As DragState)
            mode = value
            ' 根据改变大小的方式设置鼠标形状
            Select Case value
                Case DragState.Left
                    Cursor = Cursors.SizeWE
                Case DragState.TopLeft
                    Cursor = Cursors.SizeNWSE
                Case DragState.Top
                    Cursor = Cursors.SizeNS
                Case DragState.TopRight
                    Cursor = Cursors.SizeNESW
                Case DragState.Right
                    Cursor = Cursors.SizeWE
                Case DragState.BottomRight
                    Cursor = Cursors.SizeNWSE
                Case DragState.Bottom
                    Cursor = Cursors.SizeNS
                Case DragState.BottomLeft
                    Cursor = Cursors.SizeNESW
                Case Else
                    Cursor = Cursors.SizeAll
            End Select
        End Sub

        ''' <summary>
        ''' A 6-pixel band along each edge counts as the edge. Only the bottom-right corner sets a
        ''' mode. Other edge and corner bands return without changes, so the previous mode stays.
        ''' For example, at size 130x25 the point (127,22) passes 127&gt;124 and 22&gt;19 and sets
        ''' BottomRight.
        ''' </summary>
        Private Sub MovableLabel_MouseMoveEdge(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove
            ' 根据鼠标所在的位置设置改变大小的方式，只有右下角可以改变大小
            If e.Location.X < 6 And e.Location.Y < 6 Then
                Return
            End If
            If e.Location.X < 6 And e.Location.Y > Height - 6 Then
                Return
            End If
            If e.Location.X > Width - 6 And e.Location.Y > Height - 6 Then
                SetMode(DragState.BottomRight)
                Return
            End If
            If e.Location.X > Width - 6 And e.Location.Y < 6 Then
                Return
            End If
            If e.Location.X < 6 Then
                Return
            End If
            If e.Location.X > Width - 6 Then
                Return
            End If
            If e.Location.Y < 6 Then
                Return
            End If
            If e.Location.Y > Height - 6 Then
                Return
            End If
            ' Only the inside, away from every edge band, goes back to moving.
            SetMode(DragState.None)
        End Sub

        ''' <summary>
        ''' Start-up hook; the constructor sets up the label itself.
        ''' </summary>
        Private Sub PrepareLabel(ByVal label As MovableLabel)
        End Sub
    End Class
End Namespace
