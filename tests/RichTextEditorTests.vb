Imports RichTextEditor

''' <summary>
''' xUnit builds a new instance for each test and calls Dispose after it, so hosts holds only the
''' current test's forms.
''' </summary>
Public Class RichTextEditorTests
    Implements IDisposable

    ' The forms this test placed editors on, closed after it even when it fails.
    Private ReadOnly hosts As New List(Of Form)

    Public Sub Dispose() Implements IDisposable.Dispose
        hosts.ForEach(Sub(host) host.Dispose())
    End Sub

    ' The control placed on a shown form, with its text typed in and the given range selected.
    Private Function PlaceEditor(ByVal text As String, ByVal start As Integer, ByVal length As Integer) As RichTextEditor2
        Dim host As New Form
        hosts.Add(host)
        Dim editor As New RichTextEditor2
        host.Controls.Add(editor)
        ' The host is shown before the text is set and selected, so the editor's handle exists
        ' when the selection is made.
        host.Show()
        editor.Text = text
        editor.RichTextBox1.Select(start, length)
        Return editor
    End Function

    <Fact>
    Public Sub BoldButtonTogglesTheSelectionFont()
        Dim editor As RichTextEditor2 = PlaceEditor("parcel counter", 0, 6)
        editor.BoldToolStripButton.PerformClick()
        Assert.True(editor.RichTextBox1.SelectionFont.Bold)
        Assert.True(editor.BoldToolStripButton.Checked)
        ' The menu item toggles the same state as the toolbar button, so this second toggle turns
        ' bold off.
        editor.BoldToolStripMenuItem.PerformClick()
        Assert.False(editor.RichTextBox1.SelectionFont.Bold)
    End Sub

    <Fact>
    Public Sub FontSizeBoxAppliesSizesUpToTheMaximum()
        Dim editor As RichTextEditor2 = PlaceEditor("parcel counter", 0, 6)
        Dim before As Single = editor.RichTextBox1.SelectionFont.SizeInPoints
        editor.FontSizeComboBox.Text = "80"
        ' 80 leaves the size unchanged, so the accepted maximum lies below 80, while 20 is
        ' applied.
        Assert.Equal(before, editor.RichTextBox1.SelectionFont.SizeInPoints)
        editor.FontSizeComboBox.Text = "20"
        Assert.Equal(20.0F, editor.RichTextBox1.SelectionFont.SizeInPoints)
    End Sub

    <Fact>
    Public Sub FindSelectsTheFoundTextAndFindNextTheNextOne()
        Dim editor As RichTextEditor2 = PlaceEditor("box shelf box", 0, 0)
        ' The find dialog is modal: it is filled in and OK pressed once it is open.
        Using AnswerWhenShown(Of FindDialogs.FindDialog)(Sub(dialog)
                                                             dialog.SearchTextBox.Text = "box"
                                                             dialog.OkButton.PerformClick()
                                                         End Sub)
            editor.FindToolStripMenuItem.PerformClick()
        End Using
        Assert.Equal(0, editor.RichTextBox1.SelectionStart)
        Assert.Equal("box", editor.RichTextBox1.SelectedText)
        Assert.True(editor.FindNextToolStripButton.Enabled)
        editor.FindNextToolStripButton.PerformClick()
        ' In "box shelf box" the second "box" starts after "box " (4) and "shelf " (6), at index
        ' 10.
        Assert.Equal(10, editor.RichTextBox1.SelectionStart)
        Assert.Equal("box", editor.RichTextBox1.SelectedText)
    End Sub

    <Fact>
    Public Sub TextAndRtfTextRoundTrip()
        Dim editor As RichTextEditor2 = PlaceEditor("shelf A-12", 0, 5)
        editor.BoldToolStripButton.PerformClick()
        Assert.Equal("shelf A-12", editor.Text)
        Dim copy As RichTextEditor2 = PlaceEditor("", 0, 0)
        ' The RTF carries the formatting, so the copy's first five characters come back bold.
        copy.RtfText = editor.RtfText
        ' Mono's RTF reader ends the last paragraph with a line break.
        Assert.Equal("shelf A-12", copy.Text.TrimEnd(ControlChars.Lf))
        copy.RichTextBox1.Select(0, 5)
        Assert.True(copy.RichTextBox1.SelectionFont.Bold)
    End Sub

    <Fact>
    Public Sub CurrentBindingTextIsInsertedAtTheCaretAndChangesAreRaised()
        Dim editor As RichTextEditor2 = PlaceEditor("AB", 1, 0)
        Dim changes As Integer = 0
        AddHandler editor.ValueChanged, Sub(sender, e) changes += 1
        AddHandler editor.CurrentBinding, Sub(sender, job)
                                              ' The handler fills job.Text only for K; the editor
                                              ' then inserts "x" at the caret, index 1, between A
                                              ' and B.
                                              If job.KeyArgs.KeyCode = Keys.K Then job.Text = "x"
                                          End Sub
        Dim pressed As New KeyEventArgs(Keys.Control Or Keys.K)
        ' The key goes to the inner RichTextBox1, not to the editor control.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(editor.RichTextBox1, New Object() {pressed})
        Assert.Equal("AxB", editor.Text)
        ' SuppressKeyPress keeps the K itself from also being typed.
        Assert.True(pressed.SuppressKeyPress)
        Assert.True(changes > 0)
    End Sub
End Class
