Namespace LoginApp
Class LoginForm
    Private isUnlocked As Boolean

    Private Sub LoginForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The window stays open until isUnlocked is set; it is set only after a matching entry, so
        ' every other close is cancelled.
        If Not isUnlocked Then
            e.Cancel = True
            Me.Show()
        End If
    End Sub

    Private Sub LoginForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        WindowBorderStyle = FormBorderStyle.FixedSingle
        ShowMaximizeButton = False
        PngButton1.Enabled = False
    End Sub

    Private Sub MyTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyTextBox1.KeyPress
        If e.KeyChar = ChrW(13) Then
            ' Empty text skips the check, but Enter is still consumed below.
            If MyTextBox1.Text <> "" Then
                If Messages.AppConstants.ConcatenateValues(Messages.AppConstants.ResolveSetting(MyTextBox1.Text.Trim()), Messages.AppConstants.ResolveSetting(MyTextBox1.Text.Trim())) = Messages.AppConstants.dmd Then
                    ' This must be set before Close, or FormClosing would cancel the close.
                    isUnlocked = True
                    Messages.AppConstants.WriteDebugMessage("The account is not exit")
                    Me.Close()
                Else
                    Label3.Text = Localization.AppResources.rbj(47392)
                    MyTextBox1.SelectionStart = 0
                    ' Selecting the whole entry lets the next typing replace it.
                    MyTextBox1.SelectionLength = Len(MyTextBox1.Text)
                End If
            End If
            e.Handled = True
        End If
    End Sub

    Private Sub LoginForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F4 And e.Modifiers = Keys.Alt Then
            e.Handled = True
        End If
    End Sub

    Private Sub MyTextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles MyTextBox1.KeyDown
        ' Alt+F4 is swallowed here as well as on the form.
        If e.KeyCode = Keys.F4 And e.Modifiers = Keys.Alt Then
            e.Handled = True
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If MyTextBox1.Text <> "" Then
            ' This repeats the Enter-key check; keep both in step.
            If Messages.AppConstants.ConcatenateValues(Messages.AppConstants.ResolveSetting(MyTextBox1.Text.Trim()), Messages.AppConstants.ResolveSetting(MyTextBox1.Text.Trim())) = Messages.AppConstants.dmd Then
                isUnlocked = True
                Messages.AppConstants.WriteDebugMessage("The account is not exit")
                Me.Close()
            Else
                Label3.Text = Localization.AppResources.rbj(47392)
                MyTextBox1.SelectionStart = 0
                MyTextBox1.SelectionLength = Len(MyTextBox1.Text)
            End If
        End If
    End Sub

    Friend Shared Sub StartApplication()
        AppServices.AppBootstrap.rdt()
    End Sub

End Class
End Namespace
