' A user control that hosts a rich text editor under an optional toolstrip and keeps the toolstrip
' and menu items in step with the editor. Text changes go through RaiseValueChanged, which enables
' the find and search items, refreshes the font and toggle buttons through ApplyTextFormatting,
' and then raises ValueChanged. The font, color and back-color dialogs apply their choice and then
' call RaiseValueChanged and UpdateSelectionState. Font-name combo events pass _applyOnLeave or
' _applyOnChange to TrySetFontFamily, and a failure can cancel validation. Key presses can insert
' resource text into the editor by splicing RTF.
Namespace RichTextEditor
    Partial Friend Class RichTextEditor2
        Inherits System.Windows.Forms.UserControl

        ''' <summary>
        ''' Read through GetStringLength; find-next is enabled only while it has a non-zero length
        ''' and the editor holds text.
        ''' </summary>
        Private _searchText As Object
        ''' <summary>
        ''' Set to True only while ApplyTextFormatting writes the font-size combo text, and cleared
        ''' right after that write.
        ''' </summary>
        Private _pendingUpdate As Boolean
        ''' <summary>
        ''' Passed to TrySetFontFamily by the font-name Leave and Validating handlers.
        ''' </summary>
        Private _applyOnLeave As Boolean
        ''' <summary>
        ''' Passed to TrySetFontFamily by the font-name SelectedIndexChanged and TextChanged
        ''' handlers.
        ''' </summary>
        Private _applyOnChange As Boolean
        ''' <summary>
        ''' Decides whether the font dialog shows a color picker and whether the color it returns is
        ''' applied to the selection.
        ''' </summary>
        Private _allowColorInFontDialog As Boolean
        ''' <summary>
        ''' Chooses between the two layouts in RefreshLayout.
        ''' </summary>
        Private _toolStripVisible As Boolean
        ''' <summary>
        ''' Gates only the search menu, not the find items.
        ''' </summary>
        Private _spellCheckEnabled As Boolean
        ''' <summary>
        ''' When False, Ctrl+Shift+L is swallowed in HandleKeyDown.
        ''' </summary>
        Private _bulletsEnabled As Boolean
        ''' <summary>
        ''' Raised at the end of RaiseValueChanged, which also runs at load and after each dialog
        ''' change.
        ''' </summary>
        Public Event ValueChanged As EventHandler

        ''' <summary>
        ''' The toolstrip takes the full width at its own height, and the editor fills what is left
        ''' below it. For example, a 400x300 control with a 25-high toolstrip places the editor at
        ''' y=25 with a height of 275.
        ''' </summary>
        Private Sub RefreshLayout(ByVal sender As Object, ByVal e As EventArgs)
            Dim isEnabled As Boolean = _toolStripVisible
            If isEnabled Then
                SetControlBounds(GetToolStrip(Me), 0, 0, GetControlWidth(Me), GetControlHeight(GetToolStrip(Me)))
                SetControlBounds(GetEditor(Me), 0, GetControlHeight(GetToolStrip(Me)), GetControlWidth(Me), GetControlHeight(Me) - GetControlHeight(GetToolStrip(Me)))
            Else
                SetControlBounds(GetEditor(Me), 0, 0, GetControlWidth(Me), GetControlHeight(Me))
            End If
        End Sub

        Private Sub InitializeValidation(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            ' With this mode, a cancelled validation keeps focus inside the control, as
            ' OnFontNameValidating does when the font name cannot be applied.
            SetUserControlAutoValidate(Me, AutoValidate.EnablePreventFocusChange)
            ' Runs once at load, so the menu enable state and toolbar buttons match the initial
            ' content and listeners get a first ValueChanged.
            RaiseValueChanged(sender, e)
            FocusControl(GetEditor(Me))
        End Sub

        Private Sub HandleLayoutChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
            RefreshLayout(sender, e)
        End Sub

#Region "处理快捷键"
        ''' <summary>
        ''' A handler bound through CurrentBindingEvent may supply insert text through the wrapped
        ''' args. Only if it leaves that text empty are the built-in Ctrl/Alt shortcuts mapped to
        ''' resource strings. Any resulting text is spliced into the editor in place of the
        ''' selection.
        ''' </summary>
        Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles RichTextBox1.KeyDown
            Dim job As New EditorKeyEventArgs(e)
            Dim handler As EditorState = CurrentBindingEvent
            If handler IsNot Nothing Then
                InvokeKeyHandler(handler, Me, job)
            End If
            Dim insertText As String = CStr(GetInsertText(job))

            ' The Oemtilde and OemQuotes cases do not test for Ctrl or Alt themselves; this outer
            ' condition guarantees that one of them is held.
            If IsTextEmpty(insertText) AndAlso (IsControlKeyPressed(e) OrElse IsAltKeyPressed(e)) Then
                Select Case GetKeyCode(e)
                    Case Keys.C
                        If IsControlKeyPressed(e) AndAlso IsAltKeyPressed(e) Then
                            insertText = Localization.AppResources.rbj(37760)
                        End If
                    Case Keys.L
                        If IsControlKeyPressed(e) AndAlso IsShiftKeyPressed(e) Then
                            ' With bullets disabled, the key is marked suppressed and the method
                            ' returns before any insertion.
                            If Not _bulletsEnabled Then
                                SetSuppressKeyPress(e, True)
                                Exit Sub
                            End If
                        End If
                    Case Keys.R
                        If IsControlKeyPressed(e) AndAlso IsAltKeyPressed(e) Then
                            insertText = Localization.AppResources.rbj(37766)
                        End If
                    Case Keys.T
                        If IsControlKeyPressed(e) AndAlso IsAltKeyPressed(e) Then
                            insertText = Localization.AppResources.rbj(37772)
                        End If
                    ' Ctrl with Alt picks one resource string and Ctrl alone picks another;
                    ' without Ctrl nothing is inserted.
                    Case Keys.Subtract, Keys.OemMinus
                        If IsControlKeyPressed(e) Then
                            If IsAltKeyPressed(e) Then
                                insertText = Localization.AppResources.rbj(37662)
                            Else
                                insertText = Localization.AppResources.rbj(37668)
                            End If
                        End If
                    Case Keys.Oemtilde
                        If IsShiftKeyPressed(e) Then
                            insertText = Localization.AppResources.rbj(37676)
                        Else
                            insertText = Localization.AppResources.rbj(37700)
                        End If
                    Case Keys.OemQuotes
                        If IsShiftKeyPressed(e) Then
                            insertText = Localization.AppResources.rbj(37718)
                        Else
                            insertText = Localization.AppResources.rbj(37742)
                        End If
                End Select
            End If

            If Not IsTextEmpty(insertText) Then
                ' Layout is suspended around the whole delete, splice and caret move, and resumed
                ' after the caret is placed.
                SuspendControlLayout(GetEditor(Me))
                ' Clearing the selection first means the RTF read next describes an empty
                ' selection, so the text replaces whatever was selected.
                SetEditorSelectedText(GetEditor(Me), "")
                Dim rtf As String = CStr(GetEditorSelectedRtf(GetEditor(Me)))
                Dim index As Integer = LastIndexOfChar(rtf, "}"c)
                ' The text goes in just before the last closing brace, taking index - 1 characters
                ' from the start, so the character right before that brace is dropped. For
                ' example, "{abc}" has its brace at 4, keeps "{ab", and yields "{ab" + text + "}".
                rtf = CStr(ConcatThreeStrings(SubstringWithLength(rtf, 0, index - 1), insertText, SubstringFrom(rtf, index)))
                SetEditorSelectedRtf(GetEditor(Me), rtf)
                ' Collapses the selection to its end, leaving the caret after the inserted text.
                SelectTextRange(GetEditor(Me), GetSelectionStart(GetEditor(Me)) + GetSelectionLength(GetEditor(Me)), 0)
                ResumeControlLayout(GetEditor(Me))
                ' Suppressed so the key is not also handled as ordinary typing after the text was
                ' inserted.
                SetSuppressKeyPress(e, True)
            End If
        End Sub
#End Region

#Region "控件状态"
        Private Sub ApplyTextFormatting(ByVal sender As Object, ByVal e As EventArgs) Handles RichTextBox1.SelectionChanged
            ' When no single selection font is returned (RichTextBox.SelectionFont gives Nothing
            ' for mixed fonts), the font combos and style buttons keep their previous state, while
            ' alignment and bullets below still refresh.
            Dim hasFont As Boolean = GetEditorSelectionFont(GetEditor(Me)) IsNot Nothing
            If hasFont Then
                Dim selectionFont As Font = CType(GetEditorSelectionFont(GetEditor(Me)), Font)
                SetItemText(GetFontNameComboBox(Me), GetFontName(selectionFont))
                _pendingUpdate = True
                SetItemText(GetFontSizeComboBox(Me), FloatToString(GetFontSizeInPoints(selectionFont)))
                _pendingUpdate = False
                SetButtonChecked(GetBoldButton(Me), IsFontBold(selectionFont))
                SetButtonChecked(GetItalicButton(Me), IsFontItalic(selectionFont))
                SetButtonChecked(GetUnderlineButton(Me), IsFontUnderlined(selectionFont))
                selectionFont = Nothing
            End If
            SetButtonChecked(GetLeftAlignButton(Me), GetEditorAlignment(GetEditor(Me)) = HorizontalAlignment.Left)
            SetButtonChecked(GetCenterAlignButton(Me), GetEditorAlignment(GetEditor(Me)) = HorizontalAlignment.Center)
            SetButtonChecked(GetRightAlignButton(Me), GetEditorAlignment(GetEditor(Me)) = HorizontalAlignment.Right)
            SetButtonChecked(GetBulletsButton(Me), IsEditorBulleted(GetEditor(Me)))
        End Sub

        '编辑菜单状态
        Private Sub RaiseValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RichTextBox1.TextChanged
            ' Enable state comes from the current text length, so an empty editor disables search,
            ' find and find-next together.
            Dim hasText As Boolean = GetEditorTextLength(GetEditor(Me)) > 0
            ' The search menu also depends on _spellCheckEnabled, unlike the find items.
            SetItemEnabled(GetSearchMenu(Me), hasText AndAlso _spellCheckEnabled)
            SetItemEnabled(GetFindButton(Me), hasText)
            SetItemEnabled(GetFindMenu(Me), hasText)
            ' Find-next needs both editor text and a non-empty _searchText.
            Dim canFindNext As Boolean = hasText AndAlso GetStringLength(_searchText) > 0
            SetItemEnabled(GetFindNextButton(Me), canFindNext)
            SetItemEnabled(GetFindNextMenu(Me), canFindNext)
            ' Refreshes the toolbar even on calls that do not come from TextChanged, such as at
            ' load and after the dialogs.
            ApplyTextFormatting(sender, e)
            ' The delegate is copied to a local before the null check, so the invoke uses the same
            ' list that was tested.
            Dim handler As EventHandler = ValueChangedEvent
            If handler IsNot Nothing Then
                InvokeEventHandler(handler, sender, e)
            End If
        End Sub
#End Region

        Private Sub OnCopyClick(ByVal sender As Object, ByVal e As EventArgs) Handles CopyToolStripMenuItem.Click, CopyToolStripButton.Click
            CopyEditorText(GetEditor(Me))
        End Sub

        Private Sub OnSelectAllClick(ByVal sender As Object, ByVal e As EventArgs) Handles SelectAllToolStripMenuItem.Click
            SelectAllText(GetEditor(Me))
        End Sub

        Private Sub OnCutClick(ByVal sender As Object, ByVal e As EventArgs) Handles CutToolStripMenuItem.Click, CutToolStripButton.Click
            CutEditorText(GetEditor(Me))
        End Sub

        Private Sub OnPasteClick(ByVal sender As Object, ByVal e As EventArgs) Handles PasteToolStripMenuItem.Click, PasteToolStripButton.Click
            PasteEditorText(GetEditor(Me))
        End Sub

        Private Sub OnUndoClick(ByVal sender As Object, ByVal e As EventArgs) Handles UndoToolStripMenuItem.Click
            UndoEditorEdit(GetEditor(Me))
        End Sub

        Private Sub OnRedoClick(ByVal sender As Object, ByVal e As EventArgs) Handles RedoToolStripMenuItem.Click
            RedoEditorEdit(GetEditor(Me))
        End Sub

        Private Sub ChooseFont(ByVal sender As Object, ByVal e As EventArgs)
            ' The dialog is seeded from the current selection font, and from the foreground color
            ' only when color is allowed.
            SetFontDialogFont(GetFontDialog(Me), GetSelectionFont())
            SetFontDialogShowColor(GetFontDialog(Me), _allowColorInFontDialog)
            If _allowColorInFontDialog Then
                SetFontDialogColor(GetFontDialog(Me), ResolveForeColor())
            End If
            ' Only Cancel counts as rejection; any other dialog result applies the choice.
            Dim accepted As Boolean = Not (ShowCommonDialog(GetFontDialog(Me)) = DialogResult.Cancel)
            If Not accepted Then Exit Sub
            ' If applying the font or color throws, the user hears a beep, and the change
            ' notification and state refresh below still run.
            Try
                SetEditorSelectionFont(GetEditor(Me), GetFontDialogFont(GetFontDialog(Me)))
                If _allowColorInFontDialog Then
                    SetEditorSelectionColor(GetEditor(Me), GetFontDialogColor(GetFontDialog(Me)))
                End If
            Catch ex As Exception
                BeepSound()
            End Try
            RaiseValueChanged(sender, e)
            UpdateSelectionState()
        End Sub

        Private Sub OnFontClick(ByVal sender As Object, ByVal e As EventArgs) Handles FontToolStripButton.Click, FontToolStripMenuItem.Click
            ChooseFont(sender, e)
        End Sub

        Private Sub OnFontColorClick(ByVal sender As Object, ByVal e As EventArgs) Handles FontColorToolStripButton.Click
            SetColorDialogColor(GetColorDialog(Me), ResolveForeColor())
            Dim accepted As Boolean = Not (ShowCommonDialog(GetColorDialog(Me)) = DialogResult.Cancel)
            If Not accepted Then Exit Sub
            SetEditorSelectionColor(GetEditor(Me), GetColorDialogColor(GetColorDialog(Me)))
            RaiseValueChanged(sender, e)
            UpdateSelectionState()
        End Sub

        Private Sub OnBackColorClick(ByVal sender As Object, ByVal e As EventArgs) Handles BackColorToolStripButton.Click
            SetColorDialogColor(GetColorDialog(Me), ResolveBackColor())
            Dim accepted As Boolean = Not (ShowCommonDialog(GetColorDialog(Me)) = DialogResult.Cancel)
            If Not accepted Then Exit Sub
            ' Unlike the font color, which applies to the selection, this sets the whole editor's
            ' background.
            SetControlBackColor(GetEditor(Me), GetColorDialogColor(GetColorDialog(Me)))
            RaiseValueChanged(sender, e)
            UpdateSelectionState()
        End Sub

        Private Sub PopulateFontFamilies(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            Dim items As ComboBox.ObjectCollection = CType(GetComboItems(GetFontNameComboBox(Me)), ComboBox.ObjectCollection)
            ' Cleared first, so a repeated Load does not duplicate entries; each installed family
            ' name is then added once.
            ClearComboItems(items)
            For Each family As FontFamily In CType(GetInstalledFontFamilies(), FontFamily())
                AddComboItem(items, GetFontFamilyName(family))
            Next
            items = Nothing
        End Sub

        Private Sub OnFontNameLeave(ByVal sender As Object, ByVal e As EventArgs) Handles FontNameComboBox.Leave
            ' On success focus moves to the font-size combo; on failure it returns to the name
            ' combo.
            If TrySetFontFamily(_applyOnLeave) Then
                FocusToolStripHost(GetFontSizeComboBox(Me))
            Else
                FocusToolStripHost(GetFontNameComboBox(Me))
            End If
        End Sub

        Private Sub OnFontNameChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FontNameComboBox.SelectedIndexChanged
            TrySetFontFamily(_applyOnChange)
            ' Puts the caret at the end of the combo text after the family is applied.
            SetComboSelectionStart(GetFontNameComboBox(Me), GetStringLength(GetToolStripHostText(GetFontNameComboBox(Me))))
        End Sub

        Private Sub OnFontNameTextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FontNameComboBox.TextChanged
            Dim combo As ToolStripComboBox = CType(GetFontNameComboBox(Me), ToolStripComboBox)
            ' The typed text and selection are captured before TrySetFontFamily and restored
            ' afterwards, so the user's typing position survives whatever the call does to the
            ' combo.
            Dim typedText As String = CStr(GetToolStripHostText(combo))
            Dim selectionStart As Integer = GetComboSelectionStart(combo)
            Dim selectionLength As Integer = GetComboSelectionLength(combo)
            TrySetFontFamily(_applyOnChange)
            SetItemText(combo, typedText)
            SelectComboRange(combo, selectionStart, selectionLength)
            combo = Nothing
        End Sub

        Private Sub OnFontNameValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles FontNameComboBox.Validating
            ' A failed apply cancels validation, which under EnablePreventFocusChange keeps focus
            ' in the control.
            If TrySetFontFamily(_applyOnLeave) Then
                UpdateSelectionState()
            Else
                SetCancelFlag(e, True)
            End If
        End Sub
    End Class
End Namespace
