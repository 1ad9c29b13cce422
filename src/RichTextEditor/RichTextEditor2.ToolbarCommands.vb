' Handles the editor's toolbar and menu commands: character styles, paragraph alignment, bullets,
' picture insertion, text search, and the font name and size boxes. Each button and its matching
' menu item share one handler, which calls a worker method. Style changes read the selection's
' font through GetSelectionFont, build a new Font from it and assign it to the editor. Most
' workers then call UpdateSelectionState. Search keeps its text and options in fields, so FindNext
' continues the search set up by the last confirmed FindText dialog.
Imports System.ComponentModel

Namespace RichTextEditor
    Partial Friend Class RichTextEditor2
        Inherits UserControl

        ''' <summary>
        ''' Options from the last confirmed find dialog; FindNext reuses them, including the Reverse
        ''' flag that sets the search direction.
        ''' </summary>
        Private _findOptions As RichTextBoxFinds
        ''' <summary>
        ''' Inclusive upper bound for TrySetFontSize; while it is 0, every typed size is rejected.
        ''' </summary>
        Private _maxFontSize As Single
        ''' <summary>
        ''' Used as the initial folder of the picture dialog.
        ''' </summary>
        Private _filePath As Object

        ''' <summary>
        ''' Refocuses the size box when its text is rejected, so the user must correct it before
        ''' moving on.
        ''' </summary>
        Private Sub OnFontSizeLeave(ByVal sender As Object, ByVal e As EventArgs) Handles FontSizeComboBox.Leave
            Dim applied As Boolean = TrySetFontSize(_applyOnLeave)
            If Not applied Then
                GetFontSizeComboBox(Me).Focus()
            Else
                UpdateSelectionState()
            End If
        End Sub

        ''' <summary>
        ''' Moves the caret to the end of the box's text after a list pick has been applied.
        ''' </summary>
        Private Sub OnFontSizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FontSizeComboBox.SelectedIndexChanged
            Dim applied As Boolean = TrySetFontSize(_applyOnChange)
            GetFontSizeComboBox(Me).SelectionStart = Len(GetFontSizeComboBox(Me).Text)
        End Sub

        Private Sub OnFontSizeTextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FontSizeComboBox.TextChanged
            ' Re-entry guard: the handler sets the combo's Text itself, which raises TextChanged
            ' again.
            Dim canUpdate As Boolean = Not _pendingUpdate
            If Not canUpdate Then Return
            Dim comboBox As ToolStripComboBox = GetFontSizeComboBox(Me)
            _pendingUpdate = True
            Dim currentText As String = comboBox.Text
            Dim start As Integer = comboBox.SelectionStart
            Dim length As Integer = comboBox.SelectionLength
            Dim applied As Boolean = TrySetFontSize(_applyOnChange)
            ' TrySetFontSize can overwrite the box text when it reports an error, so the typed
            ' text and its selection are restored afterwards.
            comboBox.Text = currentText
            comboBox.Select(start, length)
            _pendingUpdate = False
            comboBox = Nothing
        End Sub

        ''' <summary>
        ''' Cancelling validation keeps focus in the size box while its value is invalid.
        ''' </summary>
        Private Sub OnFontSizeValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles FontSizeComboBox.Validating
            Dim valid As Boolean = TrySetFontSize(_applyOnLeave)
            If Not valid Then
                e.Cancel = True
            End If
        End Sub

        ''' <summary>
        ''' Xor flips only the Bold bit; for example, Bold|Italic becomes Italic and Italic becomes
        ''' Bold|Italic. On a mixed selection, family and size come from the font at its start and
        ''' are applied to the whole selection.
        ''' </summary>
        Private Sub ToggleBold(ByVal sender As Object, ByVal e As EventArgs)
            Dim current As Font = GetSelectionFont()
            If current Is Nothing Then Return
            Dim style As FontStyle = current.Style Xor FontStyle.Bold
            Try
                GetEditor(Me).SelectionFont = New Font(current.FontFamily, current.Size, style)
            Catch ex As Exception
                Beep()
            End Try
            ' If the selection font can't be read back, the button is flipped instead, so it still
            ' reflects the toggle.
            Try
                GetBoldButton(Me).Checked = GetEditor(Me).SelectionFont.Bold
            Catch ex As Exception
                GetBoldButton(Me).Checked = Not GetBoldButton(Me).Checked
            End Try
            UpdateSelectionState()
        End Sub

        Private Sub OnBoldClick(ByVal sender As Object, ByVal e As EventArgs) Handles BoldToolStripButton.Click, BoldToolStripMenuItem.Click
            ToggleBold(sender, e)
        End Sub

        ''' <summary>
        ''' Same steps as ToggleBold, with the Italic bit.
        ''' </summary>
        Private Sub ToggleItalic(ByVal sender As Object, ByVal e As EventArgs)
            Dim current As Font = GetSelectionFont()
            If current Is Nothing Then Return
            Dim style As FontStyle = current.Style Xor FontStyle.Italic
            Try
                GetEditor(Me).SelectionFont = New Font(current.FontFamily, current.Size, style)
            Catch ex As Exception
                Beep()
            End Try
            Try
                GetItalicButton(Me).Checked = GetEditor(Me).SelectionFont.Italic
            Catch ex As Exception
                GetItalicButton(Me).Checked = Not GetItalicButton(Me).Checked
            End Try
            UpdateSelectionState()
        End Sub

        Private Sub OnItalicClick(ByVal sender As Object, ByVal e As EventArgs) Handles ItalicToolStripButton.Click, ItalicToolStripMenuItem.Click
            ToggleItalic(sender, e)
        End Sub

        ''' <summary>
        ''' Same steps as ToggleBold, with the Underline bit.
        ''' </summary>
        Private Sub ToggleUnderline(ByVal sender As Object, ByVal e As EventArgs)
            Dim current As Font = GetSelectionFont()
            If current Is Nothing Then Return
            Dim style As FontStyle = current.Style Xor FontStyle.Underline
            Try
                GetEditor(Me).SelectionFont = New Font(current.FontFamily, current.Size, style)
            Catch ex As Exception
                Beep()
            End Try
            Try
                GetUnderlineButton(Me).Checked = GetEditor(Me).SelectionFont.Underline
            Catch ex As Exception
                GetUnderlineButton(Me).Checked = Not GetUnderlineButton(Me).Checked
            End Try
            UpdateSelectionState()
        End Sub

        Private Sub OnUnderlineClick(ByVal sender As Object, ByVal e As EventArgs) Handles UnderlineToolStripButton.Click, UnderlineToolStripMenuItem.Click
            ToggleUnderline(sender, e)
        End Sub

        ''' <summary>
        ''' SelectionAlignment applies to every paragraph the selection touches.
        ''' </summary>
        Private Sub AlignLeft(ByVal sender As Object, ByVal e As EventArgs)
            GetEditor(Me).SelectionAlignment = HorizontalAlignment.Left
            UpdateSelectionState()
        End Sub

        Private Sub OnAlignLeftClick(ByVal sender As Object, ByVal e As EventArgs) Handles LeftToolStripButton.Click, LeftToolStripMenuItem.Click
            AlignLeft(sender, e)
        End Sub

        Private Sub AlignCenter(ByVal sender As Object, ByVal e As EventArgs)
            GetEditor(Me).SelectionAlignment = HorizontalAlignment.Center
            UpdateSelectionState()
        End Sub

        Private Sub OnAlignCenterClick(ByVal sender As Object, ByVal e As EventArgs) Handles CenterToolStripButton.Click, CenterToolStripMenuItem.Click
            AlignCenter(sender, e)
        End Sub

        Private Sub AlignRight(ByVal sender As Object, ByVal e As EventArgs)
            GetEditor(Me).SelectionAlignment = HorizontalAlignment.Right
            UpdateSelectionState()
        End Sub

        Private Sub OnAlignRightClick(ByVal sender As Object, ByVal e As EventArgs) Handles RightToolStripButton.Click, RightToolStripMenuItem.Click
            AlignRight(sender, e)
        End Sub

        ''' <summary>
        ''' Flips bulleting for the selected paragraphs, syncs the button to the editor's new state
        ''' and raises the change notification.
        ''' </summary>
        Private Sub ToggleBulletList(ByVal sender As Object, ByVal e As EventArgs)
            GetEditor(Me).SelectionBullet = Not GetEditor(Me).SelectionBullet
            GetBulletsButton(Me).Checked = GetEditor(Me).SelectionBullet
            RaiseValueChanged(sender, e)
            UpdateSelectionState()
        End Sub

        Private Sub OnBulletClick(ByVal sender As Object, ByVal e As EventArgs) Handles BulletsToolStripButton.Click, BulletsToolStripMenuItem.Click
            ToggleBulletList(sender, e)
        End Sub

        ''' <summary>
        ''' Inserts the picture by putting it on the clipboard and pasting it, which replaces what
        ''' the clipboard held before.
        ''' </summary>
        Private Sub InsertImage(ByVal sender As Object, ByVal e As EventArgs)
            Dim dialog As New OpenFileDialog
            With dialog
                .DefaultExt = Localization.AppResources.rbj(37778)
                .CheckPathExists = True
                .CheckFileExists = True
                .Filter = Localization.AppResources.rbj(37788)
                .InitialDirectory = _filePath
                .RestoreDirectory = True
                .ShowHelp = False
                If .ShowDialog() = DialogResult.OK Then
                    Try
                        ' The bitmap is disposed only after Paste has run. Any failure, such as a
                        ' file that isn't a readable image, beeps and shows a message.
                        Using image As New Bitmap(.FileName)
                            Clipboard.SetImage(image)
                            GetEditor(Me).Paste()
                        End Using
                    Catch ex As Exception
                        Beep()
                        MsgBox(Localization.AppResources.rbj(38050))
                    End Try
                End If
            End With
        End Sub

        Private Sub OnInsertImageClick(ByVal sender As Object, ByVal e As EventArgs) Handles InsertPictureToolStripButton.Click, InsertPictureToolStripMenuItem.Click
            InsertImage(sender, e)
        End Sub

        ''' <summary>
        ''' Shows the find dialog seeded with the last search. On OK it stores the new text and
        ''' options and searches once from the caret.
        ''' </summary>
        Private Sub FindText(ByVal sender As Object, ByVal e As EventArgs)
            Dim position As Integer = -1
            Dim dialog As New FindDialogs.FindDialog(CStr(_searchText), _findOptions)
            If dialog.ShowDialog() = DialogResult.OK Then
                _searchText = GetSearchValue(dialog)
                _findOptions = GetSearchFindOptions(dialog)
                ' Forward searches run from SelectionStart to the end (end -1); reverse searches
                ' cover 0 to SelectionStart. A hit selects the match, so the next search starts
                ' from it.
                If (_findOptions And RichTextBoxFinds.Reverse) = 0 Then
                    position = GetEditor(Me).Find(_searchText, GetEditor(Me).SelectionStart, -1, _findOptions)
                Else
                    position = GetEditor(Me).Find(_searchText, 0, GetEditor(Me).SelectionStart, _findOptions)
                End If
                If position = -1 Then
                    Beep()
                    MsgBox(Localization.AppResources.rbj(38068))
                End If
                ' Find Next is usable only when there is text to search and a non-empty search
                ' string.
                GetFindNextButton(Me).Enabled = GetEditor(Me).TextLength > 0 AndAlso Len(_searchText) > 0
            End If
            ' A dialog shown modally is only hidden when it closes.
            dialog.Dispose()
            RaiseValueChanged(sender, e)
            UpdateSelectionState()
        End Sub

        Private Sub OnFindClick(ByVal sender As Object, ByVal e As EventArgs) Handles FindToolStripButton.Click, FindToolStripMenuItem.Click
            FindText(sender, e)
        End Sub

        ''' <summary>
        ''' Continues the last search one character past (or before) the current selection start, so
        ''' the match that is already selected isn't found again.
        ''' </summary>
        Private Sub FindNext(ByVal sender As Object, ByVal e As EventArgs)
            Dim position As Integer = -1
            If String.IsNullOrEmpty(_searchText) Then
                Beep()
            Else
                If (_findOptions And RichTextBoxFinds.Reverse) = 0 Then
                    ' Skips the search when too few characters remain for a match: with TextLength
                    ' 20 and a 3-character string, start 17 searches from 18, while start 18 goes
                    ' straight to the not-found message.
                    If GetEditor(Me).SelectionStart <= GetEditor(Me).TextLength - Len(_searchText) Then
                        position = GetEditor(Me).Find(_searchText, GetEditor(Me).SelectionStart + 1, -1, _findOptions)
                    End If
                Else
                    ' Backward, at least Len(_searchText) characters must lie before the caret;
                    ' the range then ends one before SelectionStart.
                    If GetEditor(Me).SelectionStart >= Len(_searchText) Then
                        position = GetEditor(Me).Find(_searchText, 0, GetEditor(Me).SelectionStart - 1, _findOptions)
                    End If
                End If
                If position = -1 Then
                    Beep()
                    MsgBox(Localization.AppResources.rbj(38088))
                End If
            End If
            RaiseValueChanged(sender, e)
            UpdateSelectionState()
        End Sub

        Private Sub OnFindNextClick(ByVal sender As Object, ByVal e As EventArgs) Handles FindNextToolStripButton.Click, FindNextToolStripMenuItem.Click
            FindNext(sender, e)
        End Sub

        ''' <summary>
        ''' Accepts the box text only if it names an installed family. It returns True on that match
        ''' even when no font could be read or applied.
        ''' </summary>
        Private Function TrySetFontFamily(ByVal showError As Boolean) As Boolean
            Dim familyName As String = GetFontNameComboBox(Me).Text
            If Not String.IsNullOrEmpty(familyName) Then
                For Each family As FontFamily In FontFamily.Families
                    If family.Name = familyName Then
                        Dim current As Font = GetSelectionFont()
                        If current IsNot Nothing Then
                            Try
                                GetEditor(Me).SelectionFont = New Font(familyName, current.Size, current.Style)
                            Catch ex As Exception
                                Beep()
                            End Try
                        End If
                        Return True
                    End If
                Next
            End If
            ' On rejection, the box is reset to the selection's font name; if the selection has
            ' mixed fonts, the typed text stays.
            If showError Then
                Beep()
                MsgBox(Localization.AppResources.rbj(38110), , Localization.AppResources.rbj(38128))
                If GetEditor(Me).SelectionFont IsNot Nothing Then
                    GetFontNameComboBox(Me).Text = GetEditor(Me).SelectionFont.Name
                End If
            End If
            Return False
        End Function

        ''' <summary>
        ''' Accepts sizes parsed by Single.TryParse with the current culture that fall in (0,
        ''' _maxFontSize]. For example, with a maximum of 72, "12" is applied, while "0", "80" and
        ''' "abc" fail.
        ''' </summary>
        Private Function TrySetFontSize(ByVal showError As Boolean) As Boolean
            Dim size As Single
            If Single.TryParse(GetFontSizeComboBox(Me).Text, size) Then
                ' And evaluates both comparisons, which is harmless here because neither has side
                ' effects.
                If size > 0 And size <= _maxFontSize Then
                    Dim current As Font = GetSelectionFont()
                    If current IsNot Nothing Then
                        Try
                            GetEditor(Me).SelectionFont = New Font(current.FontFamily, size, current.Style)
                        Catch ex As Exception
                            Beep()
                        End Try
                    End If
                    Return True
                End If
            End If
            If showError Then
                Beep()
                MsgBox(Localization.AppResources.rbj(38150), , Localization.AppResources.rbj(38168))
                If GetEditor(Me).SelectionFont IsNot Nothing Then
                    ' Resets the box to the selection's size in points, which causes the
                    ' TextChanged handler's restore step.
                    GetFontSizeComboBox(Me).Text = CStr(GetEditor(Me).SelectionFont.SizeInPoints)
                End If
            End If
            Return False
        End Function

        ''' <summary>
        ''' RichTextBox.SelectionFont is Nothing when the selection spans several fonts. The
        ''' selection is then collapsed to its start, the font there is read, and the original
        ''' length is restored. A 10-character mixed selection is collapsed to 0, and then set back
        ''' to 10.
        ''' </summary>
        Private Function GetSelectionFont() As Font
            Dim current As Font = GetEditor(Me).SelectionFont
            If current Is Nothing Then
                GetEditor(Me).SuspendLayout()
                Dim length As Integer = GetEditor(Me).SelectionLength
                GetEditor(Me).SelectionLength = 0
                current = GetEditor(Me).SelectionFont
                GetEditor(Me).SelectionLength = length
                GetEditor(Me).ResumeLayout()
            End If
            Return current
        End Function

    End Class
End Namespace
