Namespace App.DataEntry
Partial Class BarcodeForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' CheckBox3 decides whether each saved scan is also printed as a label. Its state is written
    ''' to the settings file on click and read back in HandleFormLoad.
    ''' </summary>
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The key handler adds one row per saved scan. The columns are rebuilt by ApplyPanelLayout on
    ''' load, and a mouse click on the grid sends focus back to the scan box.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 删除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label7 As System.Windows.Forms.Label
    ''' <summary>
    ''' Its PrintPage event is handled by OnPrintPage, which draws the template held in _barcodeData
    ''' for the record in _currentRecord2.
    ''' </summary>
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' Started once from HandleFormLoad, only if it is not already busy. When it completes, focus
    ''' goes back to the scan box.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Shows the formatted scale reading on each Timer1 tick. The key handler parses this text with
    ''' Val to get the parcel weight.
    ''' </summary>
    Friend WithEvents MyTextBox1 As TextBoxControls.CustomTextBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    ''' <summary>
    ''' TextBox2 is a ComboBox despite its name. It holds the shelf text, which overrides the shelf
    ''' on the looked-up record whenever it is not blank after trimming.
    ''' </summary>
    Friend WithEvents TextBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' Its text becomes the issue description of the saved record without trimming.
    ''' </summary>
    Friend WithEvents MyComboBox1 As Combos.CustomComboBox
    ''' <summary>
    ''' Enabled only while CheckBox1 is checked, and only then is its value used as the ship date.
    ''' </summary>
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' TextBox3 is the scan box. Its text is read and cleared by the Enter key handler.
    ''' </summary>
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ComboBox1 holds the operator name. A parcel is refused while it is blank.
    ''' </summary>
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Timer1 drives ShowScaleReading. It runs only while CheckBox2 is checked.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

    ''' <summary>
    ''' Selecting all of the text lets the next typing replace it.
    ''' </summary>
    Public Sub SelectScanText()
        ' Focus is set first so the keystrokes of the next scan reach TextBox3. With empty text
        ' the selection simply has zero length.
        TextBox3.Focus()
        TextBox3.SelectionStart = 0
        TextBox3.SelectionLength = TextBox3.TextLength
    End Sub

    Private Sub OnPrintClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.Click
        ' Both calls share their first three arguments. Only the last one depends on CheckBox3.
        If CheckBox3.Checked Then
            ' HandleFormLoad compares the stored value with this same resource 3548 text to
            ' restore CheckBox3, so a checked box comes back checked on the next load.
            WriteIniValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(6430), Localization.AppResources.GetString(23944), Localization.AppResources.GetString(3548))
        Else
            ' Any stored value other than the 3548 text, such as this 3946 text, makes CheckBox3
            ' start unchecked.
            WriteIniValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(6430), Localization.AppResources.GetString(23944), Localization.AppResources.GetString(3946))
        End If
    End Sub

    ''' <summary>
    ''' The key handler calls this only after a save succeeds and CheckBox3 is checked.
    ''' </summary>
    Private Sub ProcessRecord(ByVal record As OutboundData.OutboundRecord)
        ' The record is kept in a field because the PrintPage handler reads it from there. It has
        ' to be set before Print is called.
        _currentRecord2 = record
        ' PrintDocument.Print raises PrintPage before it returns, so the record in the field is
        ' the one drawn.
        TryPrintRecord()
    End Sub

    ''' <summary>
    ''' Any exception from choosing the printer or printing is caught here and shown as a modal
    ''' message. The database save that came before stays in place and nothing is retried.
    ''' </summary>
    Private Sub TryPrintRecord()
        Try
            ' The printer name is applied again on every print, so a change to the shared setting
            ' takes effect on the next label.
            PrintDocument1.PrinterSettings.DefaultPageSettings.PrinterSettings.PrinterName = Messages.AppConstants.BarcodeTypeNames.PrinterName
            ' Print leads to one OnPrintPage call. DrawLabel never sets HasMorePages, so each
            ' record prints as a single page.
            PrintDocument1.Print()
        Catch ex As Exception
            ' ShowDialog blocks until the operator closes the message.
            Dim dlg As New Global.Dialogs.AboutDialog(Localization.AppResources.GetString(23698), Localization.AppResources.GetString(3734))
            dlg.ShowDialog()
        End Try
    End Sub

    Private Sub OnPrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        DrawLabel(e)
    End Sub

    ''' <summary>
    ''' Draws each template item onto the page in template order, so later items paint over earlier
    ''' ones where they overlap.
    ''' </summary>
    Private Sub DrawLabel(ByRef e As System.Drawing.Printing.PrintPageEventArgs)
        ' upper and index are Long to match UBound and the 1-based item loop.
        Dim upper As Long
        Dim barcodeType As BarcodeLib.TYPE
        Dim textFormat As System.Drawing.StringFormat
        Dim textBrush As System.Drawing.SolidBrush
        Dim index As Long
        Dim kind As String
        Dim linePen As System.Drawing.Pen
        Dim textRect As System.Drawing.Rectangle
        Dim barcodeText As String
        Dim fieldText As String
        Dim fieldRect As System.Drawing.Rectangle
        Dim dlg As Global.Dialogs.AboutDialog

        upper = 0
        ' Only items 1 through upper are drawn. A template whose upper bound is 0 or less prints
        ' nothing and shows the message dialog instead.
        upper = UBound(_barcodeData.Records, 1)
        If upper > 0 Then
            barcodeType = BarcodeLib.TYPE.UNSPECIFIED
            ' One format and one brush are shared by every text and field item on the page and
            ' disposed after the loop.
            textFormat = New System.Drawing.StringFormat()
            textBrush = New System.Drawing.SolidBrush(Color.Black)
            ' Centering on both axes puts each string in the middle of its item rectangle. Text
            ' that is too long is clipped to that rectangle.
            textFormat.Alignment = StringAlignment.Center
            textFormat.LineAlignment = StringAlignment.Center
            ' The template's page area is painted white before any item is drawn, so items land on
            ' a white background. Anything outside PageSize is left untouched.
            e.Graphics.FillRectangle(Brushes.White, New Rectangle(0, 0, _barcodeData.PageSize.Width, _barcodeData.PageSize.Height))
            ' One barcode type is used for every barcode item on the label, so changing it changes
            ' all of them.
            barcodeType = BarcodeLib.TYPE.CODE128
            ' The encoder draws bars only. Any readable text under a barcode has to come from a
            ' separate text item in the template.
            _barcodeControl.IncludeLabel = False
            ' Slot 0 is never filled by LoadBarcodeData, so the loop starts at 1.
            For index = 1 To upper
                kind = _barcodeData.Records(index).Kind
                ' Kind is compared with these resource strings in turn. A kind that matches none
                ' of them is skipped without notice, and the next branch's kind deliberately draws
                ' nothing.
                If kind = Localization.AppResources.GetString(23722) Then
                    ' A fresh one-pixel black pen is made for each line item and disposed right
                    ' after drawing.
                    linePen = New System.Drawing.Pen(Color.Black)
                    e.Graphics.DrawLine(linePen, _barcodeData.Records(index).StartPoint, _barcodeData.Records(index).EndPoint)
                    linePen.Dispose()
                ElseIf kind = Localization.AppResources.GetString(23730) Then
                    ' Static text items draw their stored Text, not a record field.
                    textRect = New Rectangle(_barcodeData.Records(index).Location, _barcodeData.Records(index).Size)
                    e.Graphics.DrawString(_barcodeData.Records(index).Text, _barcodeData.Records(index).Font, textBrush, textRect, textFormat)
                ElseIf kind = Localization.AppResources.GetString(23742) Then
                    barcodeText = ""
                    ' The value comes from the record that ProcessRecord stored in _currentRecord2
                    ' before Print was called.
                    barcodeText = ResolveFieldValue(CType(_currentRecord2, OutboundData.OutboundRecord), _barcodeData.Records(index).FieldName)
                    ' An empty value draws no barcode at all. The value is trimmed first, and the
                    ' image is sized to the item's width and height from the template.
                    If barcodeText <> "" Then
                        ' The encoded image is placed with its top-left corner at the item's
                        ' Location.
                        e.Graphics.DrawImage(_barcodeControl.Encode(barcodeType, Trim(barcodeText), Color.Black, Color.White, _barcodeData.Records(index).Size.Width, _barcodeData.Records(index).Size.Height), _barcodeData.Records(index).Location)
                    End If
                ElseIf kind = Localization.AppResources.GetString(23754) Then
                ElseIf kind = Localization.AppResources.GetString(23766) Then
                    ' Reset for each item, so a previous item's value never carries over.
                    fieldText = ""
                    ' Unlike ResolveFieldValue, which maps this same field name to ServerTime, a
                    ' text item with this name prints the current clock time.
                    If _barcodeData.Records(index).FieldName <> Localization.AppResources.GetString(23778) Then
                        fieldText = ResolveFieldValue(CType(_currentRecord2, OutboundData.OutboundRecord), _barcodeData.Records(index).FieldName)
                    Else
                        ' Uses the same 3630 format string that ResolveFieldValue applies to
                        ' ServerTime, but with the local clock.
                        fieldText = Format(Now, Localization.AppResources.GetString(3630))
                    End If
                    ' An empty value leaves the item's area blank.
                    If fieldText <> "" Then
                        fieldRect = New Rectangle(_barcodeData.Records(index).Location, _barcodeData.Records(index).Size)
                        e.Graphics.DrawString(fieldText, _barcodeData.Records(index).Font, textBrush, fieldRect, textFormat)
                    End If
                ElseIf kind = Localization.AppResources.GetString(11696) Then
                    ' Picture items without an image are skipped, so no empty frame is drawn.
                    If _barcodeData.Records(index).Picture IsNot Nothing Then
                        ' The picture is stretched to fill the item's rectangle.
                        e.Graphics.DrawImage(_barcodeData.Records(index).Picture, New Rectangle(_barcodeData.Records(index).Location, _barcodeData.Records(index).Size))
                    End If
                End If
            Next
            textFormat.Dispose()
            textBrush.Dispose()
        Else
            ' Shown from inside the PrintPage handler, so printing waits until the dialog is
            ' closed.
            dlg = New Global.Dialogs.AboutDialog(Localization.AppResources.GetString(23790), Localization.AppResources.GetString(3734))
            dlg.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Maps a template field name to a value from the record or from shared settings. An unknown
    ''' name returns "", which the drawing code treats as "draw nothing".
    ''' </summary>
    Private Function ResolveFieldValue(ByVal record As OutboundData.OutboundRecord, ByVal fieldName As String) As String
        Dim result As String
        Dim shipDate As DateTime
        ' Each name is matched by exact string equality against a resource string. The first match
        ' wins and the remaining branches are not tested.
        If fieldName = Localization.AppResources.GetString(18234) Then
            ' Record values are read through the getters that the key handler's setters filled.
            result = GetOrderNo(record).ToString()
        ElseIf fieldName = Localization.AppResources.GetString(18222) Then
            shipDate = GetShipDate(record)
            ' This uses the default DateTime format of the current culture, not the 3630 format
            ' used for the date fields.
            result = shipDate.ToString()
        ElseIf fieldName = Localization.AppResources.GetString(18250) Then
            ' The shelf here is the one already chosen in the key handler, so it is the typed
            ' shelf when one was entered, otherwise the looked-up one.
            result = GetRecordBinLocation(record).ToString()
        ElseIf fieldName = Localization.AppResources.GetString(18258) Then
            result = GetRecordSalesmanName(record).ToString()
        ElseIf fieldName = Localization.AppResources.GetString(18272) Then
            result = GetRecordSalesmanId(record).ToString()
        ElseIf fieldName = Localization.AppResources.GetString(4370) Then
            result = GetIssueDescription(record).ToString()
        ElseIf fieldName = Localization.AppResources.GetString(23778) Then
            ' ServerTime is shared, so every label printed in one session shows the same stamp
            ' until that value changes.
            result = Format(Messages.AppConstants.ServerTime, Localization.AppResources.GetString(3630)).ToString()
        ElseIf fieldName = Localization.AppResources.GetString(23808) Then
            ' The five name fields come from shared settings and do not depend on the record, so
            ' they print the same on every label.
            result = Messages.AppConstants.BarcodeTypeNames.Name1
        ElseIf fieldName = Localization.AppResources.GetString(23820) Then
            result = Messages.AppConstants.BarcodeTypeNames.Name2
        ElseIf fieldName = Localization.AppResources.GetString(23830) Then
            result = Messages.AppConstants.BarcodeTypeNames.Name3
        ElseIf fieldName = Localization.AppResources.GetString(23842) Then
            result = Messages.AppConstants.BarcodeTypeNames.Name4
        ElseIf fieldName = Localization.AppResources.GetString(23854) Then
            result = Messages.AppConstants.BarcodeTypeNames.Name5
        Else
            result = ""
        End If
        Return result
    End Function

    Private Sub ShowScaleReading(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Val reads the leading number and stops at the first non-numeric character. For example,
        ' "12.5kg" gives 12.5 and "abc" gives 0, and the result is then formatted with the 23862
        ' format.
        MyTextBox1.Text = Format(ParseNumber(Messages.AppConstants.ScaleReading), Localization.AppResources.GetString(23862))
    End Sub

    Private Sub OnScaleCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked Then
            ' GetScaleTimer returns Timer1. At 100 ms the reading refreshes about ten times a
            ' second.
            GetScaleTimer(Me).Enabled = True
            GetScaleTimer(Me).Interval = 100
        Else
            ' Stopping the timer leaves the last reading in MyTextBox1. That text is still used as
            ' the weight of the next parcel.
            GetScaleTimer(Me).Enabled = False
        End If
    End Sub

    Friend Shared Sub RunApplication()
        AppServices.AppBootstrap.rdt()
    End Sub

#Region "Controls, records and the calls the handlers go through"
    ''' <summary>
    ''' These shared accessors hand the form's controls to the shared wrappers that the Load and key
    ''' handlers are built from, always through the form instance passed in.
    ''' </summary>
    Private Shared Function GetTextBoxThree(ByVal form As BarcodeForm) As TextBox
        Return form.TextBox3
    End Function

    Private Shared Function GetComboBox(ByVal form As BarcodeForm) As ComboBox
        Return form.ComboBox1
    End Function

    Private Shared Function GetTextBoxOne(ByVal form As BarcodeForm) As TextBox
        Return form.TextBox1
    End Function

    ''' <summary>
    ''' This returns a ComboBox because TextBox2 is declared as one.
    ''' </summary>
    Private Shared Function GetTextBoxTwo(ByVal form As BarcodeForm) As ComboBox
        Return form.TextBox2
    End Function

    Private Shared Function GetMyTextBox(ByVal form As BarcodeForm) As TextBox
        Return form.MyTextBox1
    End Function

    Private Shared Function GetMyComboBox(ByVal form As BarcodeForm) As ComboBox
        Return form.MyComboBox1
    End Function

    Private Shared Function GetDateTimePicker(ByVal form As BarcodeForm) As DateTimePicker
        Return form.DateTimePicker1
    End Function

    Private Shared Function GetCheckBoxOne(ByVal form As BarcodeForm) As CheckBox
        Return form.CheckBox1
    End Function

    Private Shared Function GetCheckBoxThree(ByVal form As BarcodeForm) As CheckBox
        Return form.CheckBox3
    End Function

    Private Shared Function GetDataGridView1(ByVal form As BarcodeForm) As DataGridView
        Return form.DataGridView1
    End Function

    Private Shared Function GetLabelTwo(ByVal form As BarcodeForm) As Label
        Return form.Label2
    End Function

    Private Shared Function GetScaleTimer(ByVal form As BarcodeForm) As Timer
        Return form.Timer1
    End Function

    ''' <summary>
    ''' Timer2 is the focus timer. Its tick handler disables it and then reselects the scan box, so
    ''' each start gives exactly one refocus.
    ''' </summary>
    Private Shared Function GetFocusTimer(ByVal form As BarcodeForm) As Timer
        Return form.Timer2
    End Function

    Private Shared Function GetBackgroundWorker(ByVal form As BarcodeForm) As System.ComponentModel.BackgroundWorker
        Return form.BackgroundWorker1
    End Function

    ''' <summary>
    ''' This state is shared across the application. FormClosing and the two-character command code
    ''' both reach the main form through it.
    ''' </summary>
    Private Shared Function GetGlobalState() As d.AppContext
        Return d.AppContext.AppContextInstance
    End Function

    Private Shared Function GetBsForm(ByVal state As d.AppContext) As App.Main.MainForm
        Return state.BSForm
    End Function

    ''' <summary>
    ''' The scanned command code switches to the inbound station.
    ''' </summary>
    Private Shared Sub SwitchToInboundScan(ByVal form As App.Main.MainForm)
        form.ShowInboundScan()
    End Sub

    Private Sub RefocusScanText()
        ' This is the single refocus path used by worker completion, grid clicks and the focus
        ' timer.
        SelectScanText()
    End Sub

    ''' <summary>
    ''' Adds the saved scan to the grid and counts it in Label2.
    ''' </summary>
    Private Sub PrepareRecord(ByVal record As OutboundData.OutboundRecord)
        ' The cells follow the column order set in ApplyPanelLayout. Resource strings 18222,
        ' 18234, 18250, 18258 and 18272 head those columns and also name the matching fields in
        ' ResolveFieldValue.
        DataGridView1.Rows.Add(record.ShipmentDate, record.BillNumber, record.ZhongLiang, record.CangWei, record.YeWuYuanXingMing, record.YeWuYuanGongHao, record.WenTiShuoMing)
        ' The counter counts rows added since the last click on LinkLabel1. Three saves after a
        ' reset show "3".
        _currentOffset += 1
        Label2.Text = CStr(_currentOffset)
    End Sub

    ''' <summary>
    ''' Logs the saved scan as an outbound operation.
    ''' </summary>
    Private Shared Function LogOutboundOperation(ByVal record As OutboundData.OutboundRecord, ByVal connection As Object) As Boolean
        ' All fields are copied from the saved record. The operation type is the type name of
        ' OutboundRecord, which is the text "OutboundRecord".
        Dim operation As New StockOperations.OperationRecord() With {.OperationDate = record.ShipmentDate, .CaoZuoLeiXing = GetType(OutboundData.OutboundRecord).Name, .DocumentNumber = record.BillNumber, .ZhongLiang = record.ZhongLiang, .CangWei = record.CangWei, .YeWuYuanXingMing = record.YeWuYuanXingMing, .YeWuYuanGongHao = record.YeWuYuanGongHao, .WenTiShuoMing = record.WenTiShuoMing}
        ' The key handler discards this result, so a failed log insert does not undo or report the
        ' outbound save.
        Return StockOperations.OperationGateway.InsertRecord(operation, connection)
    End Function

    ''' <summary>
    ''' The failure sound (the second sound of the settings window).
    ''' </summary>
    Private Shared Sub IsEepEnabled()
        ' The key handler calls this before every failure message and before the overwrite prompt.
        ' ValidateEntry runs only when IsOnline is set, and ValidateLicense runs every time.
        If Messages.AppConstants.IsOnline Then
            ak.LicenseChecker.ValidateEntry()
        End If
        ak.LicenseChecker.ValidateLicense()
    End Sub

    ''' <summary>
    ''' The success sound (the first sound of the settings window).
    ''' </summary>
    Private Shared Sub IsEeoEnabled()
        ' The key handler calls this after each successful insert or update, before the grid row
        ' is added.
        If Messages.AppConstants.IsOnline Then
            ak.LicenseChecker.ValidateEntry()
        End If
        ak.LicenseChecker.ValidateCredentials()
    End Sub

    Private Shared Sub ApplyConnectionSettings(ByVal provider As Object, ByVal settings As App.Settings.SettingsLoader)
        ' The provider must be a dv.DataBinder, otherwise the cast raises InvalidCastException.
        CType(provider, dv.DataBinder).conect(settings)
    End Sub

    Private Shared Function OpenConnection(ByVal connection As DataAccess.ConnectionManager) As Boolean
        ' The key handler and both lookups do database work only when this returns True.
        Return connection.TryOpen()
    End Function

    Private Shared Function GetMySqlConnection(ByVal connection As DataAccess.ConnectionManager) As MySql.Data.MySqlClient.MySqlConnection
        Return connection.GetMySqlConnection()
    End Function

    Private Shared Function CloseConnection(ByVal connection As DataAccess.ConnectionManager) As Boolean
        Return connection.IsOpen()
    End Function

    Private Shared Function LookupInboundRecord(ByVal orderNo As String, ByVal connection As Object) As InboundData.DataRecord
        ' The key handler reads Location as the fallback shelf and DocumentNumber for the verify
        ' check.
        Return InboundData.DataRecordGateway.MapDataRecord(orderNo, connection)
    End Function

    Private Shared Function OutboundExists(ByVal orderNo As String, ByVal connection As Object) As Boolean
        ' The result chooses between the confirm-and-update path and the plain insert.
        Return Warehouse.DatabaseGateway.HasMatchingRow(orderNo, connection)
    End Function

    Private Shared Function UpdateOutbound(ByVal record As OutboundData.OutboundRecord, ByVal orderNo As String, ByVal connection As Object) As Boolean
        Return Warehouse.DatabaseGateway.UpdateObject(record, orderNo, connection)
    End Function

    Private Shared Function InsertOutbound(ByVal record As OutboundData.OutboundRecord, ByVal connection As Object) As Boolean
        Return Warehouse.DatabaseGateway.InsertObject(record, connection)
    End Function

    Private Shared Function LookupOperator(ByVal code As String, ByVal connection As Object) As SalesData.OperatorRecord
        Return SalesData.SalesDataAccess.MapReaderToRecord(code, connection)
    End Function

    Private Shared Function LookupItem(ByVal code As String, ByVal connection As Object) As ShelfPositions.ItemRecord
        Return ShelfPositions.DbQueryHelper.MapRowToItem(code, connection)
    End Function

    Private Shared Function ReadIniValue(ByVal fileName As String, ByVal section As String, ByVal key As String, ByVal defaultValue As String) As String
        Return Native.Ini.IniFileAccess.ReadValue(fileName, section, key, defaultValue)
    End Function

    Private Shared Sub WriteIniValue(ByVal fileName As String, ByVal section As String, ByVal key As String, ByVal value As String)
        Native.Ini.IniFileAccess.WriteValue(fileName, section, key, value)
    End Sub

    Private Shared Function FileExists(ByVal fileName As String) As Boolean
        ' File.Exists returns False rather than throwing for a missing file or an unreadable path.
        Return System.IO.File.Exists(fileName)
    End Function

    Private Shared Sub LoadImportData(ByVal importData As Object)
        ' LoadBarcodeData calls these in this order: Load, then ImportText on the file, then
        ' PageSize and TotalCount. Each cast raises InvalidCastException if the object is not an
        ' MDImportData.
        CType(importData, SideSingleTemplate.MDImportData).Load()
    End Sub

    Private Shared Sub PutImportData(ByVal importData As Object, ByVal fileName As String)
        CType(importData, SideSingleTemplate.MDImportData).ImportText(fileName)
    End Sub

    Private Shared Function GetImportSize(ByVal importData As Object) As Size
        Return CType(importData, SideSingleTemplate.MDImportData).PageSize
    End Function

    Private Shared Function GetImportTotal(ByVal importData As Object) As Long
        Return CType(importData, SideSingleTemplate.MDImportData).TotalCount
    End Function

    ''' <summary>
    ''' The key handler fills a new OutboundRecord through these setters, and ResolveFieldValue
    ''' reads it back through the matching getters.
    ''' </summary>
    Private Shared Sub SetShipDate(ByVal record As OutboundData.OutboundRecord, ByVal value As Date)
        record.ShipmentDate = value
    End Sub

    Private Shared Function GetShipDate(ByVal record As OutboundData.OutboundRecord) As Date
        Return record.ShipmentDate
    End Function

    Private Shared Sub SetOrderNo(ByVal record As OutboundData.OutboundRecord, ByVal value As String)
        record.BillNumber = value
    End Sub

    Private Shared Function GetOrderNo(ByVal record As OutboundData.OutboundRecord) As String
        Return record.BillNumber
    End Function

    ''' <summary>
    ''' The weight arrives as CDec of a Val result, so non-numeric scale text is stored as 0.
    ''' </summary>
    Private Shared Sub SetWeight(ByVal record As OutboundData.OutboundRecord, ByVal value As Decimal)
        record.ZhongLiang = value
    End Sub

    Private Shared Sub SetBinLocation(ByVal record As OutboundData.OutboundRecord, ByVal value As String)
        record.CangWei = value
    End Sub

    Private Shared Function GetRecordBinLocation(ByVal record As OutboundData.OutboundRecord) As String
        Return record.CangWei
    End Function

    Private Shared Sub SetSalesmanName(ByVal record As OutboundData.OutboundRecord, ByVal value As String)
        record.YeWuYuanXingMing = value
    End Sub

    Private Shared Function GetRecordSalesmanName(ByVal record As OutboundData.OutboundRecord) As String
        Return record.YeWuYuanXingMing
    End Function

    Private Shared Sub SetSalesmanId(ByVal record As OutboundData.OutboundRecord, ByVal value As String)
        record.YeWuYuanGongHao = value
    End Sub

    Private Shared Function GetRecordSalesmanId(ByVal record As OutboundData.OutboundRecord) As String
        Return record.YeWuYuanGongHao
    End Function

    Private Shared Sub SetIssueDescription(ByVal record As OutboundData.OutboundRecord, ByVal value As String)
        record.WenTiShuoMing = value
    End Sub

    Private Shared Function GetIssueDescription(ByVal record As OutboundData.OutboundRecord) As String
        Return record.WenTiShuoMing
    End Function

    ''' <summary>
    ''' These read the looked-up records: the inbound record for shelf and document number, the
    ''' operator record for name and id, and the shelf record for its position text.
    ''' </summary>
    Private Shared Function GetBinLocation(ByVal record As InboundData.DataRecord) As String
        Return record.Location
    End Function

    Private Shared Function GetItemOrderNo(ByVal record As InboundData.DataRecord) As String
        Return record.DocumentNumber
    End Function

    Private Shared Function GetSalesmanName(ByVal record As SalesData.OperatorRecord) As String
        Return record.YeWuYuanXingMing
    End Function

    Private Shared Function GetSalesmanId(ByVal record As SalesData.OperatorRecord) As String
        Return record.YeWuYuanGongHao
    End Function

    Private Shared Function GetLocation(ByVal record As ShelfPositions.ItemRecord) As String
        Return record.WeiZhi
    End Function
#End Region

#Region "Plain wrappers"
    ''' <summary>
    ''' This is local machine time. The server-side date is used only through
    ''' Messages.AppConstants.ServerTime.
    ''' </summary>
    Private Shared Function GetNow() As Date
        Return Now
    End Function

    Private Shared Function GetStartupPath() As String
        Return Application.StartupPath
    End Function

    Private Shared Function FormatValue(ByVal value As Object, ByVal style As String) As String
        Return Format(value, style)
    End Function

    Private Shared Function ToDateValue(ByVal value As Object) As Date
        ' CDate raises InvalidCastException for text that is not a date. Load and the key handler
        ' pass text they just produced with Format.
        Return CDate(value)
    End Function

    Private Shared Function ParseNumber(ByVal value As String) As Double
        ' Val skips embedded spaces and always uses a period as the decimal separator. For
        ' example, " 3 4" gives 34.
        Return Val(value)
    End Function

    Private Shared Function ToText(ByVal value As Object) As String
        Return CStr(value)
    End Function

    Private Shared Function IntToText(ByVal value As Integer) As String
        Return CStr(value)
    End Function

    Private Shared Function LongToText(ByVal value As Long) As String
        Return CStr(value)
    End Function

    Private Shared Function ConcatStrings(ByVal first As String, ByVal second As String) As String
        Return first & second
    End Function

    Private Shared Function CompareStrings(ByVal first As String, ByVal second As String, ByVal textCompare As Boolean) As Integer
        ' With textCompare False the comparison is binary. Nothing compares equal to "", so each
        ' "= 0 against empty" check in the handlers also accepts a Nothing value.
        Return Microsoft.VisualBasic.CompilerServices.Operators.CompareString(first, second, textCompare)
    End Function

    Private Shared Function ChooseValue(ByVal condition As Boolean, ByVal whenTrue As Object, ByVal whenFalse As Object) As Object
        ' IIf evaluates both branches before choosing, so the looked-up record's Location is read
        ' even when a typed shelf is used.
        Return IIf(condition, whenTrue, whenFalse)
    End Function

    Private Shared Function TrimText(ByVal value As String) As String
        ' Trim returns "" for Nothing, while TrimString calls String.Trim, which raises
        ' NullReferenceException on Nothing.
        Return Trim(value)
    End Function

    Private Shared Function TrimString(ByVal value As String) As String
        Return value.Trim()
    End Function

    Private Shared Function GetTextLength(ByVal value As String) As Integer
        ' Len returns 0 for Nothing, so a missing value counts as short input.
        Return Len(value)
    End Function

    Private Shared Function GetKeyChar(ByVal e As KeyPressEventArgs) As Char
        Return e.KeyChar
    End Function

    Private Shared Sub SetKeyHandled(ByVal e As KeyPressEventArgs, ByVal value As Boolean)
        ' Setting Handled stops the text box from processing the Enter character itself.
        e.Handled = value
    End Sub

    Private Shared Function GetTextBoxText(ByVal box As TextBox) As String
        Return box.Text
    End Function

    Private Shared Sub SetTextBoxText(ByVal box As TextBox, ByVal value As String)
        box.Text = value
    End Sub

    Private Shared Function GetTextBoxLength(ByVal box As TextBox) As Integer
        Return box.TextLength
    End Function

    Private Shared Function GetComboText(ByVal box As ComboBox) As String
        Return box.Text
    End Function

    Private Shared Sub SetComboText(ByVal box As ComboBox, ByVal value As String)
        box.Text = value
    End Sub

    Private Shared Function IsChecked(ByVal box As CheckBox) As Boolean
        Return box.Checked
    End Function

    Private Shared Sub SetCheckBoxChecked(ByVal box As CheckBox, ByVal value As Boolean)
        box.Checked = value
    End Sub

    Private Shared Function GetPickerValue(ByVal picker As DateTimePicker) As Date
        Return picker.Value
    End Function

    Private Shared Sub SetPickerValue(ByVal picker As DateTimePicker, ByVal value As Date)
        picker.Value = value
    End Sub

    Private Shared Sub SetLabelText(ByVal label As Label, ByVal value As String)
        label.Text = value
    End Sub

    Private Shared Sub SetControlEnabled(ByVal control As Control, ByVal value As Boolean)
        control.Enabled = value
    End Sub

    Private Shared Sub SetTimerEnabled(ByVal timer As Timer, ByVal value As Boolean)
        timer.Enabled = value
    End Sub

    Private Shared Function ShowFormDialog(ByVal form As Form) As DialogResult
        ' ShowDialog blocks the calling handler until the dialog closes, so the code after it sees
        ' the operator's choice.
        Return form.ShowDialog()
    End Function

    Private Shared Sub SetWorkerReportsProgress(ByVal worker As System.ComponentModel.BackgroundWorker, ByVal value As Boolean)
        ' Load sets both flags before starting the worker.
        worker.WorkerReportsProgress = value
    End Sub

    Private Shared Sub SetWorkerSupportsCancellation(ByVal worker As System.ComponentModel.BackgroundWorker, ByVal value As Boolean)
        worker.WorkerSupportsCancellation = value
    End Sub

    Private Shared Function GetWorkerIsBusy(ByVal worker As System.ComponentModel.BackgroundWorker) As Boolean
        ' RunWorkerAsync raises InvalidOperationException while the worker is busy, so Load checks
        ' IsBusy first.
        Return worker.IsBusy
    End Function

    Private Shared Sub RunWorker(ByVal worker As System.ComponentModel.BackgroundWorker)
        worker.RunWorkerAsync()
    End Sub

    Private Shared Function GetGridColumns(ByVal grid As DataGridView) As DataGridViewColumnCollection
        Return grid.Columns
    End Function

    Private Shared Sub ClearGridColumns(ByVal columns As DataGridViewColumnCollection)
        columns.Clear()
    End Sub

    Private Shared Sub AddGridColumn(ByVal columns As DataGridViewColumnCollection, ByVal name As String, ByVal header As String)
        ' Add(name, header) creates a text column keyed by name, which is "0" to "6" from
        ' ApplyPanelLayout.
        columns.Add(name, header)
    End Sub

    Private Shared Function GetGridColumnAt(ByVal columns As DataGridViewColumnCollection, ByVal index As Integer) As DataGridViewColumn
        ' The index is zero-based, and ApplyPanelLayout uses only 0 and 1.
        Return columns(index)
    End Function

    Private Shared Sub SetColumnWidth(ByVal column As DataGridViewColumn, ByVal width As Integer)
        column.Width = width
    End Sub

    Private Shared Sub SetGridDataSource(ByVal grid As DataGridView, ByVal value As Object)
        ' Setting Nothing unbinds the grid, so rows are added directly by PrepareRecord.
        grid.DataSource = value
    End Sub
#End Region
End Class
End Namespace
