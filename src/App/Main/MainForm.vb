' Main application window. On load it opens the report form as a tab, starts a clock that shows
' Messages.AppConstants.ServerTime in the status bar, gives the connection settings to the MySQL
' provider and starts BackgroundWorker1. That worker opens _connection, resets ServerTime from the
' database and reads the current account into _dataStore. When it completes, a failed connection
' starts the worker again. A successful one starts Timer5 and compares ServerTime with the
' account's expiry date, showing a modal App.Forms.MainForm and then starting BackgroundWorker2
' once that date has passed. A serial scale port is opened only when the loaded setting matches a
' resource string, and it is released around the scale monitor dialog.
Namespace App.Main
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Friend Class MainForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Each tab kind has a form, its hosting page and an open flag. The flag lets a second
        ''' request select the existing page instead of adding a duplicate; HandleLoad follows this
        ''' pattern for the dashboard.
        ''' </summary>
        Public DashboardForm As Object, DashboardPage As Object, IsDashboardOpen As Boolean
        Public TemplateForm As Object, ItemSource As Object, IsTemplateOpen As Boolean
        Public InboundScanForm As Object, InboundScanPage As Object, IsInboundScanOpen As Boolean
        Public OutboundScanForm As Object, OutboundScanPage As Object, IsOutboundScanOpen As Boolean
        Public StockRecordsForm As Object, StockRecordsPage As Object, IsStockRecordsOpen As Boolean
        Public OutboundRecordsForm As Object, OutboundRecordsPage As Object, IsOutboundRecordsOpen As Boolean
        Public InboundRecordsForm As Object, InboundRecordsPage As Object, IsInboundRecordsOpen As Boolean
        Public ParcelFlowForm As Object, ParcelFlowPage As Object, IsParcelFlowOpen As Boolean
        ''' <summary>
        ''' Scale settings are held as Object. _scaleEnabled is converted to String when HandleLoad
        ''' compares it.
        ''' </summary>
        Private _scaleEnabled As Object, _portName As Object, _baudRate As Object, _dataBits As Object, _stopBits As Object, _parity As Object
        ''' <summary>
        ''' _isPortOpen records whether HandleLoad opened SerialPort1. _isBusy is True only while
        ''' the expiry dialog is shown.
        ''' </summary>
        Private _isPortOpen As Boolean = False, _isBusy As Boolean = False, _isEnabled As Boolean = False
        ''' <summary>
        ''' _dataStore starts as an empty account entry and is replaced by the background read when
        ''' the connection opens.
        ''' </summary>
        Private _dataStore As Object = New aw.AccountEntry(), _settingsStore As Object = New Licensing.ActivationInfo()
        Private _hasConnection As Boolean = False, _isConnected As Boolean = False
        ''' <summary>
        ''' A single connection manager is shared by the background worker (opening it, reading from
        ''' it) and HandleLoad (configuring its provider).
        ''' </summary>
        Private _connection As Object = New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql), _components As Object

        Public Sub New()

            ' 此调用是设计器所必需的。
            InitializeComponent()

        End Sub

        ''' <summary>
        ''' End stops the whole process at once, so closing this window ends the application even if
        ''' other forms are still open.
        ''' </summary>
        Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
            EndApplication()
        End Sub

        Private Sub HandleLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            ' The dashboard form is created once. A later Load only selects its tab again.
            If Not IsDashboardOpen Then
                DashboardForm = New Reports.ReportForm()
                DashboardPage = AddFormTab(TabControl1.Pages, DashboardForm)
                IsDashboardOpen = True
            Else
                SelectFormTab(TabControl1.Pages, CType(DashboardPage, TabHosts.FormTabPage))
            End If
            SetTimerEnabled(GetClockTimer(Me), True)
            ' Until BackgroundWorker1 replaces it, this shows whatever ServerTime held before the
            ' load.
            SetToolStripItemText(GetStatusLabel1(Me), ConcatStrings(Localization.AppResources.GetString(3534), Messages.AppConstants.ServerTime.ToString()))
            ' The provider must get its settings here, before the worker started below tries to
            ' open the connection.
            ApplyConnectionSettings(CType(_connection, DataAccess.ConnectionManager).MySqlProvider, Messages.AppConstants.ConnectionSettings)
            SetTimerEnabled(GetClockTimer(Me), True)
            SetWorkerReportsProgress(GetDesignerLabel(Me), True)
            SetWorkerSupportsCancellation(GetDesignerLabel(Me), True)
            ' RunWorkerAsync throws InvalidOperationException on a busy worker, so it is started
            ' only when idle.
            If Not IsWorkerBusy(GetDesignerLabel(Me)) Then
                RunWorker(GetDesignerLabel(Me))
            End If
            LoadScalePortSettings()
            ' The serial port is opened only when the loaded scale setting matches this resource
            ' string.
            If CompareStringsWithCase(_scaleEnabled, Localization.AppResources.GetString(3548), False) = 0 Then
                ' Any failure while configuring or opening the port leaves _isPortOpen False and
                ' the reading timer stopped, so no readings are attempted.
                Try
                    ApplyPortSettings()
                    OpenSerialPort(GetScalePort(Me))
                    _isPortOpen = True
                    SetTimerEnabled(GetReadingTimer(Me), True)
                Catch ex As Exception
                    _isPortOpen = False
                    SetTimerEnabled(GetReadingTimer(Me), False)
                End Try
            End If
        End Sub

        Private Sub DrawTabArrow(ByVal sender As Object, ByVal e As TabHosts.FormTabHost.TabPaintEventArgs) Handles TabControl1.PaintTab
            ' Moves points 1 and 2 of the tab arrow to either side of the x value from
            ' GetTabHeight. For x = 50 they become (48,2) and (52,0); other points keep their
            ' values.
            CType(GetTabPoints(e), System.Drawing.Point())(1) = New System.Drawing.Point(GetTabHeight(e) - 2, 2)
            CType(GetTabPoints(e), System.Drawing.Point())(2) = New System.Drawing.Point(GetTabHeight(e) + 2, 0)
        End Sub

        ''' <summary>
        ''' Each tick adds exactly one second whatever the real elapsed time. The displayed time
        ''' stays correct only while ticks come one second apart, and a later database read by the
        ''' worker overwrites it.
        ''' </summary>
        Private Sub UpdateClock(ByVal sender As Object, ByVal e As EventArgs) Handles Timer3.Tick
            Messages.AppConstants.ServerTime = Messages.AppConstants.ServerTime.AddSeconds(1)
            SetToolStripItemText(GetStatusLabel1(Me), ConcatStrings(Localization.AppResources.GetString(3534), Messages.AppConstants.ServerTime.ToString()))
        End Sub

        Private Sub ShowSettingsForm(ByVal sender As Object, ByVal e As EventArgs) Handles 参数设置ToolStripMenuItem.Click
            Dim settingsDialog As New App.Configuration.SettingsForm()
            ShowFormDialog(settingsDialog)
        End Sub

        ''' <summary>
        ''' The scale port is closed first so the monitor dialog can use the serial device itself. A
        ''' serial port can be held by only one open handle at a time.
        ''' </summary>
        Private Sub ShowScaleMonitor(ByVal sender As Object, ByVal e As EventArgs) Handles 电子秤ToolStripMenuItem.Click
            Dim monitorDialog As SerialTerminal.SerialMonitorForm
            CloseScalePort()
            monitorDialog = New SerialTerminal.SerialMonitorForm()
            ' The dialog is modal, so OpenScalePort runs only after it closes.
            ShowFormDialog(monitorDialog)
            OpenScalePort()
        End Sub

        ''' <summary>
        ''' Runs the SQL text from resource 3554 and, on the first row, copies column 0 as a
        ''' DateTime into latestDate. Returns True only when a row was read. With no row or any
        ''' exception it returns False and latestDate keeps its old value.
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
        ''' Runs on the worker thread. _hasConnection takes the result of TryOpen, and only on
        ''' success are ServerTime and the account read. Exceptions are swallowed. If one occurs
        ''' after the connection opened, _hasConnection stays True and _dataStore keeps its previous
        ''' value.
        ''' </summary>
        Private Sub LoadDataInBackground(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
            Try
                _hasConnection = HasMoreRecords(_connection)
                If _hasConnection Then
                    ' Must complete before OnWorkerCompleted compares ServerTime with the expiry
                    ' date, which this worker's order guarantees.
                    QueryLatestDate(Messages.AppConstants.ServerTime, CType(ReadCurrentValue(_connection), MySql.Data.MySqlClient.MySqlConnection))
                    _dataStore = InvokeValueOperator(Messages.AppConstants.CurrentAccount, ReadCurrentValue(_connection))
                End If
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Raised after LoadDataInBackground returns. Without a connection it starts
        ''' BackgroundWorker1 again right away, so failed attempts repeat until one succeeds.
        ''' </summary>
        Private Sub OnWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
            If _hasConnection Then
                SetToolStripItemText(GetStatusLabel2(Me), Localization.AppResources.GetString(3602))
                SetTimerEnabled(GetDesignerStatus(Me), True)
                ' 10110 ms gives Timer5 a tick about every 10.1 seconds.
                SetTimerInterval(GetDesignerStatus(Me), 10110)
                Dim expiryDate As Date = Nothing
                ' The expiry text is parsed to a Date, written out with the format pattern from
                ' resource 3630 and parsed again. Only the parts that pattern writes survive into
                ' the comparison. Text that does not parse as a date throws here.
                expiryDate = ToDateValue(FormatValue(ToDateTimeString(GetExpiryDate(_dataStore)), Localization.AppResources.GetString(3630)))
                ' Date.Compare is positive only when ServerTime is strictly later. For example,
                ' 10:00:01 against an expiry of 10:00:00 gives 1 and shows the dialog, while an
                ' equal time does not.
                If CompareDateTimes(Messages.AppConstants.ServerTime, expiryDate) > 0 Then
                    _isBusy = True
                    _isEnabled = True
                    ' A different MainForm type, from App.Forms. ShowDialog blocks this handler
                    ' until it closes, which is why _isBusy is cleared right after.
                    Dim renewDialog As New App.Forms.MainForm()
                    ShowFormDialog(renewDialog)
                    _isBusy = False
                    ' BackgroundWorker2 starts only after the dialog closes and only if it is
                    ' idle.
                    SetWorkerReportsProgress(GetDesignerTag(Me), True)
                    SetWorkerSupportsCancellation(GetDesignerTag(Me), True)
                    If Not IsWorkerBusy(GetDesignerTag(Me)) Then
                        RunWorker(GetDesignerTag(Me))
                    End If
                End If
            Else
                SetToolStripItemText(GetStatusLabel2(Me), Localization.AppResources.GetString(3672))
                SetWorkerReportsProgress(GetDesignerLabel(Me), True)
                SetWorkerSupportsCancellation(GetDesignerLabel(Me), True)
                If Not IsWorkerBusy(GetDesignerLabel(Me)) Then
                    RunWorker(GetDesignerLabel(Me))
                End If
            End If
        End Sub
#Region "Accessors and wrappers"
        ''' <summary>
        ''' Returns BackgroundWorker1, the worker whose DoWork is LoadDataInBackground.
        ''' </summary>
        Private Shared Function GetDesignerLabel(ByVal form As MainForm) As System.ComponentModel.BackgroundWorker
            Return form.BackgroundWorker1
        End Function

        ''' <summary>
        ''' Returns BackgroundWorker2, which is started only after the expiry dialog.
        ''' </summary>
        Private Shared Function GetDesignerTag(ByVal form As MainForm) As System.ComponentModel.BackgroundWorker
            Return form.BackgroundWorker2
        End Function

        ''' <summary>
        ''' Returns SerialPort1, the scale port opened in HandleLoad.
        ''' </summary>
        Private Shared Function GetScalePort(ByVal form As MainForm) As System.IO.Ports.SerialPort
            Return form.SerialPort1
        End Function

        ''' <summary>The clock timer.</summary>
        Private Shared Function GetClockTimer(ByVal form As MainForm) As System.Windows.Forms.Timer
            Return form.Timer3
        End Function

        ''' <summary>The watchdog timer.</summary>
        Private Shared Function GetDesignerStatus(ByVal form As MainForm) As System.Windows.Forms.Timer
            ' Returns Timer5, enabled with a 10110 ms interval after a successful connection.
            Return form.Timer5
        End Function

        ''' <summary>The timer that lets the next scale reading through.</summary>
        Private Shared Function GetReadingTimer(ByVal form As MainForm) As System.Windows.Forms.Timer
            Return form.Timer1
        End Function

        Private Shared Function GetStatusLabel1(ByVal form As MainForm) As ToolStripStatusLabel
            Return form.ToolStripStatusLabel1
        End Function

        Private Shared Function GetStatusLabel2(ByVal form As MainForm) As ToolStripStatusLabel
            Return form.ToolStripStatusLabel2
        End Function

        ''' <summary>
        ''' Returns the event's TabHeight, which DrawTabArrow uses as the x coordinate of the arrow
        ''' tip.
        ''' </summary>
        Private Shared Function GetTabHeight(ByVal e As TabHosts.FormTabHost.TabPaintEventArgs) As Integer
            Return e.TabHeight
        End Function

        Private Shared Function GetTabPoints(ByVal e As TabHosts.FormTabHost.TabPaintEventArgs) As System.Drawing.Point()
            Return e.Points
        End Function

        ''' <summary>Adds a form as a new tab and returns its page.</summary>
        Private Shared Function AddFormTab(ByVal pages As TabHosts.FormTabHost.PageCollection, ByVal form As Form) As TabHosts.FormTabPage
            Return pages.AddForm(form)
        End Function

        ''' <summary>Selects an existing tab.</summary>
        Private Shared Sub SelectFormTab(ByVal pages As TabHosts.FormTabHost.PageCollection, ByVal page As TabHosts.FormTabPage)
            pages.SelectPage(page)
        End Sub

        Private Shared Sub SetTimerEnabled(ByVal timer As System.Windows.Forms.Timer, ByVal value As Boolean)
            timer.Enabled = value
        End Sub

        Private Shared Sub SetTimerInterval(ByVal timer As System.Windows.Forms.Timer, ByVal value As Integer)
            timer.Interval = value
        End Sub

        Private Shared Sub SetToolStripItemText(ByVal item As ToolStripItem, ByVal text As String)
            item.Text = text
        End Sub

        Private Shared Function ConcatStrings(ByVal first As String, ByVal second As String) As String
            Return first & second
        End Function

        Private Shared Sub SetWorkerReportsProgress(ByVal worker As System.ComponentModel.BackgroundWorker, ByVal value As Boolean)
            worker.WorkerReportsProgress = value
        End Sub

        Private Shared Sub SetWorkerSupportsCancellation(ByVal worker As System.ComponentModel.BackgroundWorker, ByVal value As Boolean)
            worker.WorkerSupportsCancellation = value
        End Sub

        Private Shared Function IsWorkerBusy(ByVal worker As System.ComponentModel.BackgroundWorker) As Boolean
            Return worker.IsBusy
        End Function

        Private Shared Sub RunWorker(ByVal worker As System.ComponentModel.BackgroundWorker)
            worker.RunWorkerAsync()
        End Sub

        Private Shared Function ShowFormDialog(ByVal form As Form) As DialogResult
            Return form.ShowDialog()
        End Function

        ''' <summary>The comparison of the = operator on strings: 0 when equal, Nothing counting as "".</summary>
        Private Shared Function CompareStringsWithCase(ByVal first As String, ByVal second As String, ByVal textCompare As Boolean) As Integer
            ' With textCompare False the comparison is binary, so case differences count as
            ' unequal.
            Return Microsoft.VisualBasic.CompilerServices.Operators.CompareString(first, second, textCompare)
        End Function

        Private Shared Function CompareDateTimes(ByVal first As Date, ByVal second As Date) As Integer
            ' Negative when first is earlier, zero when equal, positive when first is later.
            Return Date.Compare(first, second)
        End Function

        Private Shared Sub OpenSerialPort(ByVal port As System.IO.Ports.SerialPort)
            port.Open()
        End Sub

        Private Shared Function ExecuteMySqlReader(ByVal command As MySql.Data.MySqlClient.MySqlCommand) As MySql.Data.MySqlClient.MySqlDataReader
            Return command.ExecuteReader()
        End Function

        Private Shared Function ReadMySqlRow(ByVal reader As MySql.Data.MySqlClient.MySqlDataReader) As Boolean
            Return reader.Read()
        End Function

        Private Shared Function GetMySqlDateTime(ByVal reader As MySql.Data.MySqlClient.MySqlDataReader, ByVal index As Integer) As Date
            Return reader.GetDateTime(index)
        End Function

        Private Shared Sub CloseMySqlReader(ByVal reader As MySql.Data.MySqlClient.MySqlDataReader)
            reader.Close()
        End Sub

        Private Shared Function ToDateValue(ByVal value As String) As Date
            ' CDate parses with the current culture, so the text must match the culture that
            ' Format produced it under.
            Return CDate(value)
        End Function

        Private Shared Function ToDateTimeString(ByVal value As String) As Date
            ' Returns a Date despite the name. A Nothing argument gives Date.MinValue, while
            ' non-date text throws FormatException.
            Return Convert.ToDateTime(value)
        End Function

        Private Shared Function FormatValue(ByVal value As Object, ByVal style As String) As String
            Return Format(value, style)
        End Function

        ''' <summary>Opens the connection.</summary>
        Private Shared Function HasMoreRecords(ByVal connection As Object) As Boolean
            ' Returns TryOpen's result, which LoadDataInBackground stores as _hasConnection.
            Return CType(connection, DataAccess.ConnectionManager).TryOpen()
        End Function

        Private Shared Function ReadCurrentValue(ByVal connection As Object) As MySql.Data.MySqlClient.MySqlConnection
            Return CType(connection, DataAccess.ConnectionManager).GetMySqlConnection()
        End Function

        ''' <summary>Hands the connection settings to the MySQL provider.</summary>
        Private Shared Sub ApplyConnectionSettings(ByVal provider As Object, ByVal settings As App.Settings.SettingsLoader)
            CType(provider, dv.DataBinder).conect(settings)
        End Sub

        ''' <summary>Reads the row of the given (encrypted) account.</summary>
        Private Shared Function InvokeValueOperator(ByVal account As Object, ByVal connection As Object) As aw.AccountEntry
            ' Returns the account entry that replaces _dataStore. Its expiry date drives the check
            ' in OnWorkerCompleted.
            Return AccountStore.MySqlDataAccess.MapAccountFromReader(account, connection)
        End Function

        Private Shared Function GetExpiryDate(ByVal account As Object) As String
            ' DaoQiRiQi is the text parsed as the expiry date in OnWorkerCompleted.
            Return CType(account, aw.AccountEntry).DaoQiRiQi
        End Function

        Private Shared Function GetMachineCode(ByVal activation As Object) As String
            Return CType(activation, Licensing.ActivationInfo).DianNaoShiBieMa
        End Function

        ''' <summary>Reads one INI value.</summary>
        Private Shared Function ReadIniValue(ByVal fileName As String, ByVal section As String, ByVal key As String, ByVal defaultValue As String) As String
            Return Native.Ini.IniFileAccess.ReadValue(fileName, section, key, defaultValue)
        End Function

        Private Shared Sub WriteDebugMessage(ByVal message As String)
            Messages.AppConstants.WriteDebugMessage(message)
        End Sub

        Private Shared Sub EndApplication()
            End
        End Sub

        Private Shared Sub DisposeObject(ByVal value As Object)
            ' Throws InvalidCastException for a value that is not IDisposable.
            CType(value, IDisposable).Dispose()
        End Sub

        Private Sub DisposeForm(ByVal form As MainForm, ByVal disposing As Boolean)
            MyBase.Dispose(disposing)
        End Sub
#End Region
    End Class
End Namespace
