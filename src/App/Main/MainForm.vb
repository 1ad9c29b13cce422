Namespace App.Main
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Friend Class MainForm
        Inherits System.Windows.Forms.Form

        Public ReportSource As Object, ReportDocument As Object, IsReportCreated As Boolean
        Public ItemCache As Object, ItemSource As Object, IsDirty As Boolean
        Public Channel As Object, FilterState As Object, IsBusy As Boolean
        Public OrderSource As Object, OrderCache As Object, IsSaved As Boolean
        Public DeviceCache As Object, DeviceState As Object, IsLinked As Boolean
        Public ConfigSource As Object, ConfigCache As Object, IsLoaded As Boolean
        Public ReaderSource As Object, ReaderCache As Object, IsActive As Boolean
        Public ScanSource As Object, ScanCache As Object, HasScan As Boolean
        Private _connectionString As Object, _portName As Object, _baudRate As Object, _connectionPort As Object, _connectionName As Object, _connectionUser As Object
        Private _isPortOpen As Boolean = False, _isBusy As Boolean = False, _isEnabled As Boolean = False
        Private _dataStore As Object = New aw.AccountEntry(), _settingsStore As Object = New Licensing.ActivationInfo()
        Private _hasConnection As Boolean = False, _isConnected As Boolean = False
        Private _connection As Object = New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql), _components As Object

        Friend WithEvents _mainMenuStrip As MenuStrip
        Friend WithEvents _toolStrip As ToolStrip
        Friend WithEvents _statusStrip As StatusStrip
        Friend WithEvents _naviBar As BS.NavigationBar.NaviBar
        Friend WithEvents _splitPanel As App.Splitters.DottedSplitter
        Friend WithEvents _tabStrip As Controls3.OrderSession
        Friend WithEvents _refreshTimer As System.Windows.Forms.Timer
        Friend WithEvents _statusLabel As System.Windows.Forms.ToolStripStatusLabel
        Friend WithEvents _naviBand As BS.NavigationBar.NaviBand
        Friend WithEvents _systemMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _parameterMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _scaleMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _helpMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _firstToolButton As System.Windows.Forms.ToolStripButton
        Friend WithEvents _toolSeparator As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents _secondToolButton As System.Windows.Forms.ToolStripButton
        Friend WithEvents _buttonPanel As System.Windows.Forms.FlowLayoutPanel
        Friend WithEvents _imageButton1 As Widgets3.ImageButton
        Friend WithEvents _imageButton2 As Widgets3.ImageButton
        Friend WithEvents _versionStatusLabel As System.Windows.Forms.ToolStripStatusLabel
        Friend WithEvents _loadWorker As System.ComponentModel.BackgroundWorker
        Friend WithEvents _autoSaveTimer As System.Windows.Forms.Timer
        Friend WithEvents _syncWorker As System.ComponentModel.BackgroundWorker
        Friend WithEvents _scalePort As System.IO.Ports.SerialPort
        Friend WithEvents _statusTimer As System.Windows.Forms.Timer
        Friend WithEvents _clockTimer As System.Windows.Forms.Timer
        Friend WithEvents _aboutMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _buyRenewMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _changePasswordMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _salesmanMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _warehouseMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _issueMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _storeInfoMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _printTemplateMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _scanOpMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _operationLogMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _inboundScanMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _outboundScanMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _inboundLogMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _outboundLogMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _flowMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _inventoryRecordMenuItem As ToolStripMenuItem
        Friend WithEvents _toolTip As ToolTip
        Friend WithEvents _updateMenuItem As ToolStripMenuItem

        Public Sub New()

            ' 此调用是设计器所必需的。
            BuildLayout()

        End Sub

        ''' <summary>
        ''' Closing this window ends the whole application.
        ''' </summary>
        Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
            EndApplication()
        End Sub

        Private Sub HandleLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            ' The report form is created once. A later Load only rebinds the existing document to
            ' the tab control.
            If Not IsReportCreated Then
                ReportSource = New Reports.ReportForm()
                ReportDocument = BindForm(GetRjdValue(GetTabControl(Me)), ReportSource)
                IsReportCreated = True
            Else
                BindWindow(GetRjdValue(GetTabControl(Me)), CType(ReportDocument, k.PrintJob))
            End If
            SetTimerEnabled(GetDesignerState(Me), True)
            ' This shows whatever ServerTime holds before the background query replaces it.
            SetToolStripItemText(GetStatusLabel1(Me), ConcatStrings(Localization.AppResources.GetString(3534), Messages.AppConstants.ServerTime.ToString()))
            AppendRecord(CType(_connection, DataAccess.ConnectionManager).MySqlProvider, Messages.AppConstants.ConnectionSettings)
            SetTimerEnabled(GetDesignerState(Me), True)
            SetWorkerReportsProgress(GetDesignerLabel(Me), True)
            SetWorkerSupportsCancellation(GetDesignerLabel(Me), True)
            ' The busy check stops a second start while a load is still running.
            If Not IsWorkerBusy(GetDesignerLabel(Me)) Then
                RunWorker(GetDesignerLabel(Me))
            End If
            LoadConnectionSettings()
            ' The serial port is opened only when the loaded connection setting matches this
            ' resource string.
            If CompareStringsWithCase(_connectionString, Localization.AppResources.GetString(3548), False) = 0 Then
                Try
                    ApplyPortSettings()
                    OpenSerialPort(GetDesignerTimer(Me))
                    _isPortOpen = True
                    SetTimerEnabled(GetDesignerPanel(Me), True)
                Catch ex As Exception
                    ' On a failed open, the flag and the timer are both turned off, so the timer
                    ' runs only while the port is open.
                    _isPortOpen = False
                    SetTimerEnabled(GetDesignerPanel(Me), False)
                End Try
            End If
        End Sub

        Private Sub DrawTabArrow(ByVal sender As Object, ByVal e As Controls3.OrderSession.SessionItem)
            ' Moves points 1 and 2 of the tab arrow to either side of the x value from
            ' GetRjqValue. For x = 50 they become (48,2) and (52,0); other points keep their
            ' values.
            CType(GetRjrValue(e), System.Drawing.Point())(1) = New System.Drawing.Point(GetRjqValue(e) - 2, 2)
            CType(GetRjrValue(e), System.Drawing.Point())(2) = New System.Drawing.Point(GetRjqValue(e) + 2, 0)
        End Sub

        Private Sub UpdateClock(ByVal sender As Object, ByVal e As EventArgs)
            ' The clock is kept locally after the one database query. Each tick adds exactly one
            ' second, whatever time has really passed.
            Messages.AppConstants.ServerTime = Messages.AppConstants.ServerTime.AddSeconds(1)
            SetToolStripItemText(GetStatusLabel1(Me), ConcatStrings(Localization.AppResources.GetString(3534), Messages.AppConstants.ServerTime.ToString()))
        End Sub

        Private Sub ShowReportForm(ByVal sender As Object, ByVal e As EventArgs)
            Dim settingsDialog As New App.Configuration.SettingsForm()
            ShowFormDialog(settingsDialog)
        End Sub

        Private Sub ShowRecordForm(ByVal sender As Object, ByVal e As EventArgs)
            Dim monitorDialog As SerialTerminal.SerialMonitorForm
            OpenPort()
            monitorDialog = New SerialTerminal.SerialMonitorForm()
            ' The dialog is modal, so Connect runs only after it closes.
            ShowFormDialog(monitorDialog)
            Connect()
        End Sub

        ''' <summary>
        ''' Returns True only after reading a row and setting latestDate from column 0. With no row
        ''' or on an exception, latestDate is left as it was.
        ''' </summary>
        Private Function QueryLatestDate(ByRef latestDate As Date, ByVal connection As MySql.Data.MySqlClient.MySqlConnection) As Boolean
            Try
                Dim sql As String = Localization.AppResources.GetString(3554)
                Dim command As New MySql.Data.MySqlClient.MySqlCommand(sql, connection)
                Dim reader As MySql.Data.MySqlClient.MySqlDataReader = CType(ExecuteMySqlReader(command), MySql.Data.MySqlClient.MySqlDataReader)
                If ReadMySqlRow(reader) Then
                    latestDate = GetMySqlDateTime(reader, 0)
                    CloseMySqlReader(reader)
                    QueryLatestDate = True
                Else
                    QueryLatestDate = False
                End If
            Catch ex As Exception
                QueryLatestDate = False
            End Try
        End Function

        ''' <summary>
        ''' Runs on the worker thread and touches no controls. Results go back through
        ''' _hasConnection, ServerTime and _dataStore for OnWorkerCompleted. Every exception is
        ''' swallowed, so a failure shows only as _hasConnection not being True.
        ''' </summary>
        Private Sub LoadDataInBackground(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
            Try
                _hasConnection = HasMoreRecords(_connection)
                If _hasConnection Then
                    ' ServerTime changes only when the query reads a row. Otherwise it keeps the
                    ' value shown at load.
                    QueryLatestDate(Messages.AppConstants.ServerTime, CType(ReadCurrentValue(_connection), MySql.Data.MySqlClient.MySqlConnection))
                    _dataStore = InvokeValueOperator(Messages.AppConstants.CurrentAccount, ReadCurrentValue(_connection))
                End If
            Catch ex As Exception
            End Try
        End Sub

        Private Sub OnWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
            If _hasConnection Then
                SetToolStripItemText(GetStatusLabel2(Me), Localization.AppResources.GetString(3602))
                SetTimerEnabled(GetDesignerStatus(Me), True)
                ' The status timer then fires about every 10.1 seconds (10110 ms).
                SetTimerInterval(GetDesignerStatus(Me), 10110)
                Dim expiryDate As Date = Nothing
                ' The expiry is formatted with the resource pattern and parsed back before it is
                ' compared.
                expiryDate = ToDateValue(FormatValue(ToDateTimeString(GetExpiryDate(_dataStore)), Localization.AppResources.GetString(3630)))
                ' Renewal is offered only when server time is strictly later than expiry. An equal
                ' time still counts as valid.
                If CompareDateTimes(Messages.AppConstants.ServerTime, expiryDate) > 0 Then
                    ' _isBusy is True only while the modal renewal dialog is open. _isEnabled
                    ' stays True afterwards.
                    _isBusy = True
                    _isEnabled = True
                    Dim renewDialog As New App.Forms.MainForm()
                    ShowFormDialog(renewDialog)
                    _isBusy = False
                    ' Starts the second worker once the renewal dialog has closed.
                    SetWorkerReportsProgress(GetDesignerTag(Me), True)
                    SetWorkerSupportsCancellation(GetDesignerTag(Me), True)
                    If Not IsWorkerBusy(GetDesignerTag(Me)) Then
                        RunWorker(GetDesignerTag(Me))
                    End If
                End If
            Else
                ' Not connected: the same loading worker is started again straight away, with no
                ' delay. This repeats on every failed attempt until a connection succeeds.
                SetToolStripItemText(GetStatusLabel2(Me), Localization.AppResources.GetString(3672))
                SetWorkerReportsProgress(GetDesignerLabel(Me), True)
                SetWorkerSupportsCancellation(GetDesignerLabel(Me), True)
                If Not IsWorkerBusy(GetDesignerLabel(Me)) Then
                    RunWorker(GetDesignerLabel(Me))
                End If
            End If
        End Sub
    End Class
End Namespace
