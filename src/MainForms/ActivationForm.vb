Imports MySql.Data.MySqlClient
Imports Messages
Imports Localization

Namespace MainForms
    ''' <summary>
    ''' Runs a staged sign-in window. On load it configures a database connection and starts a
    ''' one-shot timer that checks a local value and derives a machine code into
    ''' AppConstants.RegisteredCode. The timer then opens the connection on a background worker, and
    ''' once that succeeds the account, password and check-code inputs slide into view. Login
    ''' validates the inputs and the drawn check code, then a second worker tries a connection with
    ''' the typed credentials. Its completion handler compares the stored password, refuses a
    ''' machine change within 30 seconds of the last recorded one, writes the activation record and
    ''' shows the main form; each failure shows a tip and draws a fresh check code.
    ''' </summary>
    Friend Class ActivationForm

        ''' <summary>
        ''' Counts Timer2 ticks: values 0 to 3 each reveal one row of inputs, and any later value
        ''' stops the timer.
        ''' </summary>
        Private _revealStep As Integer
        ''' <summary>
        ''' Set on the BackgroundWorker1 thread and read in its completion handler, which either
        ''' shows the login controls or offers a retry.
        ''' </summary>
        Private _connected As Boolean
        Private _reserved1 As Object
        ''' <summary>
        ''' Result of the credential connection attempt in BackgroundWorker2_DoWork, read by its
        ''' completion handler.
        ''' </summary>
        Private _accountConnected As Boolean
        ''' <summary>
        ''' Compared in Timer1_Tick with a value computed from a path under the startup folder; any
        ''' difference ends the process.
        ''' </summary>
        Private _expectedValue As String
        Private _reserved2 As Object
        Private _reserved3 As Object
        ''' <summary>
        ''' Holds the pointer returned by HearID32. If that call throws, the field keeps its old
        ''' value, and a zero pointer reads back as Nothing, which is then treated as an empty
        ''' string.
        ''' </summary>
        Private _hardwarePtr As IntPtr
        ''' <summary>
        ''' Configured in Load and opened by BackgroundWorker1; credential checks use their own
        ''' ConnectionManager instances instead.
        ''' </summary>
        Private _connection As New Global.DataAccess.ConnectionManager(Global.dt.DataFactory.ItemKind.MySql)
        ''' <summary>
        ''' The check code currently shown in pictureBox2. Login compares it with the typed text,
        ''' and every failure path replaces it.
        ''' </summary>
        Public Shared _serialNumber As String = ""

        ''' <summary>
        ''' Declared Ansi, so the returned pointer is read as an ANSI string, which Timer1_Tick
        ''' splits on '|'.
        ''' </summary>
        Private Declare Ansi Function HearID32 Lib "QueryInformation32.dll" () As IntPtr

#Region "内部函数"

        ''' <summary>
        ''' 生成验证码字符串
        ''' </summary>
        Private Function CreateCheckStr(ByVal length As Integer) As String
            ' The pool is a comma-separated resource list, and each item is one token that can be
            ' appended.
            Dim chars As String = AppResources.rbj(9866)
            Dim sArray() As String = chars.Split(","c)
            Dim code As String = ""
            Dim lastIndex As Integer = -1
            Dim r As New Random()
            Dim num As Integer = 0
            Dim x As Integer

            ' num counts the tokens kept, so the loop ends once four are kept.
            Do While num < 4
                ' From the second pick on, the generator is reseeded from the clock. Picks within
                ' the same tick get the same seed and index, and the duplicate branch below
                ' absorbs them until the tick count moves on.
                If lastIndex <> -1 Then
                    Dim current As DateTime = DateTime.Now
                    ' Ticks mod Int32.MaxValue keeps the seed within Integer range, so CInt cannot
                    ' overflow.
                    Dim seed As Integer = CInt(current.Ticks Mod 2147483647L)
                    r = New Random(seed)
                End If
                x = r.Next(sArray.Length)
                If x > sArray.Length - 1 Then
                    x = sArray.Length - 1
                End If
                ' When the previous index repeats, the last token is undone, appended again and
                ' num restored, so no two adjacent tokens come from the same index. Strings.Left
                ' trims by characters, which removes exactly one token when tokens are one
                ' character long. Example: after "A7", a second pick of 7 trims to "A" and appends
                ' "7", leaving "A7" with num at 2.
                If lastIndex = x Then
                    num -= 1
                    code = Strings.Left(code, num)
                End If
                lastIndex = x
                code = code & sArray(x)
                num += 1
            Loop
            Return code
        End Function

        ''' <summary>
        ''' 绘制验证码图片
        ''' </summary>
        Private Sub CreateCheckCodeImage(ByVal str As String)
            ' Each character gets a 14-pixel slot, while glyphs step 12 pixels from x = 3. Four
            ' characters therefore give a 56 by 21 image with glyphs at 3, 15, 27 and 39.
            Dim imageWidth As Integer = str.Length * 14
            Dim codeImage As New Bitmap(imageWidth, 21)
            Dim g As Graphics = Graphics.FromImage(codeImage)
            Dim codeFont As New Font(AppResources.rbj(9992), 10.0!)
            Dim blackBrush As Brush = New SolidBrush(Color.Black)
            Dim redBrush As Brush = New SolidBrush(Color.FromArgb(166, 8, 8))
            g.Clear(ColorTranslator.FromHtml(AppResources.rbj(10008)))
            Dim r() As Char = str.ToCharArray()

            For i As Integer = 0 To r.Length - 1
                ' Digits are drawn in dark red and every other character in black.
                If r(i) >= "0"c AndAlso r(i) <= "9"c Then
                    g.DrawString(r(i).ToString(), codeFont, redBrush, 3 + i * 12, 3.0!)
                Else
                    g.DrawString(r(i).ToString(), codeFont, blackBrush, 3 + i * 12, 3.0!)
                End If
            Next

            Dim s As New System.IO.MemoryStream()
            codeImage.Save(s, System.Drawing.Imaging.ImageFormat.Jpeg)
            g.Dispose()
            codeFont.Dispose()
            blackBrush.Dispose()
            redBrush.Dispose()
            ' The previous bitmap is disposed before being replaced; the new one stays owned by
            ' pictureBox2 and is not disposed here.
            If pictureBox2.Image IsNot Nothing Then pictureBox2.Image.Dispose()
            pictureBox2.Image = codeImage '显示验证码
        End Sub

        ''' <summary>
        ''' Called once the default connection is up. It moves Panel1 90 pixels left and swaps the
        ''' progress bar for the close button. It starts Timer2 to reveal one row every 150 ms and
        ''' Timer3 to slide rows left every 10 ms.
        ''' </summary>
        Private Sub ShowLoginControls()
            LinkLabel1.Enabled = True
            Panel1.Left = Panel1.Left - 90
            PngButton1.Visible = True
            BsProgressBar1.StopAnimation()
            BsProgressBar1.Visible = False
            Label1.Visible = False
            Timer2.Enabled = True
            Timer2.Interval = 150
            Timer3.Enabled = True
            Timer3.Interval = 10
        End Sub

        ''' <summary>
        ''' Runs a resource SQL query and copies the first column of the first row into serverTime.
        ''' It returns False when no row comes back or anything throws, and in that case serverTime
        ''' keeps its incoming value.
        ''' </summary>
        Private Function GetServerTime(ByRef serverTime As DateTime, ByVal conn As MySqlConnection) As Boolean
            Dim result As Boolean
            Dim cmd As MySqlCommand
            Dim reader As MySqlDataReader
            Try
                Dim sql As String = AppResources.rbj(3554)
                cmd = New MySqlCommand(sql, conn)
                reader = cmd.ExecuteReader()
                If reader.Read() Then
                    serverTime = reader.GetDateTime(0)
                    reader.Close()
                    result = True
                Else
                    result = False
                End If
            Catch ex As Exception
                result = False
            End Try
            Return result
        End Function

#End Region

#Region "界面事件代码块"

        Private Sub ActivationForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
            ' The shared connection is configured here but only opened later on BackgroundWorker1,
            ' which Timer1_Tick starts.
            _connection.MySqlProvider.conect(AppConstants.DefaultSettings)
            ShowMaximizeButton = False
            BsProgressBar1.StartAnimation()
            _serialNumber = CreateCheckStr(4)
            CreateCheckCodeImage(_serialNumber)
            Label1.Text = AppResources.rbj(9356)
            Try
                ' IsOnline is True when dvc returns nonzero. Any exception in this block is
                ' swallowed, so the ini settings still load and Timer1 still starts.
                AppConstants.IsOnline = Global.ah.AudioSetup.dvc(44100, 32, Global.ah.AudioSetup.AudioDevice.Default) <> 0
                If AppConstants.IsOnline Then
                    Global.ak.LicenseChecker.een()
                Else
                    Dim dialog As New Global.Dialogs.AboutDialog(AppResources.rbj(9844), AppResources.rbj(3734))
                    dialog.ShowDialog()
                End If
            Catch ex As Exception
            End Try
            AppConstants.LoadIniSettings()
            ' Timer1 runs the machine check and starts the connection worker after the form has
            ' finished loading.
            Timer1.Enabled = True
        End Sub

        Private Sub pictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pictureBox2.Click
            _serialNumber = CreateCheckStr(4)
            CreateCheckCodeImage(_serialNumber)
        End Sub

        Private Sub CrystalButton1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CrystalButton1.MouseClick
            Login()
        End Sub

        Private Sub PngButton1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PngButton1.MouseClick
            Me.Close()
        End Sub

        Private Sub MyTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyTextBox1.KeyPress
            ' Enter in the password box moves focus to the check-code box instead of inserting a
            ' character.
            If e.KeyChar = ChrW(13) Then
                e.Handled = True
                MyTextBox2.Focus()
            End If
        End Sub

        Private Sub MyTextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyTextBox2.KeyPress
            ' Enter in the check-code box submits, the same as clicking CrystalButton1.
            If e.KeyChar = ChrW(13) Then
                e.Handled = True
                Login()
            End If
        End Sub

        Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
            Dim signUp As New Global.RegistrationForms.SignUpForm()
            signUp.TopMost = True
            signUp.ShowDialog()
        End Sub

        ''' <summary>
        ''' Checks the account, then the password, then the check code, and stops at the first
        ''' failure with a tip.
        ''' </summary>
        Private Sub Login()
            If ImagedComboBox1.Text.Trim() = "" Then
                ShowTip(AppResources.rbj(9792))
                Return
            End If
            If MyTextBox1.Text.Trim() = "" Then
                ShowTip(AppResources.rbj(9556))
                Return
            End If

            ' The match ignores case, so a typed "ab3x" passes for a shown "AB3X"; spaces around
            ' the typed text are trimmed.
            If _serialNumber.ToLower() = MyTextBox2.Text.Trim().ToLower() Then
                BackgroundWorker2.WorkerReportsProgress = True
                BackgroundWorker2.WorkerSupportsCancellation = True
                If Not BackgroundWorker2.IsBusy Then
                    ' The button stays disabled until BackgroundWorker2's completion handler
                    ' re-enables it on a failure path; on success the form closes instead.
                    CrystalButton1.Enabled = False
                    BackgroundWorker2.RunWorkerAsync()
                End If
            Else
                ShowTip(AppResources.rbj(10026))
                ' A wrong check code always gets a new one, so the same image cannot be retried.
                _serialNumber = CreateCheckStr(4)
                CreateCheckCodeImage(_serialNumber)
            End If
        End Sub

        Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
            ' Disabling the timer first makes this handler run only once.
            Timer1.Enabled = False
            ' End after the dialog terminates the whole application, so nothing below runs on a
            ' mismatch.
            If Global.aj.DataAccess2.edw(Application.StartupPath & AppResources.rbj(10066)) <> _expectedValue Then
                Me.Hide()
                Dim dialog As New Global.Dialogs.AboutDialog(AppResources.rbj(10100), AppResources.rbj(3734))
                dialog.StartPosition = FormStartPosition.CenterScreen
                dialog.ShowDialog()
                End
            End If

            Try
                _hardwarePtr = HearID32()
            Catch ex As Exception
            End Try
            Dim hardwareInfo As String = System.Runtime.InteropServices.Marshal.PtrToStringAnsi(_hardwarePtr)
            If hardwareInfo Is Nothing Then
                hardwareInfo = ""
            End If
            Dim parts(0) As String
            parts = hardwareInfo.Split("|"c)
            For i As Integer = 0 To parts.Length - 1
                ' Takes the first field that is exactly 17 characters long and differs from a
                ' resource value. For "x|" plus a 17-character field plus "|y", the middle field
                ' wins.
                If parts(i) <> "" And Len(parts(i)) = 17 And parts(i) <> AppResources.rbj(10126) Then
                    AppConstants.RegisteredCode = parts(i)
                    Exit For
                End If
            Next

            If AppConstants.RegisteredCode <> "" Then
                ' A found field is stored combined with itself through ConcatenateValues.
                AppConstants.RegisteredCode = AppConstants.ConcatenateValues(AppConstants.RegisteredCode, AppConstants.RegisteredCode)
            Else
                ' Without such a field, the code comes from dni. When that is blank, a random
                ' nine-digit number from 100000000 to 999999998 (Next excludes its upper bound) is
                ' combined with itself and passed to dnj, and dni is read again; a still-blank
                ' result ends the application.
                AppConstants.RegisteredCode = AppConstants.dni()
                If AppConstants.RegisteredCode.Trim() = "" Then
                    Dim rnd As New Random()
                    Dim number As Integer = rnd.Next(100000000, 999999999)
                    AppConstants.RegisteredCode = number.ToString()
                    AppConstants.dnj(AppConstants.ConcatenateValues(AppConstants.RegisteredCode, AppConstants.RegisteredCode))
                    AppConstants.RegisteredCode = AppConstants.dni()
                    If AppConstants.RegisteredCode.Trim() = "" Then
                        Me.Hide()
                        Dim dialog As New Global.Dialogs.AboutDialog(AppResources.rbj(10164), AppResources.rbj(3734))
                        dialog.StartPosition = FormStartPosition.CenterScreen
                        dialog.ShowDialog()
                        End
                    End If
                End If
            End If

            BackgroundWorker1.WorkerReportsProgress = True
            BackgroundWorker1.WorkerSupportsCancellation = True
            ' IsBusy prevents starting a second run while one is active.
            If Not BackgroundWorker1.IsBusy Then
                BackgroundWorker1.RunWorkerAsync()
            End If
        End Sub

        Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
            ' Runs off the UI thread, so only fields are set here and the UI reacts in the
            ' completion handler.
            _connected = _connection.TryOpen()
            ' The server time is fetched whether or not TryOpen succeeded. On failure
            ' GetServerTime returns False and AppConstants.ServerTime keeps its earlier value.
            GetServerTime(AppConstants.ServerTime, _connection.GetMySqlConnection())
        End Sub

        Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
            _connection.IsOpen()
            ' On failure, OK restarts this worker, which is no longer busy inside its own
            ' completion handler, and any other answer ends the application. Retries repeat until
            ' a connection opens or the user declines.
            If _connected Then
                ShowLoginControls()
                Me.Focus()
                ShowMaximizeButton = True
                Me.TopMost = True
            Else
                Me.Focus()
                Dim dialog As New Global.App.Prompts.ConfirmDialog(AppResources.rbj(10042), AppResources.rbj(9018))
                If dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    BackgroundWorker1.WorkerReportsProgress = True
                    BackgroundWorker1.WorkerSupportsCancellation = True
                    If Not BackgroundWorker1.IsBusy Then
                        BackgroundWorker1.RunWorkerAsync()
                    End If
                Else
                    End
                End If
            End If
        End Sub

        Private Sub BackgroundWorker2_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
            ' The account and password text, each passed through ResolveSetting, go into the
            ' shared ConnectionSettings, which the completion handler reuses.
            AppConstants.ConnectionSettings.ExpandPlaceholders(AppConstants.ResolveSetting(ImagedComboBox1.Text.Trim()), AppConstants.ResolveSetting(MyTextBox1.Text.Trim()))
            Dim connection As New Global.DataAccess.ConnectionManager(Global.dt.DataFactory.ItemKind.MySql)
            connection.MySqlProvider.conect(AppConstants.ConnectionSettings)
            ' Success here only shows the server accepted the connection; the account record is
            ' checked later on the UI thread.
            If connection.TryOpen() Then
                _accountConnected = True
                GetServerTime(AppConstants.ServerTime, connection.GetMySqlConnection())
            Else
                _accountConnected = False
            End If
            connection.IsOpen()
        End Sub

        Private Sub BackgroundWorker2_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
            If _accountConnected Then
                Dim connection As New Global.DataAccess.ConnectionManager(Global.dt.DataFactory.ItemKind.MySql)
                connection.MySqlProvider.conect(AppConstants.ConnectionSettings)
                If connection.TryOpen() Then
                    ' Account and password are each combined with themselves through
                    ' ConcatenateValues, and the password result is what account.MiMa must equal.
                    AppConstants.CurrentAccount = AppConstants.ConcatenateValues(AppConstants.ResolveSetting(ImagedComboBox1.Text.Trim()), AppConstants.ResolveSetting(ImagedComboBox1.Text.Trim()))
                    AppConstants.dmd = AppConstants.ConcatenateValues(AppConstants.ResolveSetting(MyTextBox1.Text.Trim()), AppConstants.ResolveSetting(MyTextBox1.Text.Trim()))
                    AppConstants.CurrentUserKey = Global.aj.DataAccess2.edx(AppConstants.ResolveSetting(ImagedComboBox1.Text.Trim())).Replace(AppResources.rbj(10184), "")
                    AppConstants.CurrentUser = AppConstants.ResolveSetting(ImagedComboBox1.Text.Trim())
                    Dim account As New Global.aw.AccountEntry()
                    account = Global.AccountStore.MySqlDataAccess.MapAccountFromReader(AppConstants.CurrentAccount, connection.GetMySqlConnection())
                    ' And does not short-circuit, so both sides are evaluated. An empty ZhangHao
                    ' rejects the login the same way a wrong password does.
                    If account.ZhangHao <> "" And account.MiMa = AppConstants.dmd Then
                        Dim info As New Global.Licensing.ActivationInfo()
                        info = Global.at.DateValidator.SelectValue(AppConstants.CurrentAccount, connection.GetMySqlConnection())
                        ' A stored machine code that is empty or equal to this machine's code
                        ' skips the time check.
                        Dim sameMachine As Boolean = info.DianNaoShiBieMa = AppConstants.RegisteredCode Or info.DianNaoShiBieMa = ""
                        If Not sameMachine Then
                            Dim machineDate As DateTime = Nothing
                            machineDate = CDate(Format(Convert.ToDateTime(info.DianNaoRiQi), AppResources.rbj(3630)))
                            ' A different machine is refused until its last recorded time plus 30
                            ' seconds has passed server time. With a stored 10:00:00 and server
                            ' 10:00:20, 10:00:30 >= 10:00:20, so it is refused; with server
                            ' 10:00:31 the login proceeds and takes over the record.
                            If machineDate.AddSeconds(30.0) >= AppConstants.ServerTime Then
                                ShowTip(AppResources.rbj(10190))
                                _serialNumber = CreateCheckStr(4)
                                CreateCheckCodeImage(_serialNumber)
                                CrystalButton1.Enabled = True
                                connection.IsOpen()
                                Return
                            End If
                        End If

                        ' An existing activation record is updated through far with this machine's
                        ' code and the server time. Otherwise a new record is built and written
                        ' through fao, its date formatted with the same resource pattern used for
                        ' parsing above.
                        If Global.at.DateValidator.fam(AppConstants.CurrentAccount, connection.GetMySqlConnection()) Then
                            Global.at.DateValidator.far(AppConstants.CurrentAccount, AppConstants.RegisteredCode, AppConstants.ServerTime, connection.GetMySqlConnection())
                        Else
                            Dim record As New Global.Licensing.ActivationInfo()
                            record.ZhangHao = AppConstants.CurrentAccount
                            record.DianNaoShiBieMa = AppConstants.RegisteredCode
                            record.DianNaoRiQi = Format(AppConstants.ServerTime, AppResources.rbj(3630))
                            Global.at.DateValidator.fao(record, connection.GetMySqlConnection())
                        End If
                        connection.IsOpen()
                        ' The main form is shown before this one closes, and execution then
                        ' continues to the IsOpen call after the If block.
                        Global.d.AppContext.AppContextInstance.BSForm.Show()
                        Me.Close()
                    Else
                        ' Shows the same message as a failed connection, so a wrong password and a
                        ' failed connection look alike to the user.
                        ShowTip(AppResources.rbj(10208))
                        _serialNumber = CreateCheckStr(4)
                        CreateCheckCodeImage(_serialNumber)
                        CrystalButton1.Enabled = True
                    End If
                End If
                connection.IsOpen()
            Else
                ShowTip(AppResources.rbj(10208))
                _serialNumber = CreateCheckStr(4)
                CreateCheckCodeImage(_serialNumber)
                CrystalButton1.Enabled = True
            End If
        End Sub

#End Region

#Region "显示消息"

        ''' <summary>
        ''' The tip appears 35 pixels above the account box, positioned from the form's Location
        ''' plus the box's Location.
        ''' </summary>
        Private Sub ShowTip(ByVal message As String)
            Dim popup As New Global.Tips.MessageTip()
            popup.ShowMessage(message)
            Dim dropDown As New Global.App.DropDowns.ControlDropDown(popup)
            dropDown.Show(New Point(Me.Location.X + ImagedComboBox1.Location.X, Me.Location.Y + ImagedComboBox1.Location.Y - 35))
        End Sub

        Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
            Select Case _revealStep
                Case 0
                    Label4.Visible = True
                    ImagedComboBox1.Visible = True
                Case 1
                    Label5.Visible = True
                    MyTextBox1.Visible = True
                Case 2
                    pictureBox2.Visible = True
                    Label6.Visible = True
                    MyTextBox2.Visible = True
                Case 3
                    CrystalButton1.Visible = True
                ' Step 4 and any later value stop the timer; the counter still increases on that
                ' final tick.
                Case Else
                    Timer2.Enabled = False
            End Select
            _revealStep = _revealStep + 1
        End Sub

        Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
            ' Each group moves 10 pixels left per tick while it is visible and right of x = 300. A
            ' box at 420 reaches 300 after 12 ticks, about 120 ms at the 10 ms interval.
            Dim moveAccount As Boolean = ImagedComboBox1.Left > 300 And ImagedComboBox1.Visible
            If moveAccount Then
                Label4.Left = Label4.Left - 10
                ImagedComboBox1.Left = ImagedComboBox1.Left - 10
            End If
            Dim movePassword As Boolean = MyTextBox1.Left > 300 And MyTextBox1.Visible
            If movePassword Then
                Label5.Left = Label5.Left - 10
                MyTextBox1.Left = MyTextBox1.Left - 10
            End If
            Dim moveCode As Boolean = MyTextBox2.Left > 300 And MyTextBox2.Visible
            If moveCode Then
                pictureBox2.Left = pictureBox2.Left - 10
                Label6.Left = Label6.Left - 10
                MyTextBox2.Left = MyTextBox2.Left - 10
            End If
            Dim moveButton As Boolean = CrystalButton1.Left > 300 And CrystalButton1.Visible
            If moveButton Then
                CrystalButton1.Left = CrystalButton1.Left - 10
            End If
            ' The timer stops only when the button, revealed last by Timer2, has reached x = 300.
            Dim finished As Boolean = CrystalButton1.Left <= 300 And CrystalButton1.Visible
            If finished Then
                Timer3.Enabled = False
            End If
        End Sub

#End Region

    End Class
End Namespace
