
''' <summary>
''' Tests the main settings form, the serial monitor form and the validated entry dialog by setting
''' their controls, clicking buttons and calling private methods through CallPrivate. The label-name
''' test saves to Settings.ini and then reads it back in a fresh form, so it keeps a copy of the
''' file and restores it afterwards. The serial tests never open the port; they check only the port
''' properties and the return value of ParseReading.
''' </summary>
Public Class SettingsDialogTests
    ''' <summary>
    ''' Calls a private method of the form.
    ''' </summary>
    Private Shared Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        ' The lookup includes only non-public instance methods, and any exception the method
        ' throws reaches the caller wrapped in a TargetInvocationException.
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    <Fact>
    Public Sub LabelNamesAreSavedToSettingsIniAndShownAgain()
        Dim file As String = Application.StartupPath & "\Settings.ini"
        ' Nothing here means the file did not exist before the test, so the Finally block deletes
        ' the file instead of rewriting it.
        Dim before As String = If(IO.File.Exists(file), IO.File.ReadAllText(file), Nothing)
        Try
            ' If the save opens an AboutDialog, the closer timer closes it so the click can
            ' return. The timer is disposed together with the form when the block ends.
            Using form As New MainApp.MainForm(), closer As Timer = AnswerWhenShown(Of Dialogs.AboutDialog)(Sub(dialog) dialog.Close())
                form.Show()
                form.MyTextBox1.Text = "J first"
                form.MyTextBox3.Text = "J third"
                form.MyTextBox5.Text = "J fifth"
                form.Button1.PerformClick()
            End Using
            ' The save also updates the shared in-memory names, and the third text box corresponds
            ' to Name3.
            Assert.Equal("J third", Messages.AppConstants.BarcodeTypeNames.Name3)
            ' A new form shows the saved values, so they must come back from the file.
            Using again As New MainApp.MainForm()
                again.Show()
                Assert.Equal("J first", again.MyTextBox1.Text)
                Assert.Equal("J fifth", again.MyTextBox5.Text)
            End Using
        Finally
            If before Is Nothing Then IO.File.Delete(file) Else IO.File.WriteAllText(file, before)
        End Try
    End Sub

    ''' <summary>
    ''' Mono's SerialPort cannot open a pseudo-terminal (setting DTR fails there), so the port
    ''' settings and the frame parsing are checked without opening it.
    ''' </summary>
    <Fact>
    Public Sub ShownPortSettingsAreAppliedToThePort()
        Using form As New SerialTerminal.SerialMonitorForm()
            form.Show()
            form.portnamebox.Text = "/dev/ttyS7"
            form.baudratebox.Text = "9600"
            form.ComboBox1.Text = "7"
            form.ComboBox2.Text = "2"
            form.ComboBox3.Text = "2"
            ' The asserts fix how the texts map to settings: "2" in ComboBox2 gives StopBits.Two
            ' and "2" in ComboBox3 gives Parity.Even, and both of those enum members have the
            ' numeric value 2.
            CallPrivate(form, "ConfigurePort")
            Assert.Equal("/dev/ttyS7", form.SerialPort1.PortName)
            Assert.Equal(9600, form.SerialPort1.BaudRate)
            Assert.Equal(7, form.SerialPort1.DataBits)
            Assert.Equal(IO.Ports.StopBits.Two, form.SerialPort1.StopBits)
            Assert.Equal(IO.Ports.Parity.Even, form.SerialPort1.Parity)
        End Using
    End Sub

    <Fact>
    Public Sub ScaleWeightIsTakenOnlyFromASevenCharacterPartOfTheReversedFrame()
        Using form As New SerialTerminal.SerialMonitorForm()
            Messages.AppConstants.ScaleReading = "old"
            ' Reversed, this frame reads "x=3.0=12.5". Its '='-separated parts have 1, 3 and 4
            ' characters, so none has seven and the result is "".
            Assert.Equal("", CallPrivate(form, "ParseReading", "5.21=0.3=x"))
            ' Reversed, this frame reads "00012.50=". Its number part has eight characters, so it
            ' is refused too.
            Assert.Equal("", CallPrivate(form, "ParseReading", "=05.21000"))
            ' Refused frames leave the shared reading unchanged.
            Assert.Equal("old", Messages.AppConstants.ScaleReading)
            ' Reversed, this frame reads "=0012.50". Its seven-character part "0012.50" comes back
            ' as "12.5".
            Assert.Equal("12.5", CallPrivate(form, "ParseReading", "05.2100="))
            Assert.Equal("12.5", Messages.AppConstants.ScaleReading)
        End Using
    End Sub

    <Fact>
    Public Sub EntryDialogRefusesAnEmptyValue()
        Using form As New ValidatedDialogs.ValidatedEntryForm()
            form.Show()
            form.MyTextBox2.Text = ""
            form.CommandLink1.PerformClick()
            ' The dialog stays open for both the empty text and the whitespace-only text.
            Assert.True(form.Visible)
            form.MyTextBox2.Text = "   "
            form.CommandLink1.PerformClick()
            Assert.True(form.Visible)
        End Using
    End Sub
End Class
