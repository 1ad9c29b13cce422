' Loads the current account's record from MySQL and lets the user place renewal orders for one,
' two or three months. On load, or when the refresh link is clicked, a BackgroundWorker opens a
' connection and reads the account into _dataSource. The worker's completion handler then sets the
' subtitle from the expiry, shows or hides the footer label against the server time, and hides the
' primary spinner. Each renewal handler works synchronously on the UI thread instead: it rereads
' the account into the same field, checks a five-year ceiling, creates an order row through
' CreateOrderNumber, then fills and triggers a form in the embedded web page. The small shared
' helpers each wrap a single framework or data-layer call.
Imports System.ComponentModel
Imports DataAccess
Imports Dialogs
Imports Messages
Imports Localization
Imports Orders

Namespace App.Forms
    Partial Friend Class MainForm
        Inherits Form

        ''' <summary>
        ''' Runs once when the form loads, before any refresh or renewal can happen.
        ''' </summary>
        Private Sub LoadAccountInfo(sender As Object, e As EventArgs) Handles MyBase.Load
            ' Writes GetSharedState's text into the embedded browser's document before the worker
            ' starts.
            WriteToHtmlDocument(GetWebBrowserDocument(GetContentBrowser(Me)), GetSharedState())
            SetWorkerReportsProgress(GetFormInstance(Me), True)
            SetWorkerSupportsCancellation(GetFormInstance(Me), True)
            ' RunWorkerAsync throws InvalidOperationException while the worker is running, so it
            ' is started only when IsBusy is False.
            Dim notBusy As Boolean = Not IsWorkerBusy(GetFormInstance(Me))
            If notBusy Then
                StartWorkerAsync(GetFormInstance(Me))
            End If
        End Sub

        ''' <summary>
        ''' Runs on a worker thread and touches no controls. It only fills _dataSource, which
        ''' RunWorkerCompleted reads afterwards on the UI thread. When TryOpen returns False,
        ''' _dataSource keeps whatever it already held, including an entry written by a renewal
        ''' handler.
        ''' </summary>
        Private Sub AccountWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles _loadWorker.DoWork
            ' Each call builds its own ConnectionManager, so this connection is not shared with
            ' the renewal handlers or CreateOrderNumber.
            Dim connection As New ConnectionManager(dt.DataFactory.ItemKind.MySql)
            SubmitWorkItem(connection.MySqlProvider, AppConstants.ConnectionSettings)
            Dim hasRows As Boolean = CursorHasNext(connection)
            If hasRows Then
                ' AppConstants.CurrentAccount is the lookup key, and the mapped entry replaces the
                ' shared field as a whole.
                _dataSource = LookupValue(AppConstants.CurrentAccount, ReadCursorValue(connection))
            End If
            CursorIsEmpty(connection)
        End Sub

        ''' <summary>
        ''' Runs on the UI thread after DoWork returns. It branches on whether the entry has a
        ''' non-empty ZhangHao. Visual Basic string comparison treats Nothing as "", so a missing
        ''' name also goes to the dialog branch.
        ''' </summary>
        Private Sub AccountWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles _loadWorker.RunWorkerCompleted
            Dim hasAccount As Boolean = CompareStrings(GetAccountName(_dataSource), "", False) <> 0
            If hasAccount Then
                ' DaoQiRiQi is parsed with CDate under the current culture and reformatted with a
                ' resource format string. A value CDate cannot parse throws InvalidCastException
                ' here.
                SetLabelText(GetSubtitleLabel(Me), FormatValue(ParseDateTime(GetArrivalDate(_dataSource)), AppResources.GetString(17556)))
                Dim expiryDate As Date = Nothing
                ' The comparison date makes a second round trip (parse, format with a different
                ' resource format, parse again), so it keeps only what that format preserves.
                expiryDate = ToDateValue(FormatValue(ParseDateTime(GetArrivalDate(_dataSource)), AppResources.GetString(3630)))
                ' Date.Compare is positive only when the server time is later than the expiry, so
                ' an exact match counts as not expired.
                Dim expired As Boolean = CompareDates(AppConstants.ServerTime, expiryDate) > 0
                If expired Then
                    SetControlVisible(GetFooterLabel(Me), True)
                Else
                    SetControlVisible(GetFooterLabel(Me), False)
                End If
            Else
                ' With no account name, a modal dialog with two resource texts appears, and the
                ' spinner below is hidden only after it closes.
                Dim dialog As New AboutDialog(AppResources.GetString(17582), AppResources.GetString(3734))
                ShowFormDialog(dialog)
            End If
            ' Runs on both branches; this is how the spinner shown by the refresh link gets hidden
            ' again.
            SetControlVisible(GetPrimarySpinner(Me), False)
            SetSpinnerRunning(GetPrimarySpinner(Me), False)
        End Sub

        ''' <summary>
        ''' Reuses the load path but does not rewrite the browser document. The spinner is shown
        ''' only when a run actually starts, so a click while the worker is busy changes nothing,
        ''' and the running job's completion hides the spinner.
        ''' </summary>
        Private Sub RefreshLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles _linkLabel.LinkClicked
            SetWorkerReportsProgress(GetFormInstance(Me), True)
            SetWorkerSupportsCancellation(GetFormInstance(Me), True)
            Dim notBusy As Boolean = Not IsWorkerBusy(GetFormInstance(Me))
            If notBusy Then
                SetControlVisible(GetPrimarySpinner(Me), True)
                SetSpinnerRunning(GetPrimarySpinner(Me), True)
                StartWorkerAsync(GetFormInstance(Me))
            End If
        End Sub

        ''' <summary>
        ''' Handles StateChanged of _bookShop9 for a one-month renewal. All the database work below
        ''' blocks the UI thread, so the panel and spinner are shown first and Refresh forces them
        ''' to paint immediately.
        ''' </summary>
        Private Sub RenewOneMonth_Click(sender As Object, e As EventArgs) Handles _bookShop9.StateChanged
            SetControlVisible(GetProductPanel(Me), True)
            SetSpinnerRunning(GetSecondarySpinner(Me), True)
            RefreshControl(Me)
            ' Rereads the account instead of using the worker's result, so the limit check sees
            ' current data; it also overwrites the field the completion handler reads.
            Dim connection As New ConnectionManager(dt.DataFactory.ItemKind.MySql)
            SubmitWorkItem(connection.MySqlProvider, AppConstants.ConnectionSettings)
            Dim hasRows As Boolean = CursorHasNext(connection)
            If hasRows Then
                _dataSource = LookupValue(AppConstants.CurrentAccount, ReadCursorValue(connection))
                Dim expiryDate As Date = Nothing
                expiryDate = ToDateValue(FormatValue(ParseDateTime(GetArrivalDate(_dataSource)), AppResources.GetString(3630)))
                ' Refuses when the current expiry plus 31 days would fall after the server time
                ' plus five years. For example, an expiry 4 years and 350 days ahead plus 31 days
                ' passes the ceiling and shows the limit dialog; landing exactly on the ceiling is
                ' accepted.
                Dim beyondLimit As Boolean = CompareDates(expiryDate.AddDays(31), AppConstants.ServerTime.AddYears(5)) > 0
                If beyondLimit Then
                    Dim limitDialog As New AboutDialog(AppResources.GetString(17600), AppResources.GetString(3734))
                    ShowFormDialog(limitDialog)
                    ' Each early exit repeats the method's final teardown because Return skips it.
                    ' A new exit path must do the same, or the panel and spinner stay visible.
                    CursorIsEmpty(connection)
                    SetControlVisible(GetProductPanel(Me), False)
                    SetSpinnerRunning(GetSecondarySpinner(Me), False)
                    RefreshControl(Me)
                    Return
                End If
                Dim orderNumber As String = ""
                ' CreateOrderNumber opens a second connection and inserts the order row. An empty
                ' result means either that connection or the insert failed.
                orderNumber = CreateOrderNumber()
                Dim noOrder As Boolean = CompareStrings(orderNumber, "", False) = 0
                If noOrder Then
                    Dim orderDialog As New AboutDialog(AppResources.GetString(17634), AppResources.GetString(3734))
                    ShowFormDialog(orderDialog)
                    CursorIsEmpty(connection)
                    SetControlVisible(GetProductPanel(Me), False)
                    SetSpinnerRunning(GetSecondarySpinner(Me), False)
                    RefreshControl(Me)
                    Return
                End If
                ' The page must already contain elements with these ids; GetElementById returns
                ' Nothing for a missing id, and setting InnerText on it throws. The first field
                ' receives the new order number, and the other three receive resource texts.
                SetHtmlElementText(GetHtmlElementById(GetWebBrowserDocument(GetContentBrowser(Me)), AppResources.GetString(17664)), orderNumber)
                SetHtmlElementText(GetHtmlElementById(GetWebBrowserDocument(GetContentBrowser(Me)), AppResources.GetString(17698)), AppResources.GetString(17722))
                ' This value and the next are what distinguish the one-month order from the two-
                ' and three-month handlers.
                SetHtmlElementText(GetHtmlElementById(GetWebBrowserDocument(GetContentBrowser(Me)), AppResources.GetString(17744)), AppResources.GetString(17772))
                SetHtmlElementText(GetHtmlElementById(GetWebBrowserDocument(GetContentBrowser(Me)), AppResources.GetString(17786)), AppResources.GetString(17804))
                ' Finds the page form by a resource-supplied name in the document's Forms
                ' collection, then invokes a resource-named member on it, only after every field
                ' is filled.
                Dim payForm As HtmlElement = DirectCast(GetHtmlElementByKey(GetHtmlForms(GetWebBrowserDocument(GetContentBrowser(Me))), AppResources.GetString(17830)), HtmlElement)
                InvokeHtmlMember(payForm, AppResources.GetString(17854))
            End If
            ' Reached after a triggered order and also when the connection did not open, in which
            ' case the user sees no message.
            CursorIsEmpty(connection)
            SetControlVisible(GetProductPanel(Me), False)
            SetSpinnerRunning(GetSecondarySpinner(Me), False)
            RefreshControl(Me)
        End Sub

        ''' <summary>
        ''' Builds an order number and inserts the matching OrderRecord through its own connection.
        ''' It returns the number only when InsertObject reports success, and "" otherwise,
        ''' including when the connection fails; callers treat "" as no order.
        ''' </summary>
        Private Function CreateOrderNumber() As String
            Dim result As String
            Dim connection As New ConnectionManager(dt.DataFactory.ItemKind.MySql)
            SubmitWorkItem(connection.MySqlProvider, AppConstants.ConnectionSettings)
            Dim hasRows As Boolean = CursorHasNext(connection)
            If hasRows Then
                ' Random.Next excludes its upper bound, so the suffix falls between 100 and 998
                ' and always has three digits.
                Dim rnd As New Random()
                Dim prefix As String = AppResources.GetString(17870)
                Dim datePart As Object = FormatValue(AppConstants.ServerTime, AppResources.GetString(17882))
                Dim suffix As Integer = NextRandom(rnd, 100, 999)
                ' The number is the prefix, the formatted server time and the suffix joined
                ' together; with prefix P, date part D and suffix 457 it becomes "PD457".
                Dim orderNumber As String = DirectCast(ConcatThreeStrings(prefix, datePart, suffix.ToString()), String)
                Dim record As New OrderRecord()
                ' The record's fields come from shared AppConstants values, and its status is a
                ' fixed resource text.
                record.TianJiaRiQi = AppConstants.ServerTime
                SetOrderNumber(record, orderNumber)
                SetRecordTitle(record, AppConstants.ProductTitle)
                SetAccountName(record, AppConstants.CurrentAccount)
                SetOrderStatus(record, AppResources.GetString(17914))
                ' Inserts the record through DataAccessHelper.InsertObject and uses the returned
                ' Boolean as the success flag.
                Dim saved As Boolean = IsEqualValue(record, ReadCursorValue(connection))
                If saved Then
                    result = orderNumber
                Else
                    result = ""
                End If
            Else
                result = ""
            End If
            Return result
        End Function

        ''' <summary>
        ''' Follows the one-month handler's steps for _bookShop10, differing only in the extension
        ''' length and the two page texts.
        ''' </summary>
        Private Sub RenewTwoMonths_Click(sender As Object, e As EventArgs) Handles _bookShop10.StateChanged
            SetControlVisible(GetProductPanel(Me), True)
            SetSpinnerRunning(GetSecondarySpinner(Me), True)
            RefreshControl(Me)
            Dim connection As New ConnectionManager(dt.DataFactory.ItemKind.MySql)
            SubmitWorkItem(connection.MySqlProvider, AppConstants.ConnectionSettings)
            Dim hasRows As Boolean = CursorHasNext(connection)
            If hasRows Then
                _dataSource = LookupValue(AppConstants.CurrentAccount, ReadCursorValue(connection))
                Dim expiryDate As Date = Nothing
                expiryDate = ToDateValue(FormatValue(ParseDateTime(GetArrivalDate(_dataSource)), AppResources.GetString(3630)))
                ' The two-month extension is checked as 62 days past the current expiry, against
                ' the same five-year ceiling.
                Dim beyondLimit As Boolean = CompareDates(expiryDate.AddDays(62), AppConstants.ServerTime.AddYears(5)) > 0
                If beyondLimit Then
                    Dim limitDialog As New AboutDialog(AppResources.GetString(17600), AppResources.GetString(3734))
                    ShowFormDialog(limitDialog)
                    ' Repeats the final teardown, since Return skips the end of the method.
                    CursorIsEmpty(connection)
                    SetControlVisible(GetProductPanel(Me), False)
                    SetSpinnerRunning(GetSecondarySpinner(Me), False)
                    RefreshControl(Me)
                    Return
                End If
                Dim orderNumber As String = ""
                orderNumber = CreateOrderNumber()
                Dim noOrder As Boolean = CompareStrings(orderNumber, "", False) = 0
                If noOrder Then
                    Dim orderDialog As New AboutDialog(AppResources.GetString(17634), AppResources.GetString(3734))
                    ShowFormDialog(orderDialog)
                    CursorIsEmpty(connection)
                    SetControlVisible(GetProductPanel(Me), False)
                    SetSpinnerRunning(GetSecondarySpinner(Me), False)
                    RefreshControl(Me)
                    Return
                End If
                SetHtmlElementText(GetHtmlElementById(GetWebBrowserDocument(GetContentBrowser(Me)), AppResources.GetString(17664)), orderNumber)
                SetHtmlElementText(GetHtmlElementById(GetWebBrowserDocument(GetContentBrowser(Me)), AppResources.GetString(17698)), AppResources.GetString(17722))
                ' These two resource texts are what mark this order as the two-month one.
                SetHtmlElementText(GetHtmlElementById(GetWebBrowserDocument(GetContentBrowser(Me)), AppResources.GetString(17744)), AppResources.GetString(17924))
                SetHtmlElementText(GetHtmlElementById(GetWebBrowserDocument(GetContentBrowser(Me)), AppResources.GetString(17786)), AppResources.GetString(17938))
                Dim payForm As HtmlElement = DirectCast(GetHtmlElementByKey(GetHtmlForms(GetWebBrowserDocument(GetContentBrowser(Me))), AppResources.GetString(17830)), HtmlElement)
                InvokeHtmlMember(payForm, AppResources.GetString(17854))
            End If
            CursorIsEmpty(connection)
            SetControlVisible(GetProductPanel(Me), False)
            SetSpinnerRunning(GetSecondarySpinner(Me), False)
            RefreshControl(Me)
        End Sub

        ''' <summary>
        ''' Follows the same steps for _bookShop11 with a 93-day extension and its own two page
        ''' texts.
        ''' </summary>
        Private Sub RenewThreeMonths_Click(sender As Object, e As EventArgs) Handles _bookShop11.StateChanged
            SetControlVisible(GetProductPanel(Me), True)
            SetSpinnerRunning(GetSecondarySpinner(Me), True)
            RefreshControl(Me)
            Dim connection As New ConnectionManager(dt.DataFactory.ItemKind.MySql)
            SubmitWorkItem(connection.MySqlProvider, AppConstants.ConnectionSettings)
            Dim hasRows As Boolean = CursorHasNext(connection)
            If hasRows Then
                _dataSource = LookupValue(AppConstants.CurrentAccount, ReadCursorValue(connection))
                Dim expiryDate As Date = Nothing
                expiryDate = ToDateValue(FormatValue(ParseDateTime(GetArrivalDate(_dataSource)), AppResources.GetString(3630)))
                ' The three-month extension is checked as 93 days past the current expiry, against
                ' the same five-year ceiling.
                Dim beyondLimit As Boolean = CompareDates(expiryDate.AddDays(93), AppConstants.ServerTime.AddYears(5)) > 0
                If beyondLimit Then
                    Dim limitDialog As New AboutDialog(AppResources.GetString(17600), AppResources.GetString(3734))
                    ShowFormDialog(limitDialog)
                    CursorIsEmpty(connection)
                    SetControlVisible(GetProductPanel(Me), False)
                    SetSpinnerRunning(GetSecondarySpinner(Me), False)
                    RefreshControl(Me)
                    Return
                End If
                Dim orderNumber As String = ""
                orderNumber = CreateOrderNumber()
                Dim noOrder As Boolean = CompareStrings(orderNumber, "", False) = 0
                If noOrder Then
                    Dim orderDialog As New AboutDialog(AppResources.GetString(17634), AppResources.GetString(3734))
                    ShowFormDialog(orderDialog)
                    CursorIsEmpty(connection)
                    SetControlVisible(GetProductPanel(Me), False)
                    SetSpinnerRunning(GetSecondarySpinner(Me), False)
                    RefreshControl(Me)
                    Return
                End If
                SetHtmlElementText(GetHtmlElementById(GetWebBrowserDocument(GetContentBrowser(Me)), AppResources.GetString(17664)), orderNumber)
                SetHtmlElementText(GetHtmlElementById(GetWebBrowserDocument(GetContentBrowser(Me)), AppResources.GetString(17698)), AppResources.GetString(17722))
                ' These two resource texts are what mark this order as the three-month one.
                SetHtmlElementText(GetHtmlElementById(GetWebBrowserDocument(GetContentBrowser(Me)), AppResources.GetString(17744)), AppResources.GetString(17964))
                SetHtmlElementText(GetHtmlElementById(GetWebBrowserDocument(GetContentBrowser(Me)), AppResources.GetString(17786)), AppResources.GetString(17978))
                Dim payForm As HtmlElement = DirectCast(GetHtmlElementByKey(GetHtmlForms(GetWebBrowserDocument(GetContentBrowser(Me))), AppResources.GetString(17830)), HtmlElement)
                InvokeHtmlMember(payForm, AppResources.GetString(17854))
            End If
            CursorIsEmpty(connection)
            SetControlVisible(GetProductPanel(Me), False)
            SetSpinnerRunning(GetSecondarySpinner(Me), False)
            RefreshControl(Me)
        End Sub

        ''' <summary>
        ''' Accessors like this one let the shared helpers reach the form's private controls.
        ''' </summary>
        Private Shared Function GetContentBrowser(ByVal form As MainForm) As WebBrowser
            Return form._webBrowser
        End Function

        ''' <summary>
        ''' Returns _loadWorker, the worker whose DoWork and RunWorkerCompleted handlers appear
        ''' above.
        ''' </summary>
        Private Shared Function GetFormInstance(ByVal form As MainForm) As BackgroundWorker
            Return form._loadWorker
        End Function

        Private Shared Function GetPrimarySpinner(ByVal form As MainForm) As LoadingCircles.LoadingCircle
            Return form._firstLoadingCircle
        End Function

        Private Shared Function GetSecondarySpinner(ByVal form As MainForm) As LoadingCircles.LoadingCircle
            Return form._secondLoadingCircle
        End Function

        Private Shared Function GetProductPanel(ByVal form As MainForm) As Control
            Return form._customPanel
        End Function

        Private Shared Function GetSubtitleLabel(ByVal form As MainForm) As Label
            Return form._firstLabel
        End Function

        Private Shared Function GetFooterLabel(ByVal form As MainForm) As Label
            Return form._eighthLabel
        End Function

        ''' <summary>
        ''' WebBrowser.Document is Nothing when no page is loaded, and every caller dereferences the
        ''' result.
        ''' </summary>
        Private Shared Function GetWebBrowserDocument(ByVal browser As WebBrowser) As HtmlDocument
            Return browser.Document
        End Function

        ''' <summary>
        ''' HtmlDocument.Write writes the given string into the document.
        ''' </summary>
        Private Shared Sub WriteToHtmlDocument(ByVal document As HtmlDocument, ByVal text As String)
            document.Write(text)
        End Sub

        ''' <summary>
        ''' Returns String.Empty, so the load handler passes an empty string to Write.
        ''' </summary>
        Private Shared Function GetSharedState() As String
            Return String.Empty
        End Function

        Private Shared Function GetHtmlElementById(ByVal document As HtmlDocument, ByVal id As String) As HtmlElement
            Return document.GetElementById(id)
        End Function

        Private Shared Function GetHtmlForms(ByVal document As HtmlDocument) As HtmlElementCollection
            Return document.Forms
        End Function

        ''' <summary>
        ''' The string indexer finds an element by name and returns Nothing when none matches.
        ''' DirectCast passes Nothing through, so a missing form only fails later at InvokeMember.
        ''' </summary>
        Private Shared Function GetHtmlElementByKey(ByVal elements As HtmlElementCollection, ByVal key As String) As HtmlElement
            Return elements(key)
        End Function

        Private Shared Sub SetHtmlElementText(ByVal element As HtmlElement, ByVal text As String)
            element.InnerText = text
        End Sub

        ''' <summary>
        ''' HtmlElement.InvokeMember calls the named DOM method on the element.
        ''' </summary>
        Private Shared Sub InvokeHtmlMember(ByVal element As HtmlElement, ByVal name As String)
            element.InvokeMember(name)
        End Sub

        Private Shared Sub SetWorkerReportsProgress(ByVal worker As BackgroundWorker, ByVal value As Boolean)
            worker.WorkerReportsProgress = value
        End Sub

        Private Shared Sub SetWorkerSupportsCancellation(ByVal worker As BackgroundWorker, ByVal value As Boolean)
            worker.WorkerSupportsCancellation = value
        End Sub

        Private Shared Function IsWorkerBusy(ByVal worker As BackgroundWorker) As Boolean
            Return worker.IsBusy
        End Function

        ''' <summary>
        ''' RunWorkerAsync raises DoWork on a thread-pool thread and returns immediately.
        ''' </summary>
        Private Shared Sub StartWorkerAsync(ByVal worker As BackgroundWorker)
            worker.RunWorkerAsync()
        End Sub

        ''' <summary>
        ''' Passes the settings to the binder's conect before any connection is opened.
        ''' </summary>
        Private Shared Sub SubmitWorkItem(ByVal provider As dv.DataBinder, ByVal settings As App.Settings.SettingsLoader)
            provider.conect(settings)
        End Sub

        ''' <summary>
        ''' Returns TryOpen's result; callers read account data only when it is True.
        ''' </summary>
        Private Shared Function CursorHasNext(ByVal connection As ConnectionManager) As Boolean
            Return connection.TryOpen()
        End Function

        Private Shared Function ReadCursorValue(ByVal connection As ConnectionManager) As MySql.Data.MySqlClient.MySqlConnection
            Return connection.GetMySqlConnection()
        End Function

        ''' <summary>
        ''' Returns IsOpen's result.
        ''' </summary>
        Private Shared Function CursorIsEmpty(ByVal connection As ConnectionManager) As Boolean
            Return connection.IsOpen()
        End Function

        ''' <summary>
        ''' Maps the account for the given key from the given connection.
        ''' </summary>
        Private Shared Function LookupValue(ByVal key As String, ByVal connection As MySql.Data.MySqlClient.MySqlConnection) As aw.AccountEntry
            Return Global.AccountStore.MySqlDataAccess.MapAccountFromReader(key, connection)
        End Function

        Private Shared Function GetArrivalDate(ByVal entry As aw.AccountEntry) As String
            Return entry.DaoQiRiQi
        End Function

        Private Shared Function GetAccountName(ByVal entry As aw.AccountEntry) As String
            Return entry.ZhangHao
        End Function

        Private Shared Sub SetOrderNumber(ByVal record As OrderRecord, ByVal value As String)
            record.DingDanHao = value
        End Sub

        Private Shared Sub SetRecordTitle(ByVal record As OrderRecord, ByVal value As String)
            record.BiaoMing = value
        End Sub

        Private Shared Sub SetAccountName(ByVal record As OrderRecord, ByVal value As String)
            record.ZhangHao = value
        End Sub

        Private Shared Sub SetOrderStatus(ByVal record As OrderRecord, ByVal value As String)
            record.DingDanZhuangTai = value
        End Sub

        ''' <summary>
        ''' Inserts the record and returns InsertObject's result.
        ''' </summary>
        Private Shared Function IsEqualValue(ByVal record As OrderRecord, ByVal connection As MySql.Data.MySqlClient.MySqlConnection) As Boolean
            Return Global.App.Data.DataAccessHelper.InsertObject(record, connection)
        End Function

        Private Shared Sub SetControlVisible(ByVal control As Control, ByVal value As Boolean)
            control.Visible = value
        End Sub

        Private Shared Sub SetSpinnerRunning(ByVal spinner As LoadingCircles.LoadingCircle, ByVal value As Boolean)
            spinner.Active = value
        End Sub

        Private Shared Sub SetLabelText(ByVal label As Label, ByVal text As String)
            label.Text = text
        End Sub

        Private Shared Sub RefreshControl(ByVal control As Control)
            control.Refresh()
        End Sub

        Private Shared Function ShowFormDialog(ByVal form As Form) As DialogResult
            Return form.ShowDialog()
        End Function

        ''' <summary>
        ''' CDate parses using the current culture and throws InvalidCastException on text it cannot
        ''' read.
        ''' </summary>
        Private Shared Function ParseDateTime(ByVal value As String) As Date
            Return CDate(value)
        End Function

        ''' <summary>
        ''' Uses Visual Basic's Format with a format string, so the output depends on the current
        ''' culture.
        ''' </summary>
        Private Shared Function FormatValue(ByVal value As Object, ByVal style As String) As String
            Return Format(value, style)
        End Function

        Private Shared Function ToDateValue(ByVal value As String) As Date
            Return CDate(value)
        End Function

        ''' <summary>
        ''' Returns a positive value when the first date is later, zero when the two are equal, and
        ''' a negative value otherwise.
        ''' </summary>
        Private Shared Function CompareDates(ByVal first As Date, ByVal second As Date) As Integer
            Return Date.Compare(first, second)
        End Function

        ''' <summary>
        ''' With textCompare False the comparison is binary and case-sensitive, and Nothing compares
        ''' equal to "".
        ''' </summary>
        Private Shared Function CompareStrings(ByVal first As String, ByVal second As String, ByVal textCompare As Boolean) As Integer
            Return Microsoft.VisualBasic.CompilerServices.Operators.CompareString(first, second, textCompare)
        End Function

        ''' <summary>
        ''' maxValue is exclusive, and Random.Next throws ArgumentOutOfRangeException when minValue
        ''' exceeds maxValue.
        ''' </summary>
        Private Shared Function NextRandom(ByVal random As Random, ByVal minValue As Integer, ByVal maxValue As Integer) As Integer
            Return random.Next(minValue, maxValue)
        End Function

        ''' <summary>
        ''' String.Concat converts each Object argument with ToString, and a Nothing argument adds
        ''' nothing.
        ''' </summary>
        Private Shared Function ConcatThreeStrings(ByVal first As Object, ByVal second As Object, ByVal third As Object) As String
            Return String.Concat(first, second, third)
        End Function
    End Class
End Namespace
