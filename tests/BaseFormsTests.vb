Imports System.ComponentModel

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

    <Fact>
    Public Sub ValidatorRefusesEmptyRequiredFailedPatternAndMismatchedCompare()
        Using container As New Container(), field As New TextBox(), repeat As New TextBox()
            Dim validator As New Itboy.Components.Validator(container)
            validator.SetType(field, Itboy.Components.ValidationType.Required Or Itboy.Components.ValidationType.RegularExpression)
            validator.SetRegularExpression(field, "\d{3}")
            validator.SetType(repeat, Itboy.Components.ValidationType.Compare)
            validator.SetComparedControl(repeat, field)
            validator.SetCompareOperator(repeat, Itboy.Components.ValidationCompareOperator.Equal)

            Assert.False(validator.Validate())
            field.Text = "12a"
            Assert.False(validator.Validate())
            field.Text = "123"
            repeat.Text = "124"
            Assert.False(validator.Validate())
            repeat.Text = "123"
            Assert.True(validator.Validate())
        End Using
    End Sub

    <Fact>
    Public Sub IntegerTextBoxRefusesALetter()
        Using box As New TextBoxControls.CustomTextBox()
            box.DataType = TextBoxControls.TextDataType.数字_整数
            Dim onKeyPress As MethodInfo = GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim letter As New KeyPressEventArgs("a"c)
            Dim digit As New KeyPressEventArgs("5"c)
            onKeyPress.Invoke(box, New Object() {letter})
            onKeyPress.Invoke(box, New Object() {digit})
            Assert.True(letter.Handled)
            Assert.False(digit.Handled)
        End Using
    End Sub
End Class
