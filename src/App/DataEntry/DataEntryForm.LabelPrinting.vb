Imports System.Drawing.Printing

Namespace App.DataEntry
    Partial Friend Class DataEntryForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Holds the record that the next printed label draws from. LoadRecord sets it, and
        ''' DrawLabel casts it back to InboundData.DataRecord. While a template has field-backed
        ''' elements, it must hold a record, because the getters that FormatFieldValue calls read
        ''' its properties directly.
        ''' </summary>
        Private _currentRecord As Object

        ''' <summary>
        ''' Because this handles Click and not CheckedChanged, setting checkBox1.Checked in code
        ''' leaves the date picker's state unchanged. Only a user click, which toggles the box
        ''' before Click is raised, runs this.
        ''' </summary>
        Private Sub OnDateCheckClick(ByVal sender As Object, ByVal e As EventArgs) Handles checkBox1.Click
            If IsChecked(GetFirstCheckBox(Me)) Then
                ' The date picker is usable only while the first check box is ticked.
                SetControlEnabled(GetDatePicker(Me), True)
            Else
                SetControlEnabled(GetDatePicker(Me), False)
            End If
        End Sub

        ''' <summary>
        ''' Puts focus on textBox3 and selects all of its text. RefocusScanText calls this, and so
        ''' can code outside the form.
        ''' </summary>
        Public Sub SelectScanText()
            FocusControl(GetThirdTextBox(Me))
            ' Selecting the whole text means the next keystroke replaces it.
            SetSelectionStart(GetThirdTextBox(Me), 0)
            ' The selection length is taken from TextLength at this moment. For example, with
            ' "A123" in the box the selection runs from 0 to 4, and an empty box gives a
            ' zero-length selection.
            SetSelectionLength(GetThirdTextBox(Me), GetTextBoxLength(GetThirdTextBox(Me)))
        End Sub

        ''' <summary>
        ''' Stores the state of checkBox3 in an INI file in the application's startup folder. The
        ''' path is the startup path joined directly to a resource string. ConcatStrings adds no
        ''' separator, so that string must begin with its own.
        ''' </summary>
        Private Sub OnSaveAndCheck(ByVal sender As Object, ByVal e As EventArgs) Handles checkBox3.Click
            If IsChecked(GetThirdCheckBox(Me)) Then
                ' Both branches write the same target and differ only in the final value, chosen
                ' by the third check box.
                WriteIniValue(ConcatStrings(GetStartupPath(), Localization.AppResources.rbj(3770)), Localization.AppResources.rbj(6430), Localization.AppResources.rbj(23492), Localization.AppResources.rbj(3548))
            Else
                WriteIniValue(ConcatStrings(GetStartupPath(), Localization.AppResources.rbj(3770)), Localization.AppResources.rbj(6430), Localization.AppResources.rbj(23492), Localization.AppResources.rbj(3946))
            End If
        End Sub

        ''' <summary>
        ''' Callers pass the record and this starts printing at once. No separate print call is
        ''' needed after loading.
        ''' </summary>
        Private Sub LoadRecord(ByVal record As InboundData.DataRecord)
            ' The page handler reads this field, so it must be set before printing starts.
            _currentRecord = record
            ' TryLoadRecord prints synchronously, so the label for this record has gone through
            ' OnPrintPage before this method returns.
            TryLoadRecord()
        End Sub

        Private Sub TryLoadRecord()
            Try
                ' Sets the printer name through the document's default page settings. The name
                ' comes from a constant, not from user input. If no installed printer has that
                ' name, the printer settings become invalid and the Print call below throws.
                SetPrinterName(GetPagePrinterSettings(GetDefaultPageSettings(GetPrinterSettings(GetPrintDocument(Me)))), Messages.AppConstants.BarcodeTypeNames.PrinterName)
                ' DrawLabel never sets HasMorePages, so each call prints exactly one page.
                StartPrint(GetPrintDocument(Me))
            Catch ex As Exception
                ' Any exception from naming the printer or printing ends up here. It is shown as a
                ' modal dialog and does not reach the caller of LoadRecord.
                Dim dialog As New Global.Dialogs.AboutDialog(Localization.AppResources.rbj(23698), Localization.AppResources.rbj(3734))
                ShowAsDialog(dialog)
            End Try
        End Sub

        ''' <summary>
        ''' The document's only page handler. All drawing goes through DrawLabel.
        ''' </summary>
        Private Sub OnPrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles printDocument1.PrintPage
            DrawLabel(e)
        End Sub

        ''' <summary>
        ''' Draws one label from the template held in _importData and fills field-backed elements
        ''' from _currentRecord. Each template element has a Kind that picks how it is drawn. Its
        ''' Location, Size, StartPoint, EndPoint, Text, Font, FieldName or Picture supply the
        ''' details. Kinds matching none of the cases are skipped.
        ''' </summary>
        Private Sub DrawLabel(ByRef e As PrintPageEventArgs)
            Dim upper As Long = 0
            ' Template elements are read from index 1 up to the upper bound, so element 0 is never
            ' drawn. A bound of 0 or less counts as an empty template and shows a message instead
            ' of printing.
            upper = GetArrayUpperBound(_importData.Records, 1)
            ' For example, a Records array with four slots (0 to 3) gives an upper bound of 3, so
            ' elements 1, 2 and 3 are drawn. UBound returns -1 for an empty array, which also
            ' leads to the dialog below.
            If upper > 0 Then
                ' This starting value never reaches the encoder, because it is replaced before the
                ' loop.
                Dim barcodeType As BarcodeLib.TYPE = BarcodeLib.TYPE.UNSPECIFIED
                Dim textFormat As New StringFormat()
                ' One brush and one string format are shared by every text and field element on
                ' the page.
                Dim textBrush As New SolidBrush(GetBlackColor())
                Dim outlinePen As New Pen(GetBlackColor())
                ' Text is centred both ways inside each element's rectangle.
                SetStringAlignment(textFormat, StringAlignment.Center)
                SetLineAlignment(textFormat, StringAlignment.Center)
                Dim pageBitmap As New Bitmap(_importData.PageSize.Width, _importData.PageSize.Height)
                ' Paints the template-sized area white before any element is drawn, so later
                ' elements sit on a white background.
                FillRectangleArea(GetPageGraphics(e), GetWhiteBrush(), New Rectangle(0, 0, _importData.PageSize.Width, _importData.PageSize.Height))
                ' Every barcode element on the label is encoded as Code 128, whatever the template
                ' says.
                barcodeType = BarcodeLib.TYPE.CODE128
                ' The barcode image has no human-readable caption, so any caption must be a
                ' separate text element.
                SetBarcodeIncludeLabel(_barcodeGenerator, False)
                ' Kind is compared against resource strings in order, and the first match wins.
                For i As Long = 1 To upper
                    Select Case _importData.Records(i).Kind
                        Case Localization.AppResources.rbj(23722)
                            ' Each line element gets its own one-pixel black pen, which is
                            ' disposed straight after drawing.
                            Dim linePen As New Pen(GetBlackColor())
                            ' StartPoint and EndPoint are used as page coordinates with no offset
                            ' or scaling.
                            DrawLineSegment(GetPageGraphics(e), linePen, _importData.Records(i).StartPoint, _importData.Records(i).EndPoint)
                            linePen.Dispose()
                        Case Localization.AppResources.rbj(23730)
                            Dim labelRect As New Rectangle(_importData.Records(i).Location, _importData.Records(i).Size)
                            ' Static text comes from the template itself, not from the record.
                            ' DrawString wraps it inside the element's rectangle.
                            DrawTextBlock(GetPageGraphics(e), _importData.Records(i).Text, _importData.Records(i).Font, textBrush, ToRectangleF(labelRect), textFormat)
                        Case Localization.AppResources.rbj(23742)
                            Dim barcodeText As String = ""
                            ' The element's FieldName picks which record value, or which fixed
                            ' constant, is encoded.
                            barcodeText = FormatFieldValue(CType(_currentRecord, InboundData.DataRecord), _importData.Records(i).FieldName)
                            ' An empty value, including an unknown field name, leaves the element
                            ' blank instead of encoding an empty barcode.
                            If barcodeText <> "" Then
                                ' The barcode is rendered at the element's own width and height
                                ' and placed at its stored position.
                                DrawImageAt(GetPageGraphics(e), EncodeBarcode(_barcodeGenerator, barcodeType, TrimString(barcodeText), GetBlackColor(), GetWhiteColor(), _importData.Records(i).Size.Width, _importData.Records(i).Size.Height), _importData.Records(i).Location)
                            End If
                        Case Localization.AppResources.rbj(23754)
                        ' Elements of this kind are matched on purpose and draw nothing.
                        Case Localization.AppResources.rbj(23766)
                            Dim fieldText As String = ""
                            ' This field prints the time at the moment of printing rather than
                            ' going through FormatFieldValue, whose branch for the same name
                            ' formats a stored constant.
                            If _importData.Records(i).FieldName <> Localization.AppResources.rbj(23778) Then
                                fieldText = FormatFieldValue(CType(_currentRecord, InboundData.DataRecord), _importData.Records(i).FieldName)
                            Else
                                ' The time is formatted with a resource-defined style, the same
                                ' one FormatFieldValue uses for the server time.
                                fieldText = FormatValue(GetCurrentTime(), Localization.AppResources.rbj(3630))
                            End If
                            ' As with barcodes, an empty result leaves the element's area blank.
                            If fieldText <> "" Then
                                Dim textRect As New Rectangle(_importData.Records(i).Location, _importData.Records(i).Size)
                                DrawTextBlock(GetPageGraphics(e), fieldText, _importData.Records(i).Font, textBrush, ToRectangleF(textRect), textFormat)
                            End If
                        ' Picture elements are scaled to fill their Location and Size rectangle.
                        ' An element without an image is skipped.
                        Case Localization.AppResources.rbj(11696)
                            If _importData.Records(i).Picture IsNot Nothing Then
                                DrawImageInRect(GetPageGraphics(e), _importData.Records(i).Picture, New Rectangle(_importData.Records(i).Location, _importData.Records(i).Size))
                            End If
                    End Select
                Next
                ' These objects exist only on this branch, so they are disposed here and not after
                ' the If.
                textFormat.Dispose()
                textBrush.Dispose()
                outlinePen.Dispose()
                pageBitmap.Dispose()
            Else
                ' With an empty template the handler returns without drawing. The dialog is shown
                ' from inside printing, so it blocks until closed before Print returns.
                Dim dialog As New Global.Dialogs.AboutDialog(Localization.AppResources.rbj(23790), Localization.AppResources.rbj(3734))
                ShowAsDialog(dialog)
            End If
        End Sub

        ''' <summary>
        ''' Maps a template field name to the text printed for it. Some names read the record, one
        ''' formats a stored time, and others return fixed constants that do not depend on the
        ''' record. The record cases pass each value through ToDisplayString. A Nothing value in one
        ''' of those properties therefore throws instead of printing blank.
        ''' </summary>
        Private Function FormatFieldValue(ByVal record As InboundData.DataRecord, ByVal fieldName As String) As String
            Dim result As String
            Select Case fieldName
                Case Localization.AppResources.rbj(18234)
                    result = ToDisplayString(GetDocumentNumber(record))
                Case Localization.AppResources.rbj(20176)
                    Dim entryDate As DateTime = GetEntryDate(record)
                    ' Uses the default DateTime format of the current culture, so the printed date
                    ' depends on machine settings.
                    result = entryDate.ToString()
                Case Localization.AppResources.rbj(18250)
                    result = ToDisplayString(GetLocation(record))
                Case Localization.AppResources.rbj(18258)
                    result = ToDisplayString(GetOperatorName(record))
                Case Localization.AppResources.rbj(18272)
                    result = ToDisplayString(GetOperatorId(record))
                Case Localization.AppResources.rbj(4370)
                    result = ToDisplayString(GetIssueDescription(record))
                Case Localization.AppResources.rbj(23778)
                    ' Format already returns a string, so ToDisplayString passes it through
                    ' unchanged.
                    result = ToDisplayString(FormatValue(Messages.AppConstants.ServerTime, Localization.AppResources.rbj(3630)))
                Case Localization.AppResources.rbj(23808)
                    ' These constant cases ignore the record, so they print the same value on
                    ' every label.
                    result = Messages.AppConstants.BarcodeTypeNames.Name1
                Case Localization.AppResources.rbj(23820)
                    result = Messages.AppConstants.BarcodeTypeNames.Name2
                Case Localization.AppResources.rbj(23830)
                    result = Messages.AppConstants.BarcodeTypeNames.Name3
                Case Localization.AppResources.rbj(23842)
                    result = Messages.AppConstants.BarcodeTypeNames.Name4
                Case Localization.AppResources.rbj(23854)
                    result = Messages.AppConstants.BarcodeTypeNames.Name5
                ' Unknown field names give an empty string, which DrawLabel treats as "draw
                ' nothing".
                Case Else
                    result = ""
            End Select
            Return result
        End Function

        ''' <summary>
        ''' Runs on each tick of refreshTimer. It reads the latest scale value from a shared
        ''' constant and shows it in customTextBox1. Val reads leading numeric characters only, so
        ''' "12.5kg" shows as 12.5 and text with no leading number shows as 0, before the
        ''' resource-defined format is applied.
        ''' </summary>
        Private Sub ShowScaleReading(ByVal sender As Object, ByVal e As EventArgs) Handles refreshTimer.Tick
            SetTextBoxText(GetNameTextBox(Me), FormatValue(ParseNumber(Messages.AppConstants.ScaleReading), Localization.AppResources.rbj(23862)))
        End Sub

        ''' <summary>
        ''' This handles CheckedChanged, so setting checkBox2.Checked in code also starts or stops
        ''' the scale display. Unchecking stops the updates but leaves the last reading in the box.
        ''' </summary>
        Private Sub OnScaleCheckChanged(ByVal sender As Object, ByVal e As EventArgs) Handles checkBox2.CheckedChanged
            If IsChecked(GetSecondCheckBox(Me)) Then
                SetTimerEnabled(GetScaleTimer(Me), True)
                ' 100 ms gives about ten ticks per second while the box stays checked.
                SetTimerInterval(GetScaleTimer(Me), 100)
            Else
                SetTimerEnabled(GetScaleTimer(Me), False)
            End If
        End Sub

#Region "Controls, records and the calls the handlers go through"
        ''' <summary>
        ''' The scan text box that SelectScanText focuses and selects.
        ''' </summary>
        Private Shared Function GetThirdTextBox(ByVal form As DataEntryForm) As TextBox
            Return form.textBox3
        End Function

        Private Shared Function GetFirstComboBox(ByVal form As DataEntryForm) As ComboBox
            Return form.comboBox1
        End Function

        Private Shared Function GetFirstTextBox(ByVal form As DataEntryForm) As TextBox
            Return form.textBox1
        End Function

        Private Shared Function GetSecondTextBox(ByVal form As DataEntryForm) As ComboBox
            Return form.textBox2
        End Function

        ''' <summary>
        ''' Target of the periodic scale reading in ShowScaleReading.
        ''' </summary>
        Private Shared Function GetNameTextBox(ByVal form As DataEntryForm) As TextBox
            Return form.customTextBox1
        End Function

        Private Shared Function GetSelectorComboBox(ByVal form As DataEntryForm) As ComboBox
            Return form.customComboBox1
        End Function

        Private Shared Function GetDatePicker(ByVal form As DataEntryForm) As DateTimePicker
            Return form.dateTimePicker1
        End Function

        Private Shared Function GetFirstCheckBox(ByVal form As DataEntryForm) As CheckBox
            Return form.checkBox1
        End Function

        Private Shared Function GetSecondCheckBox(ByVal form As DataEntryForm) As CheckBox
            Return form.checkBox2
        End Function

        Private Shared Function GetThirdCheckBox(ByVal form As DataEntryForm) As CheckBox
            Return form.checkBox3
        End Function

        Private Shared Function GetDataGrid(ByVal form As DataEntryForm) As DataGridView
            Return form.dataGridView1
        End Function

        Private Shared Function GetLabelTwo(ByVal form As DataEntryForm) As Label
            Return form.label2
        End Function

        ''' <summary>
        ''' The document whose PrintPage event is handled by OnPrintPage.
        ''' </summary>
        Private Shared Function GetPrintDocument(ByVal form As DataEntryForm) As PrintDocument
            Return form.printDocument1
        End Function

        ''' <summary>
        ''' The timer whose Tick runs ShowScaleReading and which checkBox2 switches on and off.
        ''' </summary>
        Private Shared Function GetScaleTimer(ByVal form As DataEntryForm) As Timer
            Return form.refreshTimer
        End Function

        Private Shared Function GetFocusTimer(ByVal form As DataEntryForm) As Timer
            Return form.focusTimer
        End Function

        ''' <summary>
        ''' The scanned command code switches to the outbound station.
        ''' </summary>
        Private Shared Sub SwitchToOutboundScan(ByVal form As App.Main.MainForm)
            form.ShowOutboundScan()
        End Sub

        ''' <summary>
        ''' Gives the scan box focus with its text selected, so the next scan overwrites the old
        ''' one.
        ''' </summary>
        Private Sub RefocusScanText()
            SelectScanText()
        End Sub

        ''' <summary>
        ''' Adds the saved scan to the grid and counts it in label2.
        ''' </summary>
        Private Sub SaveEntry(ByVal record As InboundData.DataRecord)
            ' Rows.Add fills cells by position. These seven values must stay in the same order as
            ' the grid's columns: date, document number, weight, location, operator name, operator
            ' id, issue description.
            dataGridView1.Rows.Add(record.EntryDate, record.DocumentNumber, record.Weight, record.Location, record.OperatorName, record.OperatorId, record.IssueDescription)
            ' The counter rises by one for each saved entry, and label2 shows it as a plain
            ' integer string.
            _currentPage += 1
            label2.Text = CStr(_currentPage)
        End Sub

        ''' <summary>
        ''' Logs the saved scan as an inbound operation.
        ''' </summary>
        Private Shared Function LogInboundOperation(ByVal record As InboundData.DataRecord, ByVal connection As Object) As Boolean
            ' The operation type is stored as the class name of InboundData.DataRecord. Renaming
            ' that class changes the value written for new operations. Every other field is copied
            ' from the record unchanged.
            Dim operation As New StockOperations.OperationRecord() With {.OperationDate = record.EntryDate, .CaoZuoLeiXing = GetType(InboundData.DataRecord).Name, .DocumentNumber = record.DocumentNumber, .ZhongLiang = record.Weight, .CangWei = record.Location, .YeWuYuanXingMing = record.OperatorName, .YeWuYuanGongHao = record.OperatorId, .WenTiShuoMing = record.IssueDescription}
            ' Returns the gateway's result as-is, so the caller decides what a False means.
            Return StockOperations.OperationGateway.InsertRecord(operation, connection)
        End Function

        ''' <summary>
        ''' The failure sound (the second sound of the settings window).
        ''' </summary>
        Private Shared Sub HasAccessRight()
            ' When IsOnline is set, ValidateEntry runs first. ValidateLicense then runs in both
            ' modes.
            If Messages.AppConstants.IsOnline Then
                ak.LicenseChecker.ValidateEntry()
            End If
            ak.LicenseChecker.ValidateLicense()
        End Sub

        ''' <summary>
        ''' The success sound (the first sound of the settings window).
        ''' </summary>
        Private Shared Sub HasEditRight()
            ' Same order as above, except that ValidateCredentials follows.
            If Messages.AppConstants.IsOnline Then
                ak.LicenseChecker.ValidateEntry()
            End If
            ak.LicenseChecker.ValidateCredentials()
        End Sub

        Private Shared Sub ApplyConnectionSettings(ByVal provider As Object, ByVal settings As App.Settings.SettingsLoader)
            ' The provider must be a dv.DataBinder at run time, or the CType throws
            ' InvalidCastException.
            CType(provider, dv.DataBinder).conect(settings)
        End Sub

        Private Shared Function OpenConnection(ByVal connection As DataAccess.ConnectionManager) As Boolean
            ' Passes through the connection manager's own result, with no retry here.
            Return connection.TryOpen()
        End Function

        Private Shared Function GetMySqlConnection(ByVal connection As DataAccess.ConnectionManager) As MySql.Data.MySqlClient.MySqlConnection
            Return connection.GetMySqlConnection()
        End Function

        Private Shared Function CloseConnection(ByVal connection As DataAccess.ConnectionManager) As Boolean
            Return connection.IsOpen()
        End Function

        ''' <summary>
        ''' Returns the gateway's answer for the given document number. The connection is passed
        ''' through untyped.
        ''' </summary>
        Private Shared Function InboundExists(ByVal documentNumber As String, ByVal connection As Object) As Boolean
            Return InboundData.DataRecordGateway.HasMatchingRow(documentNumber, connection)
        End Function

        ''' <summary>
        ''' The document number is passed separately from the record, so the gateway receives both.
        ''' </summary>
        Private Shared Function UpdateInbound(ByVal record As InboundData.DataRecord, ByVal documentNumber As String, ByVal connection As Object) As Boolean
            Return InboundData.DataRecordGateway.UpdateRecord(record, documentNumber, connection)
        End Function

        Private Shared Function InsertInbound(ByVal record As InboundData.DataRecord, ByVal connection As Object) As Boolean
            Return InboundData.DataRecordGateway.InsertRecord(record, connection)
        End Function

        ''' <summary>
        ''' Both lookups take a scanned code and an open connection, and return whatever the gateway
        ''' maps.
        ''' </summary>
        Private Shared Function LookupOperator(ByVal code As String, ByVal connection As Object) As SalesData.OperatorRecord
            Return SalesData.SalesDataAccess.MapReaderToRecord(code, connection)
        End Function

        Private Shared Function LookupItem(ByVal code As String, ByVal connection As Object) As ShelfPositions.ItemRecord
            Return ShelfPositions.DbQueryHelper.MapRowToItem(code, connection)
        End Function

        ''' <summary>
        ''' Read-side counterpart of WriteIniValue. It takes the same file, section and key
        ''' arguments plus a fallback value.
        ''' </summary>
        Private Shared Function ReadIniValue(ByVal fileName As String, ByVal section As String, ByVal key As String, ByVal defaultValue As String) As String
            Return Native.Ini.IniFileAccess.ReadValue(fileName, section, key, defaultValue)
        End Function

        Private Shared Sub WriteIniValue(ByVal fileName As String, ByVal section As String, ByVal key As String, ByVal value As String)
            Native.Ini.IniFileAccess.WriteValue(fileName, section, key, value)
        End Sub

        ''' <summary>
        ''' File.Exists returns False instead of throwing for a null or empty name, or when the file
        ''' can't be reached.
        ''' </summary>
        Private Shared Function FileExists(ByVal fileName As String) As Boolean
            Return System.IO.File.Exists(fileName)
        End Function

        ''' <summary>
        ''' Each import-data helper casts its argument to SideSingleTemplate.MDImportData. Any other
        ''' type throws InvalidCastException.
        ''' </summary>
        Private Shared Sub LoadImportData(ByVal importData As Object)
            CType(importData, SideSingleTemplate.MDImportData).Load()
        End Sub

        Private Shared Sub ImportDataText(ByVal importData As Object, ByVal fileName As String)
            CType(importData, SideSingleTemplate.MDImportData).ImportText(fileName)
        End Sub

        Private Shared Function GetImportPageSize(ByVal importData As Object) As Size
            Return CType(importData, SideSingleTemplate.MDImportData).PageSize
        End Function

        Private Shared Function GetImportTotalCount(ByVal importData As Object) As Long
            Return CType(importData, SideSingleTemplate.MDImportData).TotalCount
        End Function

        ''' <summary>
        ''' Property accessors on InboundData.DataRecord. DrawLabel reaches the record's values only
        ''' through these getters, via FormatFieldValue.
        ''' </summary>
        Private Shared Sub SetEntryDate(ByVal record As InboundData.DataRecord, ByVal value As Date)
            record.EntryDate = value
        End Sub

        Private Shared Function GetEntryDate(ByVal record As InboundData.DataRecord) As Date
            Return record.EntryDate
        End Function

        Private Shared Sub SetDocumentNumber(ByVal record As InboundData.DataRecord, ByVal value As String)
            record.DocumentNumber = value
        End Sub

        Private Shared Function GetDocumentNumber(ByVal record As InboundData.DataRecord) As String
            Return record.DocumentNumber
        End Function

        Private Shared Sub SetWeight(ByVal record As InboundData.DataRecord, ByVal value As Decimal)
            record.Weight = value
        End Sub

        Private Shared Sub SetLocation(ByVal record As InboundData.DataRecord, ByVal value As String)
            record.Location = value
        End Sub

        Private Shared Function GetLocation(ByVal record As InboundData.DataRecord) As String
            Return record.Location
        End Function

        Private Shared Sub SetOperatorName(ByVal record As InboundData.DataRecord, ByVal value As String)
            record.OperatorName = value
        End Sub

        Private Shared Function GetOperatorName(ByVal record As InboundData.DataRecord) As String
            Return record.OperatorName
        End Function

        Private Shared Sub SetOperatorId(ByVal record As InboundData.DataRecord, ByVal value As String)
            record.OperatorId = value
        End Sub

        Private Shared Function GetOperatorId(ByVal record As InboundData.DataRecord) As String
            Return record.OperatorId
        End Function

        Private Shared Sub SetIssueDescription(ByVal record As InboundData.DataRecord, ByVal value As String)
            record.IssueDescription = value
        End Sub

        Private Shared Function GetIssueDescription(ByVal record As InboundData.DataRecord) As String
            Return record.IssueDescription
        End Function

        ''' <summary>
        ''' Operator name and id are read from a SalesData.OperatorRecord, so they come from the
        ''' lookup result and not from the scan.
        ''' </summary>
        Private Shared Function GetOperatorNameFromRecord(ByVal record As SalesData.OperatorRecord) As String
            Return record.YeWuYuanXingMing
        End Function

        Private Shared Function GetOperatorIdFromRecord(ByVal record As SalesData.OperatorRecord) As String
            Return record.YeWuYuanGongHao
        End Function

        ''' <summary>
        ''' The shelf location comes from the item found by LookupItem.
        ''' </summary>
        Private Shared Function GetLocationFromRecord(ByVal record As ShelfPositions.ItemRecord) As String
            Return record.WeiZhi
        End Function
#End Region

#Region "Plain wrappers"
        ''' <summary>
        ''' Application.StartupPath has no trailing separator, which the INI path in OnSaveAndCheck
        ''' has to account for.
        ''' </summary>
        Private Shared Function GetStartupPath() As String
            Return Application.StartupPath
        End Function

        ''' <summary>
        ''' Local machine time, used for the time printed on labels.
        ''' </summary>
        Private Shared Function GetCurrentTime() As Date
            Return Now
        End Function

        ''' <summary>
        ''' Visual Basic Format, so the output depends on the style string and the current culture.
        ''' </summary>
        Private Shared Function FormatValue(ByVal value As Object, ByVal style As String) As String
            Return Format(value, style)
        End Function

        ''' <summary>
        ''' Val always uses a period as the decimal separator, whatever the culture, and ignores
        ''' embedded spaces, so " 1 2" reads as 12.
        ''' </summary>
        Private Shared Function ParseNumber(ByVal value As String) As Double
            Return Val(value)
        End Function

        ''' <summary>
        ''' Calls ToString on the value itself, so Nothing throws NullReferenceException.
        ''' </summary>
        Private Shared Function ToDisplayString(ByVal value As Object) As String
            Return value.ToString()
        End Function

        ''' <summary>
        ''' The &amp; operator treats Nothing as an empty string, so a missing part does not throw.
        ''' </summary>
        Private Shared Function ConcatStrings(ByVal first As String, ByVal second As String) As String
            Return first & second
        End Function

        ''' <summary>
        ''' Visual Basic Trim returns an empty string for Nothing.
        ''' </summary>
        Private Shared Function TrimString(ByVal value As String) As String
            Return Trim(value)
        End Function

        Private Shared Function IsChecked(ByVal box As CheckBox) As Boolean
            Return box.Checked
        End Function

        Private Shared Sub SetControlEnabled(ByVal control As Control, ByVal value As Boolean)
            control.Enabled = value
        End Sub

        Private Shared Sub FocusControl(ByVal control As Control)
            control.Focus()
        End Sub

        Private Shared Sub SetTextBoxText(ByVal box As TextBox, ByVal value As String)
            box.Text = value
        End Sub

        Private Shared Function GetTextBoxLength(ByVal box As TextBox) As Integer
            Return box.TextLength
        End Function

        Private Shared Sub SetSelectionStart(ByVal box As TextBox, ByVal value As Integer)
            box.SelectionStart = value
        End Sub

        Private Shared Sub SetSelectionLength(ByVal box As TextBox, ByVal value As Integer)
            box.SelectionLength = value
        End Sub

        Private Shared Sub SetTimerEnabled(ByVal timer As Timer, ByVal value As Boolean)
            timer.Enabled = value
        End Sub

        Private Shared Sub SetTimerInterval(ByVal timer As Timer, ByVal value As Integer)
            timer.Interval = value
        End Sub

        ''' <summary>
        ''' Blocks until the dialog closes.
        ''' </summary>
        Private Shared Sub ShowAsDialog(ByVal form As Form)
            form.ShowDialog()
        End Sub

        Private Shared Function GetPrinterSettings(ByVal document As PrintDocument) As PrinterSettings
            Return document.PrinterSettings
        End Function

        Private Shared Function GetDefaultPageSettings(ByVal settings As PrinterSettings) As PageSettings
            Return settings.DefaultPageSettings
        End Function

        Private Shared Function GetPagePrinterSettings(ByVal settings As PageSettings) As PrinterSettings
            Return settings.PrinterSettings
        End Function

        Private Shared Sub SetPrinterName(ByVal settings As PrinterSettings, ByVal name As String)
            settings.PrinterName = name
        End Sub

        Private Shared Sub StartPrint(ByVal document As PrintDocument)
            document.Print()
        End Sub

        ''' <summary>
        ''' The rank is 1-based. An empty array gives -1, and Nothing throws.
        ''' </summary>
        Private Shared Function GetArrayUpperBound(ByVal values As Array, ByVal rank As Integer) As Long
            Return UBound(values, rank)
        End Function

        Private Shared Function GetPageGraphics(ByVal e As PrintPageEventArgs) As Graphics
            Return e.Graphics
        End Function

        Private Shared Function GetBlackColor() As Color
            Return Color.Black
        End Function

        Private Shared Function GetWhiteColor() As Color
            Return Color.White
        End Function

        Private Shared Function GetWhiteBrush() As Brush
            Return Brushes.White
        End Function

        Private Shared Sub SetStringAlignment(ByVal format As StringFormat, ByVal value As StringAlignment)
            format.Alignment = value
        End Sub

        Private Shared Sub SetLineAlignment(ByVal format As StringFormat, ByVal value As StringAlignment)
            format.LineAlignment = value
        End Sub

        ''' <summary>
        ''' Rectangle widens implicitly to RectangleF, so no values change.
        ''' </summary>
        Private Shared Function ToRectangleF(ByVal rect As Rectangle) As RectangleF
            Return rect
        End Function

        Private Shared Sub FillRectangleArea(ByVal g As Graphics, ByVal brush As Brush, ByVal rect As Rectangle)
            g.FillRectangle(brush, rect)
        End Sub

        Private Shared Sub DrawLineSegment(ByVal g As Graphics, ByVal pen As Pen, ByVal startPoint As Point, ByVal endPoint As Point)
            g.DrawLine(pen, startPoint, endPoint)
        End Sub

        Private Shared Sub DrawTextBlock(ByVal g As Graphics, ByVal text As String, ByVal font As Font, ByVal brush As Brush, ByVal rect As RectangleF, ByVal format As StringFormat)
            g.DrawString(text, font, brush, rect, format)
        End Sub

        ''' <summary>
        ''' No size is given, so the image's own size decides how large it is drawn.
        ''' </summary>
        Private Shared Sub DrawImageAt(ByVal g As Graphics, ByVal image As Image, ByVal point As Point)
            g.DrawImage(image, point)
        End Sub

        Private Shared Sub DrawImageInRect(ByVal g As Graphics, ByVal image As Image, ByVal rect As Rectangle)
            g.DrawImage(image, rect)
        End Sub

        ''' <summary>
        ''' Both barcode helpers cast the generator to BarcodeLib.Barcode.
        ''' </summary>
        Private Shared Sub SetBarcodeIncludeLabel(ByVal generator As Object, ByVal value As Boolean)
            CType(generator, BarcodeLib.Barcode).IncludeLabel = value
        End Sub

        ''' <summary>
        ''' The returned image is sized to the width and height passed in, which DrawLabel takes
        ''' from the element's Size.
        ''' </summary>
        Private Shared Function EncodeBarcode(ByVal generator As Object, ByVal type As BarcodeLib.TYPE, ByVal text As String, ByVal foreColor As Color, ByVal backColor As Color, ByVal width As Integer, ByVal height As Integer) As Image
            Return CType(generator, BarcodeLib.Barcode).Encode(type, text, foreColor, backColor, width, height)
        End Function
#End Region
    End Class
End Namespace
