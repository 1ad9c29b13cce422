Public Class BaseFormsTests
    ''' <summary>
    ''' Shows the dialog modally, runs the action once it is on screen, and returns its answer.
    ''' </summary>
    Private Shared Function Answer(ByVal dialog As Form, ByVal action As Action) As DialogResult
        AddHandler dialog.Shown, Sub(sender, e)
                                     action()
                                     ' A button that did nothing ends the dialog as Abort instead of hanging the test.
                                     If dialog.DialogResult = DialogResult.None Then dialog.DialogResult = DialogResult.Abort
                                 End Sub
        Using dialog
            Return dialog.ShowDialog()
        End Using
    End Function

    <Fact>
    Public Sub MessageDialogShowsItsTextAndAnswersOk()
        Dim dialog As New Dialogs.AboutDialog("saved", "note")
        Assert.Equal("saved", dialog.Label1.Text)
        Assert.Equal("note", dialog.Text)
        Assert.Equal(DialogResult.OK, Answer(dialog, Sub() dialog.CommandLink1.PerformClick()))
    End Sub

    <Fact>
    Public Sub ConfirmDialogAnswersOkOnlyFromItsOkButton()
        Dim ok As New App.Prompts.ConfirmDialog("delete?", "confirm")
        Assert.Equal("delete?", ok.Label1.Text)
        Assert.Equal("confirm", ok.Text)
        Assert.Equal(DialogResult.OK, Answer(ok, Sub() ok.CommandLink1.PerformClick()))
        Dim no As New App.Prompts.ConfirmDialog("delete?", "confirm")
        Assert.Equal(DialogResult.No, Answer(no, Sub() no.CommandLink2.PerformClick()))
        Dim closed As New App.Prompts.ConfirmDialog("delete?", "confirm")
        Assert.Equal(DialogResult.No, Answer(closed, Sub() closed.Close()))
    End Sub
End Class
