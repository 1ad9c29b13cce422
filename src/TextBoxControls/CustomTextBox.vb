' Extends the standard TextBox with three optional behaviours set through designer properties: a
' five-item context menu whose items replay key sequences, a silver hint shown while the box holds
' no input, and per-keystroke filtering chosen by DataType. The hint relies on shared flags. The
' focus handlers and TextChanged keep mblnHasValidText and mblnSelectedFile current, HandleCreated
' puts up the first hint, and ComputeDisplayText reads both flags so callers do not receive the
' hint as a value. The menu is built in the constructor but only wired up when
' ShowCustomContextMenu changes, and KeyPress calls CheckIPAddress in IP mode.
Imports System.ComponentModel
Imports Localization

Namespace TextBoxControls
Partial Friend Class CustomTextBox : Inherits TextBox
#Region "右键菜单"
    ''' <summary>
    ''' One strip instance is reused for every enable; its items are cleared and re-added each time,
    ''' and it is assigned to the box only while ShowCustomContextMenu is True.
    ''' </summary>
    Dim 右键菜单 As New ContextMenuStrip

    ''' <summary>
    ''' The five items are created once in the constructor; their Click handlers are attached and
    ''' detached by UseContextMenuStrip, not at creation.
    ''' </summary>
    Dim 菜单项1 As ToolStripMenuItem

    Dim 菜单项2 As ToolStripMenuItem

    Dim 菜单项3 As ToolStripMenuItem

    Dim 菜单项4 As ToolStripMenuItem

    Dim 菜单项5 As ToolStripMenuItem

    ''' <summary>
    ''' 是否显示右键菜单
    ''' </summary>
    ''' <remarks></remarks>
    Dim mblnShowContextMenuStrip As Boolean = False

    ''' <summary>
    ''' 是否显示自定义的右键菜单.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DefaultValue(False), Category("MyCustomize"),
    Description("是否显示自定义的右键菜单.")>
    Public Property ShowCustomContextMenu() As Boolean
        Get
            Return mblnShowContextMenuStrip
        End Get
        Set(ByVal lpValue As Boolean)
            ' The early return keeps AddHandler from running twice for the same state; without it,
            ' setting True twice would attach each Click handler twice and one click would send
            ' its keys twice.
            If mblnShowContextMenuStrip = lpValue Then
                Return
            End If
            mblnShowContextMenuStrip = lpValue
            UseContextMenuStrip(mblnShowContextMenuStrip)
        End Set
    End Property

    ''' <summary>
    ''' Only creates the items and sets their Name and Text from AppResources by index; no
    ''' ContextMenuStrip is assigned here, so nothing changes until ShowCustomContextMenu is set to
    ''' True.
    ''' </summary>
    Public Sub New()
        菜单项1 = New ToolStripMenuItem()
        菜单项1.Name = AppResources.rbj(32916)
        菜单项1.Text = AppResources.rbj(32958)
        菜单项2 = New ToolStripMenuItem()
        菜单项2.Name = AppResources.rbj(32966)
        菜单项2.Text = AppResources.rbj(33008)
        菜单项3 = New ToolStripMenuItem()
        菜单项3.Name = AppResources.rbj(33016)
        菜单项3.Text = AppResources.rbj(33058)
        菜单项4 = New ToolStripMenuItem()
        菜单项4.Name = AppResources.rbj(33066)
        菜单项4.Text = AppResources.rbj(33108)
        菜单项5 = New ToolStripMenuItem()
        菜单项5.Name = AppResources.rbj(23404)
        菜单项5.Text = AppResources.rbj(23446)
    End Sub

    ''' <summary>
    ''' 设置是否使用自定义的右键菜单.
    ''' </summary>
    ''' <param name="blnUse"></param>
    ''' <remarks></remarks>
    Private Sub UseContextMenuStrip(ByVal blnUse As Boolean)
        ' Enabling clears the strip before adding the five items, so switching off and on again
        ' does not duplicate entries; disabling detaches handlers but leaves the items in the
        ' strip, which is then no longer assigned to the box.
        If blnUse Then
            右键菜单.Items.Clear()
            AddHandler 菜单项1.Click, AddressOf 菜单项1_Click
            右键菜单.Items.Add(菜单项1)
            AddHandler 菜单项2.Click, AddressOf 菜单项2_Click
            右键菜单.Items.Add(菜单项2)
            AddHandler 菜单项3.Click, AddressOf 菜单项3_Click
            右键菜单.Items.Add(菜单项3)
            AddHandler 菜单项4.Click, AddressOf 菜单项4_Click
            右键菜单.Items.Add(菜单项4)
            AddHandler 菜单项5.Click, AddressOf 菜单项5_Click
            右键菜单.Items.Add(菜单项5)
            Me.ContextMenuStrip = 右键菜单
        Else
            ' Each RemoveHandler balances an earlier AddHandler, so after True, False, True every
            ' item carries exactly one handler.
            RemoveHandler 菜单项1.Click, AddressOf 菜单项1_Click
            RemoveHandler 菜单项2.Click, AddressOf 菜单项2_Click
            RemoveHandler 菜单项3.Click, AddressOf 菜单项3_Click
            RemoveHandler 菜单项4.Click, AddressOf 菜单项4_Click
            RemoveHandler 菜单项5.Click, AddressOf 菜单项5_Click
            Me.ContextMenuStrip = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Each handler replays a key sequence from AppResources through SendKeys.Send, which delivers
    ''' it to the control with focus, so the menu acts through keystrokes rather than through
    ''' TextBox methods.
    ''' </summary>
    Private Sub 菜单项1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SendKeys.Send(AppResources.rbj(33116))
    End Sub

    Private Sub 菜单项2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SendKeys.Send(AppResources.rbj(33124))
    End Sub

    Private Sub 菜单项3_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SendKeys.Send(AppResources.rbj(33132))
    End Sub

    Private Sub 菜单项4_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SendKeys.Send(AppResources.rbj(33140))
    End Sub

    Private Sub 菜单项5_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SendKeys.Send(AppResources.rbj(33148))
    End Sub

#End Region
#Region "提示文本"
    ''' <summary>
    ''' 提示文本.
    ''' </summary>
    ''' <remarks></remarks>
    Dim mstrTipWords As String = ""

    ''' <summary>
    ''' 提示文本.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Category("MyCustomize"), DefaultValue(0),
    Description("提示文本.")>
    Public Property HintText() As String
        Get
            Return CStr(mstrTipWords)
        End Get
        Set(ByVal value As String)
            ' Only stores the hint; the displayed text changes at the next HandleCreated or
            ' LostFocus, so setting it on a box already shown leaves its current text in place.
            mstrTipWords = value
        End Set
    End Property

    ''' <summary>
    ''' 提示文本开关.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("提示文本开关."), DefaultValue(False),
    Category("MyCustomize")>
    Public Property HintEnabled() As Boolean
        Get
            Return mblnTips
        End Get
        Set(ByVal value As Boolean)
            ' Only stores the flag; the focus, handle and TextChanged handlers read it, so turning
            ' it on after the handle exists shows the hint only once the box next loses focus
            ' while empty.
            mblnTips = value
        End Set
    End Property

    ''' <summary>
    ''' 是否有有效的输入
    ''' </summary>
    ''' <remarks></remarks>
    Dim mblnHasValidText As Boolean = False

    ''' <summary>
    ''' 是否允许显示提示文本.
    ''' </summary>
    ''' <remarks></remarks>
    Dim mblnTipReady As Boolean = True

    ''' <summary>
    ''' 是否显示提示.
    ''' </summary>
    ''' <remarks></remarks>
    Dim mblnTips As Boolean = False

#End Region
#Region "文本数据类型"
#End Region
#Region "默认属性"
    ''' <summary>
    ''' 是否获得焦点.
    ''' </summary>
    ''' <remarks></remarks>
    Dim mblnSelectedFile As Boolean = False

    ''' <summary>
    ''' 文本数据类型.
    ''' </summary>
    ''' <remarks></remarks>
    Dim menuTypes As TextDataType = TextDataType.普通

    ''' <summary>
    ''' 文本数据类型.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(True)> _
    <Category("MyCustomize"), DefaultValue(1),
    Description("文本数据类型.")>
    Public Property DataType() As TextDataType
        Get
            Return menuTypes
        End Get
        Set(ByVal value As TextDataType)
            menuTypes = value
        End Set
    End Property


    ''' <summary>
    ''' 得到控件的有效文本
    ''' </summary>
    ''' <returns>根据是否有有效输入和是否获得焦点，得到应该使用的文本</returns>
    ''' <remarks>若没有有效输入且没有获得焦点，则返回空字符串，
    ''' 其它情况返回TextBox当前文本</remarks>
    Public Function ComputeDisplayText() As String
        ' Example: with hints on, an empty unfocused box displays the hint, but mblnHasValidText
        ' and mblnSelectedFile are both False, so the caller gets an empty string; while the box
        ' is focused, Text is returned as is.
        If Not mblnHasValidText And Not mblnSelectedFile Then
            Return ""
        End If

        Return CStr(Me.Text)
    End Function

    ''' <summary>
    ''' The focus flag is set first so ComputeDisplayText returns Text while editing; with hints on
    ''' and no input the hint is cleared and the colour set to black so typed text is not silver,
    ''' and the clear raises TextChanged, which keeps mblnHasValidText False.
    ''' </summary>
    Private Sub CustomTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        mblnSelectedFile = True
        If Not mblnTips Then Return
        If mblnTipReady Then
            If Not mblnHasValidText Then
                Me.Text = ""
                Me.ForeColor = Drawing.Color.Black
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clearing the focus flag makes ComputeDisplayText depend on mblnHasValidText alone from here
    ''' on.
    ''' </summary>
    Private Sub CustomTextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        mblnSelectedFile = False
        If Not mblnTips Then
            ' Without hints the box still records whether it holds input, for ComputeDisplayText.
            mblnHasValidText = Len(Me.Text) > 0
            Return
        End If
        ' With hints on, an empty box gets the hint in silver on leaving; that assignment raises
        ' TextChanged, which sees Text equal to the hint and keeps mblnHasValidText False.
        If mblnTipReady Then
            If Len(Me.Text) > 0 Then
                mblnHasValidText = True
            Else
                mblnHasValidText = False
                Me.Text = mstrTipWords
                Me.ForeColor = Drawing.Color.Silver
            End If
        End If
    End Sub
    ''' <summary>
    ''' By this rule, with hints on, text that matches the hint exactly counts as no input and is
    ''' cleared by the next GotFocus.
    ''' </summary>
    Private Sub CustomTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        ' Text set by code counts as input as well; only the hint written by this box does not.
        mblnHasValidText = Len(Me.Text) > 0 And Not (mblnTips And Me.Text = mstrTipWords)
    End Sub
    ''' <summary>
    ''' Sets the starting look once the native window exists: the hint in silver, or the existing
    ''' text in black.
    ''' </summary>
    Private Sub CustomTextBox_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleCreated
        If Not mblnTips Then Return
        ' At handle creation the hint is shown when hints are on, the hint is not empty and no
        ' input has been set yet.
        If Len(mstrTipWords) > 0 And Not mblnHasValidText Then
            ' Showing the hint raises TextChanged, which sees the hint and keeps mblnHasValidText
            ' False, so the first GotFocus clears it.
            Me.Text = mstrTipWords
            Me.ForeColor = Drawing.Color.Silver
            mblnTipReady = True
        Else
            Me.Text = Me.Text
            Me.ForeColor = Drawing.Color.Black
        End If
    End Sub
    ''' <summary>
    ''' 根据文本数据类型限制文本框的输入
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CustomTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Setting e.Handled to True discards the typed character, while False or leaving it unset
        ' lets it through. The rules compare against the whole current Text, not the caret
        ' position or selection. Characters in none of the tested Char categories, such as control
        ' characters other than white space, are never discarded.
        Dim strText As String

        Select Case Me.DataType
            ' Ordinary text: no filtering.
            Case TextDataType.普通

            Case TextDataType.数字_小数
                ' Decimal mode: digits, backspace and two resource characters reach the inner
                ' checks; any other character in the tested categories is discarded by the final
                ' ElseIf.
                If Char.IsDigit(e.KeyChar) Or e.KeyChar = Chr(8) Or _
                   e.KeyChar = AppResources.rbj(3940) Or e.KeyChar = AppResources.rbj(10184) Then
                    ' The rbj(10184) character is allowed only into an empty box, and the
                    ' rbj(3940) character at most once and never as the first character.
                    If e.KeyChar = AppResources.rbj(10184) And Me.Text.Length > 0 Then
                        e.Handled = True
                    ElseIf e.KeyChar = AppResources.rbj(3940) And InStr(Me.Text, AppResources.rbj(3940)) > 0 Then
                        e.Handled = True
                    ElseIf e.KeyChar = AppResources.rbj(3940) Then
                        If Me.Text.Length > 0 Then
                            e.Handled = False
                        Else
                            e.Handled = True
                        End If
                    ElseIf (Me.Text = AppResources.rbj(3946) Or Me.Text = AppResources.rbj(33168)) And _
                           e.KeyChar = AppResources.rbj(3946) Then
                        ' When Text already equals either resource string, a further rbj(3946)
                        ' character is refused.
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                ElseIf Char.IsDigit(e.KeyChar) Or Char.IsLower(e.KeyChar) Or Char.IsNumber(e.KeyChar) Or _
                       Char.IsPunctuation(e.KeyChar) Or Char.IsSeparator(e.KeyChar) Or Char.IsSymbol(e.KeyChar) Or _
                       Char.IsUpper(e.KeyChar) Or Char.IsWhiteSpace(e.KeyChar) Then
                    e.Handled = True
                End If
            ' Integer mode repeats the decimal checks, but its outer test admits only digits,
            ' backspace and the rbj(10184) character.
            Case TextDataType.数字_整数
                If Char.IsDigit(e.KeyChar) Or e.KeyChar = Chr(8) Or _
                   e.KeyChar = AppResources.rbj(10184) Then
                    If e.KeyChar = AppResources.rbj(10184) And Me.Text.Length > 0 Then
                        e.Handled = True
                    ElseIf e.KeyChar = AppResources.rbj(3940) And InStr(Me.Text, AppResources.rbj(3940)) > 0 Then
                        e.Handled = True
                    ElseIf e.KeyChar = AppResources.rbj(3940) Then
                        If Me.Text.Length > 0 Then
                            e.Handled = False
                        Else
                            e.Handled = True
                        End If
                    ElseIf (Me.Text = AppResources.rbj(3946) Or Me.Text = AppResources.rbj(33168)) And _
                           e.KeyChar = AppResources.rbj(3946) Then
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                ElseIf Char.IsDigit(e.KeyChar) Or Char.IsLower(e.KeyChar) Or Char.IsNumber(e.KeyChar) Or _
                       Char.IsPunctuation(e.KeyChar) Or Char.IsSeparator(e.KeyChar) Or Char.IsSymbol(e.KeyChar) Or _
                       Char.IsUpper(e.KeyChar) Or Char.IsWhiteSpace(e.KeyChar) Then
                    e.Handled = True
                End If
            Case TextDataType.IP地址
                strText = Me.Text
                strText = strText & e.KeyChar.ToString()
                If Not CheckIPAddress(strText) Then
                    If Char.IsDigit(e.KeyChar) Or Char.IsLower(e.KeyChar) Or Char.IsNumber(e.KeyChar) Or _
                       Char.IsPunctuation(e.KeyChar) Or Char.IsSeparator(e.KeyChar) Or Char.IsSymbol(e.KeyChar) Or _
                       Char.IsUpper(e.KeyChar) Or Char.IsWhiteSpace(e.KeyChar) Then
                        e.Handled = True
                    End If
                ElseIf Char.IsDigit(e.KeyChar) Or e.KeyChar = Chr(8) Or _
                       e.KeyChar = AppResources.rbj(3940) Then
                    ' Even when the candidate is valid, the rbj(3940) character is refused in an
                    ' empty box.
                    If e.KeyChar = AppResources.rbj(3940) Then
                        If Me.Text.Length > 0 Then
                            e.Handled = False
                        Else
                            e.Handled = True
                        End If
                    ElseIf Me.Text = AppResources.rbj(3946) And e.KeyChar = AppResources.rbj(3946) Then
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                ElseIf Char.IsDigit(e.KeyChar) Or Char.IsLower(e.KeyChar) Or Char.IsNumber(e.KeyChar) Or _
                       Char.IsPunctuation(e.KeyChar) Or Char.IsSeparator(e.KeyChar) Or Char.IsSymbol(e.KeyChar) Or _
                       Char.IsUpper(e.KeyChar) Or Char.IsWhiteSpace(e.KeyChar) Then
                    e.Handled = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' 检查IP地址
    ''' </summary>
    ''' <param name="strIP"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckIPAddress(ByVal strIP As String) As Boolean
        Dim nIndex, nLen As Integer
        Dim strTemp() As String

        ' Starts as valid and returns False at the first failing case; an empty string counts as
        ' valid.
        CheckIPAddress = True
        If strIP = "" Then
            CheckIPAddress = True
            Return CheckIPAddress
        End If

        ' Split keeps empty parts, so 10. yields two parts and 10.. yields three.
        strTemp = strIP.Split(CChar("."))
        ' More than four parts means more than three separators; example: 1.2.3.4. splits into
        ' five and fails.
        If strTemp.Length > 4 Then
            CheckIPAddress = False
            Return CheckIPAddress
        End If

        nLen = strTemp.Length - 1
        For nIndex = 0 To nLen
            ' An empty part fails only when it is first or follows another empty part, so a single
            ' trailing separator passes while typing: 10. is valid, while .5 and 10.. are not. Val
            ' reads only leading digits, so a part such as 3a counts as 3.
            If strTemp(nIndex) = "" Or Val(strTemp(nIndex)) > 255 Then
                If Val(strTemp(nIndex)) > 255 Then
                    CheckIPAddress = False
                    Return CheckIPAddress
                End If
                If nIndex > 0 Then
                    If strTemp(nIndex - 1) = "" Then
                        CheckIPAddress = False
                        Return CheckIPAddress
                    End If
                Else
                    CheckIPAddress = False
                    Return CheckIPAddress
                End If
            End If
        Next

        Return CheckIPAddress
    End Function
#End Region
End Class

End Namespace
