Namespace FindDialogs
    ''' <summary>
    ''' Asks for the text to find and the find options; OK returns them through SearchText and
    ''' FindOptions.
    ''' </summary>
    Friend Class FindDialog
        Inherits Form

        Friend WithEvents SearchTextBox As New TextBox
        Friend WithEvents MatchCaseCheckBox As New CheckBox
        Friend WithEvents WholeWordCheckBox As New CheckBox
        Friend WithEvents ReverseCheckBox As New CheckBox
        Friend WithEvents OkButton As New Button
        Friend WithEvents CancelDialogButton As New Button

        ''' <summary>
        ''' Each check box starts checked only when its flag bit is set in options, so the dialog
        ''' reopens with the previous search. For example, options = MatchCase Or Reverse checks
        ''' "Match case" and "Search up" and leaves "Whole word" clear.
        ''' </summary>
        Public Sub New(ByVal text As String, ByVal options As RichTextBoxFinds)
            Me.Text = "Find"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(300, 110)
            SearchTextBox.SetBounds(10, 10, 280, 20)
            SearchTextBox.Text = text
            MatchCaseCheckBox.SetBounds(10, 40, 90, 20)
            MatchCaseCheckBox.Text = "Match case"
            MatchCaseCheckBox.Checked = (options And RichTextBoxFinds.MatchCase) <> 0
            WholeWordCheckBox.SetBounds(105, 40, 90, 20)
            WholeWordCheckBox.Text = "Whole word"
            WholeWordCheckBox.Checked = (options And RichTextBoxFinds.WholeWord) <> 0
            ReverseCheckBox.SetBounds(200, 40, 90, 20)
            ReverseCheckBox.Text = "Search up"
            ReverseCheckBox.Checked = (options And RichTextBoxFinds.Reverse) <> 0
            OkButton.SetBounds(130, 75, 75, 25)
            OkButton.Text = "OK"
            ' A button with a DialogResult closes a modal ShowDialog with that result without
            ' needing a Click handler, so the caller reads SearchText and FindOptions only after
            ' an OK result.
            OkButton.DialogResult = DialogResult.OK
            CancelDialogButton.SetBounds(215, 75, 75, 25)
            CancelDialogButton.Text = "Cancel"
            CancelDialogButton.DialogResult = DialogResult.Cancel
            Controls.AddRange(New Control() {SearchTextBox, MatchCaseCheckBox, WholeWordCheckBox, ReverseCheckBox, OkButton, CancelDialogButton})
            ' Enter presses OK and Esc presses Cancel.
            AcceptButton = OkButton
            CancelButton = CancelDialogButton
        End Sub

        Public ReadOnly Property SearchText() As String
            Get
                Return SearchTextBox.Text
            End Get
        End Property

        ''' <summary>
        ''' The flags are rebuilt from the three check boxes each time this is read. Any other flag
        ''' passed to the constructor, such as NoHighlight, is not returned.
        ''' </summary>
        Public ReadOnly Property FindOptions() As RichTextBoxFinds
            Get
                Dim options As RichTextBoxFinds = RichTextBoxFinds.None
                If MatchCaseCheckBox.Checked Then options = options Or RichTextBoxFinds.MatchCase
                If WholeWordCheckBox.Checked Then options = options Or RichTextBoxFinds.WholeWord
                If ReverseCheckBox.Checked Then options = options Or RichTextBoxFinds.Reverse
                Return options
            End Get
        End Property
    End Class
End Namespace
