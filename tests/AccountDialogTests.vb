
''' <summary>
''' The account dialogs (lock screen, change password, renewal order).
''' </summary>
Public Class AccountDialogTests
    ''' <summary>
    ''' Private instance flags, so the tests can reach protected members such as OnKeyPress and
    ''' non-public members such as validator1 and CreateOrderNumber.
    ''' </summary>
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>
    ''' Raises the box's KeyPress as though Enter were typed, by calling Control's protected
    ''' OnKeyPress with carriage return (ChrW(13)), so the form's key handler runs without a real
    ''' keystroke.
    ''' </summary>
    Private Shared Sub PressEnter(ByVal box As TextBox)
        GetType(Control).GetMethod("OnKeyPress", Hidden).Invoke(box, New Object() {New KeyPressEventArgs(ChrW(13))})
    End Sub

    <Fact>
    Public Sub LockScreenStaysUntilTheSignedInPasswordIsTyped()
        ' dmd is shared static state, so its value is kept here and put back in the Finally block
        ' for later tests.
        Dim saved As String = Messages.AppConstants.dmd
        ' dmd is set to the ConcatenateValues result for "K-secret" with itself as key; the second
        ' half shows that typing "K-secret" is then accepted.
        Messages.AppConstants.dmd = Messages.AppConstants.ConcatenateValues("K-secret", "K-secret")
        Dim lockScreen As New LoginApp.LoginForm()
        Try
            lockScreen.Show()
            lockScreen.MyTextBox1.Text = "K-wrong"
            PressEnter(lockScreen.MyTextBox1)
            ' After a wrong entry, Close leaves the lock screen open and undisposed.
            lockScreen.Close()
            Assert.False(lockScreen.IsDisposed)
            Assert.True(lockScreen.Visible)
            ' The wrong entry is selected so that the next typing replaces it.
            Assert.Equal(7, lockScreen.MyTextBox1.SelectionLength)

            ' The accepted entry closes and disposes the form, with no Close call from the test.
            lockScreen.MyTextBox1.Text = "K-secret"
            PressEnter(lockScreen.MyTextBox1)
            Assert.True(lockScreen.IsDisposed)
        Finally
            ' Dispose runs on every path, so a failed assert does not leave the form open.
            lockScreen.Dispose()
            Messages.AppConstants.dmd = saved
        End Try
    End Sub

    <Fact>
    Public Sub ChangePasswordRefusesANewPasswordThatDiffersFromItsConfirmation()
        Using dialog As New Registration.ChangePasswordDialog()
            ' validator1 is read by reflection from a non-public instance property.
            Dim validator As Itboy.Components.Validator = CType(GetType(Registration.ChangePasswordDialog).GetProperty("validator1", Hidden).GetValue(dialog), Itboy.Components.Validator)
            dialog.MyTextBox1.Text = "old-pass"
            dialog.MyTextBox3.Text = "new-pass"
            dialog.MyTextBox4.Text = "new-pazz"
            ' Only the confirmation differs between the two Validate calls, so it alone decides
            ' the result.
            Assert.False(validator.Validate())
            dialog.MyTextBox4.Text = "new-pass"
            Assert.True(validator.Validate())
        End Using
    End Sub

    <Fact>
    Public Sub RenewalOrderGoesIntoDingdanMainWithItsDate()
        ' Unique account: "K-" plus the first 12 hex digits of a new GUID, 14 characters in all.
        Dim account As String = "K-" & Guid.NewGuid().ToString("N").Substring(0, 12)
        Dim savedTime As Date = Messages.AppConstants.ServerTime
        Dim savedAccount As String = Messages.AppConstants.CurrentAccount
        Dim savedSettings As App.Settings.SettingsLoader = Messages.AppConstants.ConnectionSettings
        ' Far-future ServerTime; the date assert below shows the order's tianjiariqi comes from
        ' this value, not the clock.
        Messages.AppConstants.ServerTime = #5/17/2093 8:09:10 AM#
        Messages.AppConstants.CurrentAccount = account
        Messages.AppConstants.ConnectionSettings = LocalSettings()
        Try
            Using renew As New App.Forms.MainForm()
                ' CreateOrderNumber is private, so it is invoked by reflection; it stores the
                ' order and returns its number.
                Dim orderNumber As String = CStr(GetType(App.Forms.MainForm).GetMethod("CreateOrderNumber", Hidden).Invoke(renew, Nothing))
                Assert.NotEqual("", orderNumber)
                Assert.Equal(account, Scalar("select zhanghao from dingdan_main where dingdanhao = @p0", orderNumber))
                Assert.Equal(#5/17/2093 8:09:10 AM#, Scalar("select tianjiariqi from dingdan_main where dingdanhao = @p0", orderNumber))
            End Using
        Finally
            ' Cleanup deletes by account, not order number, so it still runs when
            ' CreateOrderNumber failed before returning a number.
            Scalar("delete from dingdan_main where zhanghao = @p0", account)
            ' Restores the three shared settings changed above, so later tests see the originals.
            Messages.AppConstants.ServerTime = savedTime
            Messages.AppConstants.CurrentAccount = savedAccount
            Messages.AppConstants.ConnectionSettings = savedSettings
        End Try
    End Sub
End Class
