
''' <summary>
''' Exercises activation-record storage, the activation window's timer and background check, and the
''' sign-up form's captcha and connection handling against the local database. The tests share
''' static state in Messages.AppConstants, the Settings.ini file beside the executable and jihuo
''' rows keyed by Account, and each test restores or deletes what it changes in a Finally block.
''' PointAtLocalDatabase reaches into the activation form through reflection so a test can choose
''' when its connection becomes usable. Dialogs that block are answered through AnswerWhenShown or
''' DialogAnswerer, and background work is awaited with WaitFor before a test asserts or disposes
''' the form.
''' </summary>
Public Class LoginTests
    ''' <summary>
    ''' Key of every jihuo row this class writes; rows are deleted both before and after the test,
    ''' so a leftover row from an aborted run cannot make the first lookup return True.
    ''' </summary>
    Private Const Account As String = "D-login-2991"

    ''' <summary>
    ''' Does what the window's Load does to its pre-login connection, with the local settings.
    ''' </summary>
    Private Shared Sub PointAtLocalDatabase(ByVal form As MainForms.ActivationForm)
        ' GetField returns Nothing if the private field is renamed, so the next line would then
        ' fail with a NullReferenceException.
        Dim field As FieldInfo = GetType(MainForms.ActivationForm).GetField("_connection", BindingFlags.NonPublic Or BindingFlags.Instance)
        DirectCast(field.GetValue(form), DataAccess.ConnectionManager).MySqlProvider.conect(TestDatabase.LocalSettings())
    End Sub

    <Fact>
    Public Sub ActivationRowIsInsertedFoundAndUpdated()
        TestDatabase.Scalar("delete from jihuo where zhanghao=@p0", Account)
        Using conn = TestDatabase.OpenConnection()
            Try
                ' With no row, the lookup is expected to return False and SelectValue an object
                ' whose DianNaoShiBieMa is empty, not Nothing.
                Assert.False(at.DateValidator.fam(Account, conn))
                Assert.Equal("", at.DateValidator.SelectValue(Account, conn).DianNaoShiBieMa)

                Dim record As New Licensing.ActivationInfo()
                record.ZhangHao = Account
                record.DianNaoShiBieMa = "machine A"
                record.DianNaoRiQi = "2991-03-04 05:06:07"
                at.DateValidator.fao(record, conn)
                Assert.True(at.DateValidator.fam(Account, conn))
                Dim info = at.DateValidator.SelectValue(Account, conn)
                Assert.Equal("machine A", info.DianNaoShiBieMa)
                ' Compared through CDate, so only the stored instant matters and not the text
                ' format the database hands back.
                Assert.Equal(#3/4/2991 5:06:07 AM#, CDate(info.DianNaoRiQi))

                Dim login As Date = #3/4/2991 6:00:00 AM#
                at.DateValidator.far(Account, "machine B", login, conn)
                ' The check time is login plus 5 seconds, and the read-back below expects
                ' 06:00:05, so this call's time replaces the 06:00:00 that the previous call
                ' wrote.
                at.DateValidator.CheckDateMatch(Account, login.AddSeconds(5), conn)
                info = at.DateValidator.SelectValue(Account, conn)
                Assert.Equal("machine B", info.DianNaoShiBieMa)
                Dim machineDate As Date = CDate(info.DianNaoRiQi)
                Assert.Equal(login.AddSeconds(5), machineDate)
            Finally
                TestDatabase.Scalar("delete from jihuo where zhanghao=@p0", Account)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Timer1StoresANewMachineIdAndReadsItBackThenShowsTheLogin()
        ' existed is recorded so the Finally block deletes the file only when this test created
        ' it.
        Dim file As String = Application.StartupPath & "\Settings.ini"
        Dim existed As Boolean = IO.File.Exists(file)
        Dim before As String = Messages.AppConstants.dni()
        ' OnTick is protected on Timer; invoking it runs the Tick handlers synchronously without
        ' starting the timer.
        Dim onTick As MethodInfo = GetType(Timer).GetMethod("OnTick", BindingFlags.NonPublic Or BindingFlags.Instance)
        Using form As New MainForms.ActivationForm()
            Try
                PointAtLocalDatabase(form)
                ' Both the stored id and RegisteredCode are emptied, so this tick has to produce a
                ' fresh id.
                Messages.AppConstants.dnj("")
                Messages.AppConstants.RegisteredCode = ""
                onTick.Invoke(form.Timer1, New Object() {EventArgs.Empty})
                Dim stored As String = Messages.AppConstants.dni()
                Assert.NotEqual("", stored)
                Assert.Equal(stored, Messages.AppConstants.RegisteredCode)
                WaitFor(Function() form.LinkLabel1.Enabled)
                Assert.True(form.LinkLabel1.Enabled)

                ' The id is now stored, so the second tick is expected to read it back rather than
                ' make a new one.
                Messages.AppConstants.RegisteredCode = ""
                onTick.Invoke(form.Timer1, New Object() {EventArgs.Empty})
                Assert.Equal(stored, Messages.AppConstants.RegisteredCode)
                ' The worker started by the tick must finish before the form is disposed at End
                ' Using.
                WaitFor(Function() Not form.BackgroundWorker1.IsBusy)
            Finally
                Messages.AppConstants.dnj(before)
                If Not existed Then IO.File.Delete(file)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub FailedDatabaseCheckAsksToRetryAndTheRetryGoesOn()
        Using form As New MainForms.ActivationForm()
            Dim prompts As Integer = 0
            Using clicker = AnswerWhenShown(Of App.Prompts.ConfirmDialog)(Sub(prompt)
                                                                              prompts += 1
                                                                              PointAtLocalDatabase(form)
                                                                              prompt.CommandLink1.PerformClick()
                                                                          End Sub)
                ' The form is never shown, so its Load has not pointed the connection anywhere;
                ' the first check fails, the prompt points it at the local database and clicks
                ' CommandLink1, and the second run succeeds, which makes exactly one prompt.
                form.BackgroundWorker1.RunWorkerAsync()
                WaitFor(Function() form.LinkLabel1.Enabled)
            End Using
            Assert.Equal(1, prompts)
            Assert.True(form.LinkLabel1.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SignUpRefusesAWrongCaptchaAndDrawsANewOne()
        Using form As New RegistrationForms.SignUpForm()
            form.Show()
            Dim first As String = CStr(RegistrationForms.SignUpForm.CaptchaText)
            Assert.Equal(4, first.Length)
            form.MyTextBox1.Text = "dsignup"
            form.MyTextBox2.Text = "d@example.invalid"
            form.MyTextBox3.Text = "secret"
            form.MyTextBox4.Text = "secret"
            ' The captcha alphabet checked in the next test has no 0, so "0000" can never match.
            form.MyTextBox5.Text = "0000"
            Dim message As String = Nothing
            Using clicker = AnswerWhenShown(Of Dialogs.AboutDialog)(Sub(dialog)
                                                                        message = dialog.Label1.Text
                                                                        dialog.Close()
                                                                    End Sub)
                form.CommandLink1.PerformClick()
            End Using
            Assert.Equal("验证码错误.. ", message)
            Assert.NotEqual(first, CStr(RegistrationForms.SignUpForm.CaptchaText))
        End Using
    End Sub

    <Fact>
    Public Sub SignUpCaptchaDrawsEveryCharacterOfItsList()
        Using form As New RegistrationForms.SignUpForm()
            Dim createCaptchaText As MethodInfo = GetType(RegistrationForms.SignUpForm).GetMethod("CreateCaptchaText", BindingFlags.NonPublic Or BindingFlags.Instance)
            ' 250 draws of 4 characters give 1000 characters to cover the list.
            Dim drawn As String = String.Concat(Enumerable.Range(0, 250).Select(Function(i) CStr(createCaptchaText.Invoke(form, New Object() {4}))))
            ' Char ordering is ordinal, so digits sort before letters; the list lacks 0, 1, l and
            ' o.
            Assert.Equal("23456789abcdefghijkmnpqrstuvwxyz", String.Concat(drawn.Distinct().OrderBy(Function(c) c)))
        End Using
    End Sub

    <Fact>
    Public Sub SignUpClosesTheConnectionItOpened()
        ' A pool of one connection: one left open by the sign-up keeps the next open from getting any.
        Dim settings As App.Settings.SettingsLoader = TestDatabase.LocalSettings()
        ' Connection Timeout=2 makes the blocked open fail after about two seconds instead of
        ' waiting for the default.
        settings.DatabaseName &= ";Max Pool Size=1;Connection Timeout=2"
        Dim saved As App.Settings.SettingsLoader = Messages.AppConstants.DefaultSettings
        Messages.AppConstants.DefaultSettings = settings
        Try
            Using form As New RegistrationForms.SignUpForm(), answers As New DialogAnswerer()
                form.Show()
                form.MyTextBox1.Text = "dsignup"
                form.MyTextBox2.Text = "d@example.invalid"
                form.MyTextBox3.Text = "secret"
                form.MyTextBox4.Text = "secret"
                ' The right captcha lets the click get past the captcha check and reach the
                ' account lookups.
                form.MyTextBox5.Text = CStr(RegistrationForms.SignUpForm.CaptchaText)
                Try
                    form.CommandLink1.PerformClick()
                Catch ex As MySql.Data.MySqlClient.MySqlException
                    ' The account lookups' SQL is hidden text, so here a lookup throws.
                End Try
            End Using
            Dim manager As New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
            manager.MySqlProvider.conect(settings)
            ' TryOpen succeeds only if the sign-up returned its connection to the single-slot
            ' pool.
            Assert.True(manager.TryOpen())
            manager.IsOpen()
        Finally
            Messages.AppConstants.DefaultSettings = saved
        End Try
    End Sub
End Class
