' Runs an inbound scanning screen. On load it rebuilds the grid columns, sets the date picker to
' today, sets the third check box from an ini value, fills _importData from an import file and
' starts the background worker. Pressing Enter in textBox3 drives everything else. A trimmed code
' longer than eight characters is saved as an inbound record over a new database connection: it is
' updated after a confirmation when it already exists and EntryMode matches, and inserted
' otherwise. Shorter codes switch to outbound scanning or look up an operator or a location.
' Worker completion, a grid click and the focus timer all hand focus back through RefocusScanText.
Namespace App.DataEntry
    Partial Class DataEntryForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Set to report progress and allow cancellation in HandleFormLoad before it is started;
        ''' its completion only returns focus to the scan box.
        ''' </summary>
        Friend WithEvents backgroundWorker As System.ComponentModel.BackgroundWorker
        Friend WithEvents label9 As Label
        Friend WithEvents checkBox2 As System.Windows.Forms.CheckBox
        Friend WithEvents customTextBox1 As TextBoxControls.CustomTextBox
        Friend WithEvents refreshTimer As System.Windows.Forms.Timer

        ''' <summary>
        ''' Page counter shown on the label; in this form it is only ever reset to 0 by the link
        ''' click.
        ''' </summary>
        Private _currentPage As Long
        ''' <summary>
        ''' Holds the template records built by LoadImportData, indexed from 1, with slot 0 left at
        ''' its default value.
        ''' </summary>
        Private _importData As Messages.AppConstants.LabelTemplate
        ''' <summary>
        ''' Declared as Object but created as MDImportData, which is why LoadImportData casts it
        ''' before reading each record.
        ''' </summary>
        Private _importData2 As Object = New SideSingleTemplate.MDImportData()
        ''' <summary>
        ''' Created on each form load; it stays Nothing until HandleFormLoad runs.
        ''' </summary>
        Private _barcodeGenerator As Object

        Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
            ' MainForm.IsInboundScanOpen is released whenever this form closes.
            d.AppContext.AppContextInstance.BSForm.IsInboundScanOpen = False
        End Sub

        Private Sub HandleFormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            ConfigurePrinter()
            ' The grid is rebuilt before anything else, so every load starts from the same seven
            ' empty columns.
            _barcodeGenerator = New BarcodeLib.Barcode()
            Dim currentTime As DateTime = Now
            Dim today As DateTime = currentTime.Date
            Dim todayText As String = Format(today, Localization.AppResources.GetString(3216))
            ' Today's date is turned into text with a resource format, a resource suffix is
            ' appended, and CDate parses the result; if that text does not parse in the current
            ' culture, CDate throws and the rest of the load is skipped.
            GetDatePicker(Me).Value = CDate(todayText & Localization.AppResources.GetString(3240))
            ' Only an exact match with the resource string that EntryMode is also compared against
            ' checks the box; any other value read from the ini file leaves it unchecked.
            If ReadIniValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(6430), Localization.AppResources.GetString(23492), "") = Localization.AppResources.GetString(3548) Then
                GetThirdCheckBox(Me).Checked = True
            Else
                GetThirdCheckBox(Me).Checked = False
            End If
            ' The import records are loaded before the worker is started.
            LoadImportData()
            backgroundWorker.WorkerReportsProgress = True
            backgroundWorker.WorkerSupportsCancellation = True
            ' RunWorkerAsync throws if the worker is already running, so it is started only when
            ' idle.
            If Not backgroundWorker.IsBusy Then
                backgroundWorker.RunWorkerAsync()
            End If
        End Sub

        Private Sub LoadImportData()
            ' The array is reset to a single slot first, so it never holds stale records when the
            ' import file is missing.
            ReDim _importData.Records(0)
            If FileExists(Application.StartupPath & Localization.AppResources.GetString(23510)) Then
                LoadImportData(_importData2)
                ImportDataText(_importData2, Application.StartupPath & Localization.AppResources.GetString(23510))
                _importData.PageSize = GetImportPageSize(_importData2)
                Dim totalCount As Long = GetImportTotalCount(_importData2)
                ' ReDim takes an upper bound. With totalCount = 3 this gives indices 0 to 3, and
                ' the loop fills 1 to 3. With totalCount = 0 the loop does not run and only slot 0
                ' remains.
                ReDim _importData.Records(totalCount)
                For i As Long = 1 To totalCount
                    ' GetOneData writes every field of record i through ByRef arguments, using i
                    ' as the record index.
                    CType(_importData2, SideSingleTemplate.MDImportData).GetOneData(_importData.Records(i).Location, _importData.Records(i).Size, _importData.Records(i).Font, _importData.Records(i).Kind, _importData.Records(i).FieldName, _importData.Records(i).Text, _importData.Records(i).Name, _importData.Records(i).Tag, _importData.Records(i).StartPoint, _importData.Records(i).EndPoint, i)
                Next
            End If
        End Sub

        Private Sub HandleWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles backgroundWorker.RunWorkerCompleted
            ' Focus goes back to the scan box once the background work ends.
            RefocusScanText()
        End Sub

        Private Sub HandleMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dataGridView1.MouseClick
            RefocusScanText()
        End Sub

        Private Sub ConfigurePrinter()
            ' Columns and the data source are cleared before adding, so repeated calls do not
            ' stack columns; the columns are keyed "0" to "6", and only the first two get fixed
            ' widths.
            GetDataGrid(Me).Columns.Clear()
            GetDataGrid(Me).DataSource = Nothing
            GetDataGrid(Me).Columns.Add(CStr(0), Localization.AppResources.GetString(20176))
            GetDataGrid(Me).Columns.Add(CStr(1), Localization.AppResources.GetString(18234))
            GetDataGrid(Me).Columns.Add(CStr(2), Localization.AppResources.GetString(18242))
            GetDataGrid(Me).Columns.Add(CStr(3), Localization.AppResources.GetString(18250))
            GetDataGrid(Me).Columns.Add(CStr(4), Localization.AppResources.GetString(18258))
            GetDataGrid(Me).Columns.Add(CStr(5), Localization.AppResources.GetString(18272))
            GetDataGrid(Me).Columns.Add(CStr(6), Localization.AppResources.GetString(18286))
            GetDataGrid(Me).Columns(0).Width = 150
            GetDataGrid(Me).Columns(1).Width = 120
        End Sub

        Private Sub HandleKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textBox3.KeyPress
            ' Only Enter (character 13) triggers processing; marking it handled stops the text box
            ' from handling that key itself.
            If e.KeyChar = Chr(13) Then
                e.Handled = True
                ' The trimmed length chooses the path. A 9-character code such as "AB1234567" is
                ' saved as a record, while an 8-character code goes to the short-code lookups
                ' below.
                If Len(Trim(GetThirdTextBox(Me).Text)) > 8 Then
                    If Trim(GetThirdTextBox(Me).Text) <> "" And Trim(GetFirstComboBox(Me).Text) <> "" Then
                        ' Each save opens its own connection with the shared ConnectionSettings,
                        ' and every exit from this branch closes it.
                        Dim connection As New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
                        ApplyConnectionSettings(connection.MySqlProvider, Messages.AppConstants.ConnectionSettings)
                        If OpenConnection(connection) Then
                            Dim entryDate As DateTime = Nothing
                            ' The code is copied out before the box is cleared, so the rest of the
                            ' save works from this copy.
                            Dim code As String = GetThirdTextBox(Me).Text
                            GetThirdTextBox(Me).Text = ""
                            ' With the first check box unchecked, every entry gets ServerTime.
                            ' The picker value is used only when it is checked. Either way the
                            ' date is formatted and parsed back with CDate.
                            If Not GetFirstCheckBox(Me).Checked Then
                                entryDate = CDate(Format(Messages.AppConstants.ServerTime, Localization.AppResources.GetString(3630)))
                            Else
                                entryDate = CDate(Format(GetDatePicker(Me).Value, Localization.AppResources.GetString(3630)))
                            End If
                            ' The record is assembled entirely from the current form fields, so
                            ' operator and location must already be filled by earlier short-code
                            ' scans.
                            Dim record As New InboundData.DataRecord()
                            SetEntryDate(record, entryDate)
                            SetDocumentNumber(record, Trim(code))
                            SetWeight(record, CDec(ParseNumber(GetNameTextBox(Me).Text)))
                            SetLocation(record, GetSecondTextBox(Me).Text)
                            SetOperatorName(record, Trim(GetFirstComboBox(Me).Text))
                            SetOperatorId(record, Trim(GetFirstTextBox(Me).Text))
                            SetIssueDescription(record, GetSelectorComboBox(Me).Text)
                            If InboundExists(GetDocumentNumber(record), GetMySqlConnection(connection)) Then
                                ' The confirmation is shown only when InboundExists is true and
                                ' EntryMode matches. Otherwise the record goes straight to the
                                ' InsertInbound path.
                                If Messages.AppConstants.EntryMode = Localization.AppResources.GetString(3548) Then
                                    ' HasAccessRight is called before each dialog this method
                                    ' shows, and HasEditRight after each successful write.
                                    HasAccessRight()
                                    Dim confirm As New App.Prompts.ConfirmDialog(Localization.AppResources.GetString(23564), Localization.AppResources.GetString(9018))
                                    If confirm.ShowDialog() = DialogResult.OK Then
                                        ' The existing row is updated by its document number; on
                                        ' success the same save, log and optional load steps run
                                        ' as after an insert.
                                        If UpdateInbound(record, GetDocumentNumber(record), GetMySqlConnection(connection)) Then
                                            HasEditRight()
                                            SaveEntry(record)
                                            LogInboundOperation(record, GetMySqlConnection(connection))
                                            ' Whether LoadRecord runs is decided by the third
                                            ' check box, which HandleFormLoad sets from the
                                            ' ReadIniValue result.
                                            If GetThirdCheckBox(Me).Checked Then
                                                LoadRecord(record)
                                            End If
                                        Else
                                            HasAccessRight()
                                            Dim notSavedDialog As New Global.Dialogs.AboutDialog(Localization.AppResources.GetString(23596), Localization.AppResources.GetString(3734))
                                            notSavedDialog.ShowDialog()
                                        End If
                                        ' This Return ends the confirmed path so the save below
                                        ' does not run a second time for the same record. The
                                        ' connection is closed first, as at the end of this branch.
                                        CloseConnection(connection)
                                        Return
                                    End If
                                    ' If the dialog is declined, the box is cleared and nothing is
                                    ' saved: the InsertInbound save below would write the
                                    ' waybill a second time.
                                    GetThirdTextBox(Me).Text = ""
                                    CloseConnection(connection)
                                    Return
                                End If
                            End If
                            ' New codes, and existing codes when EntryMode does not match, are
                            ' written here as a fresh insert.
                            If InsertInbound(record, GetMySqlConnection(connection)) Then
                                HasEditRight()
                                SaveEntry(record)
                                LogInboundOperation(record, GetMySqlConnection(connection))
                                If GetThirdCheckBox(Me).Checked Then
                                    LoadRecord(record)
                                End If
                            Else
                                HasAccessRight()
                                Dim failedDialog As New Global.Dialogs.AboutDialog(Localization.AppResources.GetString(23610), Localization.AppResources.GetString(3734))
                                failedDialog.ShowDialog()
                            End If
                        End If
                        ' Reached whether or not the connection opened.
                        CloseConnection(connection)
                    Else
                        ' With no operator name in the combo box, nothing is saved and the scanned
                        ' code stays in the box.
                        HasAccessRight()
                        Dim missingDialog As New Global.Dialogs.AboutDialog(Localization.AppResources.GetString(23624), Localization.AppResources.GetString(3734))
                        missingDialog.ShowDialog()
                    End If
                Else
                    ' A two-character code equal to the resource command switches the main form to
                    ' outbound scanning and returns before any lookup.
                    If GetThirdTextBox(Me).TextLength = 2 Then
                        If GetThirdTextBox(Me).Text = Localization.AppResources.GetString(23644) Then
                            SwitchToOutboundScan(d.AppContext.AppContextInstance.BSForm)
                            GetThirdTextBox(Me).Text = ""
                            Return
                        End If
                    End If
                    ' These lookups use the untrimmed TextLength, while the save path above
                    ' compares the trimmed length.
                    If GetThirdTextBox(Me).TextLength = Messages.AppConstants.OperatorCodeLength Then
                        Dim operatorConnection As New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
                        ApplyConnectionSettings(operatorConnection.MySqlProvider, Messages.AppConstants.ConnectionSettings)
                        If OpenConnection(operatorConnection) Then
                            Dim operatorRecord As New SalesData.OperatorRecord()
                            ' The new record created on the line above is replaced at once by the
                            ' lookup result.
                            operatorRecord = CType(LookupOperator(GetThirdTextBox(Me).Text.Trim(), GetMySqlConnection(operatorConnection)), SalesData.OperatorRecord)
                            ' The form fields change only when the lookup returns a non-empty
                            ' operator name.
                            If GetOperatorNameFromRecord(operatorRecord) <> "" Then
                                GetFirstComboBox(Me).Text = GetOperatorNameFromRecord(operatorRecord)
                                GetFirstTextBox(Me).Text = GetOperatorIdFromRecord(operatorRecord)
                            End If
                        End If
                        CloseConnection(operatorConnection)
                    End If
                    ' This is a separate If, not an Else, so if both code lengths were equal, both
                    ' lookups would run on the same text.
                    If GetThirdTextBox(Me).TextLength = Messages.AppConstants.LocationCodeLength Then
                        Dim itemConnection As New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
                        ApplyConnectionSettings(itemConnection.MySqlProvider, Messages.AppConstants.ConnectionSettings)
                        If OpenConnection(itemConnection) Then
                            Dim itemRecord As New ShelfPositions.ItemRecord()
                            itemRecord = CType(LookupItem(GetThirdTextBox(Me).Text.Trim(), GetMySqlConnection(itemConnection)), ShelfPositions.ItemRecord)
                            If GetLocationFromRecord(itemRecord) <> "" Then
                                GetSecondTextBox(Me).Text = GetLocationFromRecord(itemRecord)
                            End If
                        End If
                        CloseConnection(itemConnection)
                    End If
                    ' The box is cleared whether or not a lookup matched, ready for the next scan.
                    GetThirdTextBox(Me).Text = ""
                End If
            End If
        End Sub

        Private Sub HandleLinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles linkLabel1.LinkClicked
            ' Resets the page counter and shows the new value on the label.
            _currentPage = 0
            GetLabelTwo(Me).Text = CStr(_currentPage)
        End Sub

        Private Sub OnFocusTimerTick(ByVal sender As Object, ByVal e As EventArgs) Handles focusTimer.Tick
            ' The timer is switched off first, so each time it is enabled it refocuses only once.
            GetFocusTimer(Me).Enabled = False
            RefocusScanText()
        End Sub
    End Class
End Namespace
