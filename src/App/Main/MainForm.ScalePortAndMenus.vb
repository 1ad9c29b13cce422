' Runs three jobs for the main window: a repeated background check of the account against server
' time, the serial scale connection, and menu and key commands that open dialogs or tabs. A timer
' starts a background worker whose DoWork fills _isConnected, _settingsStore and _dataStore, and
' the completion handler reads them on the UI thread and may end the program or open a renewal
' form. OpenScalePort loads ini settings, applies them and opens the port; then the reading timer
' re-arms _isPortOpen, DataReceived hands one read to the UI thread, and ParseMessage turns the
' text into Messages.AppConstants.ScaleReading. Tab commands keep a form, its tab and a flag per
' kind, creating the form once and reselecting its tab afterwards.
Namespace App.Main
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the tab returned by AddFormTab for the template form, so later clicks can pass it to
    ''' SelectFormTab instead of adding a second tab.
    ''' </summary>
    Public TemplatePage As Object

    ''' <summary>
    ''' The worker flags are set again on each tick. The IsBusy check skips a tick while a run is
    ''' still going, because RunWorkerAsync throws on a busy worker; any other error is swallowed so
    ''' the timer keeps ticking.
    ''' </summary>
    Private Sub OnLicenceCheckTick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer5.Tick
        Try
            GetDesignerTag(Me).WorkerReportsProgress = True
            GetDesignerTag(Me).WorkerSupportsCancellation = True
            If Not GetDesignerTag(Me).IsBusy Then
                GetDesignerTag(Me).RunWorkerAsync()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs off the UI thread and only writes fields; the completion handler reads them afterwards.
    ''' _settingsStore feeds GetMachineCode and _dataStore feeds GetExpiryDate there. When not
    ''' connected both keep their earlier values, which the completion handler never reaches because
    ''' it exits first.
    ''' </summary>
    Private Sub OnWorkerDoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        _isConnected = QueryLatestDate(Messages.AppConstants.ServerTime, ReadCurrentValue(_connection))
        If _isConnected Then
            Global.at.DateValidator.CheckDateMatch(Messages.AppConstants.CurrentAccount, Messages.AppConstants.ServerTime, ReadCurrentValue(_connection))
            _settingsStore = Global.at.DateValidator.SelectValue(Messages.AppConstants.CurrentAccount, ReadCurrentValue(_connection))
            _dataStore = InvokeValueOperator(Messages.AppConstants.CurrentAccount, ReadCurrentValue(_connection))
        End If
    End Sub

    Private Sub OnWorkerCompleted2(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        ' Without a connection the status text changes and the worker from GetDesignerLabel is
        ' started, and the code, expiry and renewal checks are skipped for this run.
        If Not _isConnected Then
            GetStatusLabel2(Me).Text = Localization.AppResources.GetString(3672)
            GetDesignerLabel(Me).WorkerReportsProgress = True
            GetDesignerLabel(Me).WorkerSupportsCancellation = True
            If Not GetDesignerLabel(Me).IsBusy Then
                GetDesignerLabel(Me).RunWorkerAsync()
            End If
            Exit Sub
        End If

        ' A machine code that differs from the registered one disables the control from
        ' GetDesignerStatus, shows a modal dialog and then ends the whole program with End once
        ' the dialog closes.
        If GetMachineCode(_settingsStore) <> Messages.AppConstants.RegisteredCode Then
            GetDesignerStatus(Me).Enabled = False
            Dim licenceDialog As New Global.Dialogs.AboutDialog(Localization.AppResources.GetString(3706), Localization.AppResources.GetString(3734))
            licenceDialog.ShowDialog()
            End
        End If

        ' _isBusy stays True while the renewal form is open, so completions from later ticks,
        ' which keep arriving during the modal form, do not open a second one.
        If Not _isBusy Then
            Dim expiryDate As Date
            ' The expiry date is formatted with a resource format string and parsed back with
            ' CDate, so any part of the date the format leaves out is dropped before the
            ' comparison with server time.
            expiryDate = CDate(Format(CDate(GetExpiryDate(_dataStore)), Localization.AppResources.GetString(3630)))
            If Messages.AppConstants.ServerTime > expiryDate Then
                _isBusy = True
                ' With _isEnabled set, an expired account gets a modal message and the program
                ' ends; otherwise the renewal form is shown and the check resumes after it closes.
                If _isEnabled Then
                    Dim expiredDialog As New Global.Dialogs.AboutDialog(Localization.AppResources.GetString(3742), Localization.AppResources.GetString(3734))
                    expiredDialog.ShowDialog()
                    End
                End If
                Dim renewForm As New App.Forms.MainForm()
                renewForm.ShowDialog()
                _isBusy = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads six values from one section of an ini file beside the executable, one key each. A
    ''' missing key gives an empty string, which ApplyPortSettings cannot convert.
    ''' </summary>
    Private Sub LoadScalePortSettings()
        _scaleEnabled = ReadIniValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(3796), Localization.AppResources.GetString(3822), "")
        _portName = ReadIniValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(3796), Localization.AppResources.GetString(3836), "")
        _baudRate = ReadIniValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(3796), Localization.AppResources.GetString(3856), "")
        _dataBits = ReadIniValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(3796), Localization.AppResources.GetString(3872), "")
        _stopBits = ReadIniValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(3796), Localization.AppResources.GetString(3892), "")
        _parity = ReadIniValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(3796), Localization.AppResources.GetString(3916), "")
    End Sub

    Private Sub ApplyPortSettings()
        ' Val of an empty string gives 0, and SerialPort rejects a baud rate of 0 or less, so the
        ' same failure path as the CInt below applies.
        GetScalePort(Me).BaudRate = CInt(Val(_baudRate))
        GetScalePort(Me).PortName = _portName
        ' CInt on an empty value throws. OpenScalePort catches that and leaves the port closed.
        GetScalePort(Me).DataBits = CInt(_dataBits)
        ' The numbers map onto the enum members, for example 1 gives StopBits.One and 2 gives
        ' Parity.Even; StopBits 0, which is None, is rejected by SerialPort.
        GetScalePort(Me).StopBits = CType(CInt(_stopBits), System.IO.Ports.StopBits)
        GetScalePort(Me).Parity = CType(CInt(_parity), System.IO.Ports.Parity)
    End Sub

    Public Sub CloseScalePort()
        Try
            ' The flag is cleared before Close so a DataReceived event still in flight takes the
            ' discard branch instead of scheduling a read, and the timer is stopped so it cannot
            ' set the flag again.
            _isPortOpen = False
            GetReadingTimer(Me).Enabled = False
            GetScalePort(Me).Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub OpenScalePort()
        LoadScalePortSettings()
        ' The port is opened only when this setting matches. Otherwise the port and the reading
        ' timer are left as they are.
        If _scaleEnabled = Localization.AppResources.GetString(3548) Then
            Try
                ApplyPortSettings()
                ' _isPortOpen and the reading timer are turned on only after Open succeeds, so a
                ' failed open leaves no reads scheduled.
                GetScalePort(Me).Open()
                _isPortOpen = True
                GetReadingTimer(Me).Enabled = True
            Catch ex As Exception
                _isPortOpen = False
                GetReadingTimer(Me).Enabled = False
            End Try
        End If
    End Sub

    Public Sub OnDataReceived(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        If _isPortOpen Then
            ' This handler runs on the serial port's thread, so the read is handed to the UI
            ' thread with BeginInvoke: waiting for it with Invoke would hang the close routine,
            ' whose Close waits for this thread. The read clears the flag when done, which lets
            ' only one reading through until OnReadingTimerTick sets it again. Data arriving in
            ' between is discarded.
            Me.BeginInvoke(New EventHandler(AddressOf OnDataRead))
        ElseIf GetScalePort(Me).IsOpen Then
            ' An event still pending when the close routine closed the port has nothing to discard.
            GetScalePort(Me).DiscardInBuffer()
        End If
    End Sub

    Private Sub OnDataRead(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim data As String
        Try
            ' The 100 ms wait lets the rest of the message arrive before ReadExisting. It runs on
            ' the UI thread, so the window is frozen for that time. A read handed over just before
            ' the close routine finds the port closed.
            If GetScalePort(Me).IsOpen AndAlso GetScalePort(Me).BytesToRead > 0 Then
                System.Threading.Thread.Sleep(100)
                data = CStr(GetScalePort(Me).ReadExisting())
                ' Bytes that arrived after ReadExisting are dropped so the next reading starts
                ' from fresh data.
                GetScalePort(Me).DiscardInBuffer()
                ' ParseMessage also writes ScaleReading when it finds a value; this line then
                ' stores its return value, including the fallback string when nothing matched.
                Messages.AppConstants.ScaleReading = ParseMessage(data)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        _isPortOpen = False
    End Sub

    ''' <summary>
    ''' Reverses the whole message before splitting on '=', so parts(0) is the end of the original
    ''' text and the first match is the latest value in the buffer, with each piece's characters in
    ''' reverse of their arrival order.
    ''' </summary>
    Private Function ParseMessage(ByVal message As String) As String
        Dim parts As String()
        Dim count As Long
        Dim index As Long
        Dim value As Double
        Try
            message = StrReverse(message)
            parts = message.Split("="c)
            count = parts.Length
            For index = 0 To count - 1
                ' A piece counts only if it contains the resource marker and is exactly seven
                ' characters long.
                If InStr(parts(index), Localization.AppResources.GetString(3940), CompareMethod.Binary) > 0 Then
                    If Len(parts(index)) = 7 Then
                        ' Val reads the leading number and stops at the first character it cannot
                        ' parse, so a piece starting 012.50 gives 12.5 and ToString yields "12.5";
                        ' a piece with no leading digits gives 0.
                        value = Val(parts(index))
                        Messages.AppConstants.ScaleReading = value.ToString()
                        value = Val(parts(index))
                        Return value.ToString()
                    End If
                End If
            Next
            ' The same fallback string is returned when no piece matches and when anything throws.
            Return Localization.AppResources.GetString(3946)
        Catch ex As Exception
            Return Localization.AppResources.GetString(3946)
        End Try
    End Function

    ''' <summary>
    ''' Each tick lets exactly one more reading through, so the timer interval caps how often the
    ''' scale value is updated.
    ''' </summary>
    Private Sub OnReadingTimerTick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        _isPortOpen = True
    End Sub

    Private Sub OnAboutClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 关于ToolStripMenuItem.Click
        Dim dialog As New App.Dialogs.AboutDialog()
        dialog.ShowDialog()
    End Sub

    Private Sub OnRenewClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 购买续费ToolStripMenuItem.Click
        Dim form As New App.Forms.MainForm()
        form.ShowDialog()
    End Sub

    Private Sub OnChangePasswordClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 修改密码ToolStripMenuItem.Click
        Dim dialog As New Registration.ChangePasswordDialog()
        dialog.ShowDialog()
    End Sub

    Private Sub OnShopInfoClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 本店信息ToolStripMenuItem.Click
        Dim form As New MainApp.MainForm()
        form.ShowDialog()
    End Sub

    Private Sub OnPrintTemplateClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 打印模板ToolStripMenuItem.Click
        ' A form that was never created and one that was disposed, such as after its tab was
        ' closed, both get a new form and tab; a live form only has its tab reselected.
        If TemplateForm Is Nothing Then
            TemplateForm = New WC_PrintTemplate.打印模板()
            TemplatePage = AddFormTab(TabControl1.Pages, TemplateForm)
            IsTemplateOpen = True
            Exit Sub
        End If
        If TemplateForm.IsDisposed Then
            TemplateForm = New WC_PrintTemplate.打印模板()
            TemplatePage = AddFormTab(TabControl1.Pages, TemplateForm)
            IsTemplateOpen = True
        Else
            SelectFormTab(TabControl1.Pages, TemplatePage)
        End If
    End Sub

    Private Sub OnOperatorsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 业务员ToolStripMenuItem.Click
        ' The same setup form serves three menu items, told apart only by the number passed in: 1
        ' here, 2 and 3 in the next two handlers.
        Dim setup As New Global.Installer.SetupForm(1)
        setup.ShowDialog()
    End Sub

    Private Sub OnShelfPositionsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 仓位ToolStripMenuItem.Click
        Dim setup As New Global.Installer.SetupForm(2)
        setup.ShowDialog()
    End Sub

    Private Sub OnProblemDescriptionsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 问题描述ToolStripMenuItem.Click
        Dim setup As New Global.Installer.SetupForm(3)
        setup.ShowDialog()
    End Sub

    Private Sub OnLockClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Uses the same resource string that OpenScalePort compares the scale setting against,
        ' then shows the login form modally so the main window is blocked until it closes.
        WriteDebugMessage(Localization.AppResources.GetString(3548))
        Dim login As New LoginApp.LoginForm()
        login.ShowDialog()
    End Sub

    Private Sub OnInboundScanClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 入库扫描ToolStripMenuItem.Click
        If Not IsInboundScanOpen Then
            ' OnInboundScanClick, ShowInboundScan and OnInboundScanButtonActivated share
            ' IsInboundScanOpen, InboundScanForm and InboundScanPage.
            ' Whichever runs first creates the single data-entry form, and the others only show it
            ' again.
            InboundScanForm = New App.DataEntry.DataEntryForm()
            InboundScanPage = AddFormTab(TabControl1.Pages, InboundScanForm)
            IsInboundScanOpen = True
            Exit Sub
        End If
        SelectFormTab(TabControl1.Pages, InboundScanPage)
    End Sub

    Public Sub ShowOutboundScan()
        If Not IsOutboundScanOpen Then
            ' Outbound scanning has its own flag, form and tab fields, so it can be open next to
            ' the inbound form.
            OutboundScanForm = New App.DataEntry.BarcodeForm()
            OutboundScanPage = AddFormTab(TabControl1.Pages, OutboundScanForm)
            IsOutboundScanOpen = True
            Exit Sub
        End If
        SelectFormTab(TabControl1.Pages, OutboundScanPage)
    End Sub

    Public Sub ShowInboundScan()
        If Not IsInboundScanOpen Then
            InboundScanForm = New App.DataEntry.DataEntryForm()
            InboundScanPage = AddFormTab(TabControl1.Pages, InboundScanForm)
            IsInboundScanOpen = True
            Exit Sub
        End If
        SelectFormTab(TabControl1.Pages, InboundScanPage)
    End Sub

    ''' <summary>
    ''' A form-level KeyDown sees keys typed into child controls only when the form's KeyPreview is
    ''' on. The two checks are independent, and Handled stops further handling of F1 and F2.
    ''' </summary>
    Private Sub OnKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            ShowInboundScan()
            e.Handled = True
        End If
        If e.KeyCode = Keys.F2 Then
            ShowOutboundScan()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same logic as ShowInboundScan, run when the image button is activated.
    ''' </summary>
    Private Sub OnInboundScanButtonActivated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BsImgButton1.Activated
        If Not IsInboundScanOpen Then
            InboundScanForm = New App.DataEntry.DataEntryForm()
            InboundScanPage = AddFormTab(TabControl1.Pages, InboundScanForm)
            IsInboundScanOpen = True
            Exit Sub
        End If
        SelectFormTab(TabControl1.Pages, InboundScanPage)
    End Sub

End Class
End Namespace
