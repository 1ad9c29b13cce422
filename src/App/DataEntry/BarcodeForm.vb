' Runs the outbound scan form. On load it builds the grid columns, sets the date picker, reads an
' INI flag into the third check box, fills _barcodeData from an import file in the startup folder,
' and starts the background worker. Each Enter in the scan box is routed by length. A trimmed
' entry longer than eight characters is saved to MySQL as an outbound record keyed by that order
' number. Shorter entries may switch to inbound scanning, fill the salesman from an operator code,
' or fill the bin from a location code. Closing clears IsOutboundScanOpen on the main form.
Imports SideSingleTemplate

Namespace App.DataEntry
Partial Friend Class BarcodeForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that Handles clauses can attach to them; Timer2's Tick is handled
    ''' further down.
    ''' </summary>
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Timer2 As System.Windows.Forms.Timer

#Region "定义全局变量"
#End Region

    ''' <summary>
    ''' Runs whenever the form starts closing, so the main form's IsOutboundScanOpen flag, reached
    ''' through the global state, is reset each time this window goes away.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        DirectCast(GetBsForm(GetGlobalState()), App.Main.MainForm).IsOutboundScanOpen = False
    End Sub

    ''' <summary>
    ''' Order matters here: the grid is rebuilt and the barcode object created first, then the date
    ''' and option box are set, the import is loaded, and only then is the worker configured and
    ''' started.
    ''' </summary>
    Private Sub HandleFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim m_vTemp As String
        Dim m_vYM As DateTime
        ApplyPanelLayout()
        _barcodeControl = New BarcodeLib.Barcode()
        '初始化日期
        m_vYM = GetNow()
        ' Only the date part of now is formatted, and the result is joined to a second resource
        ' string before being parsed back at the next line, so the picker gets today's date
        ' combined with that suffix rather than the current time of day.
        m_vTemp = CStr(FormatValue(m_vYM.Date, Localization.AppResources.GetString(3216)))
        SetPickerValue(GetDateTimePicker(Me), ToDateValue(ConcatStrings(m_vTemp, Localization.AppResources.GetString(3240))))
        ' The third check box is ticked only when the INI value read from the startup folder
        ' matches the resource string; any other value leaves it unticked. That box later decides
        ' whether ProcessRecord runs after a save.
        If CompareStrings(ReadIniValue(ConcatStrings(GetStartupPath(), Localization.AppResources.GetString(3770)), Localization.AppResources.GetString(6430), Localization.AppResources.GetString(23944), ""), Localization.AppResources.GetString(3548), False) = 0 Then
            SetCheckBoxChecked(GetCheckBoxThree(Me), True)
        Else
            SetCheckBoxChecked(GetCheckBoxThree(Me), False)
        End If
        LoadBarcodeData()
        SetWorkerReportsProgress(GetBackgroundWorker(Me), True)
        SetWorkerSupportsCancellation(GetBackgroundWorker(Me), True)
        ' Starting a BackgroundWorker that is already busy raises InvalidOperationException, so
        ' the worker is only started when idle.
        If Not GetWorkerIsBusy(GetBackgroundWorker(Me)) Then
            RunWorker(GetBackgroundWorker(Me))
        End If
    End Sub

    Private Sub LoadBarcodeData()
        Dim total As Long
        ' The array is reset to a single slot first, so when the import file is absent the array
        ' holds only slot 0 and PageSize keeps its previous value.
        ReDim _barcodeData.Records(0)
        If FileExists(ConcatStrings(GetStartupPath(), Localization.AppResources.GetString(23962))) Then
            LoadImportData(_importData)
            PutImportData(_importData, ConcatStrings(GetStartupPath(), Localization.AppResources.GetString(23962)))
            ' PageSize comes from the import size while the array is sized from the total. The two
            ' are read separately.
            _barcodeData.PageSize = GetImportSize(_importData)
            total = GetImportTotal(_importData)
            ' Records are filled from index 1 to total, so slot 0 is never used. CInt raises
            ' OverflowException if total exceeds Int32.MaxValue.
            ReDim _barcodeData.Records(CInt(total))
            ' A total of zero or less skips the loop and leaves the array with only slot 0. Each
            ' field of record i is handed to GetOneData together with the record index i.
            For i As Long = 1 To total
                DirectCast(_importData, MDImportData).GetOneData(_barcodeData.Records(CInt(i)).Location, _barcodeData.Records(CInt(i)).Size, _barcodeData.Records(CInt(i)).Font, _barcodeData.Records(CInt(i)).Kind, _barcodeData.Records(CInt(i)).FieldName, _barcodeData.Records(CInt(i)).Text, _barcodeData.Records(CInt(i)).Name, _barcodeData.Records(CInt(i)).Tag, _barcodeData.Records(CInt(i)).StartPoint, _barcodeData.Records(CInt(i)).EndPoint, i)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns focus to the scan box once the background work finishes, so the next scan lands in
    ''' the right control.
    ''' </summary>
    Private Sub HandleWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        RefocusScanText()
    End Sub

    ''' <summary>
    ''' A click on the grid would otherwise keep focus there; sending it back to the scan box keeps
    ''' a hand scanner typing into the correct field.
    ''' </summary>
    Private Sub HandleMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        RefocusScanText()
    End Sub

    ''' <summary>
    ''' The data source is detached and old columns cleared before seven columns named "0" to "6"
    ''' are added with resource headers; only the first two get fixed widths (150 and 120), the rest
    ''' keep defaults.
    ''' </summary>
    Private Sub ApplyPanelLayout()
        ClearGridColumns(GetGridColumns(GetDataGridView1(Me)))
        SetGridDataSource(GetDataGridView1(Me), Nothing)
        AddGridColumn(GetGridColumns(GetDataGridView1(Me)), IntToText(0), Localization.AppResources.GetString(18222))
        AddGridColumn(GetGridColumns(GetDataGridView1(Me)), IntToText(1), Localization.AppResources.GetString(18234))
        AddGridColumn(GetGridColumns(GetDataGridView1(Me)), IntToText(2), Localization.AppResources.GetString(18242))
        AddGridColumn(GetGridColumns(GetDataGridView1(Me)), IntToText(3), Localization.AppResources.GetString(18250))
        AddGridColumn(GetGridColumns(GetDataGridView1(Me)), IntToText(4), Localization.AppResources.GetString(18258))
        AddGridColumn(GetGridColumns(GetDataGridView1(Me)), IntToText(5), Localization.AppResources.GetString(18272))
        AddGridColumn(GetGridColumns(GetDataGridView1(Me)), IntToText(6), Localization.AppResources.GetString(18286))
        SetColumnWidth(GetGridColumnAt(GetGridColumns(GetDataGridView1(Me)), 0), 150)
        SetColumnWidth(GetGridColumnAt(GetGridColumns(GetDataGridView1(Me)), 1), 120)
    End Sub

    Private Sub HandleKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim m_vStr As String
        Dim vdate As DateTime
        Dim connection As DataAccess.ConnectionManager
        Dim dataItem As InboundData.DataRecord
        Dim outbound As OutboundData.OutboundRecord
        Dim message As Global.Dialogs.AboutDialog
        Dim confirm As App.Prompts.ConfirmDialog
        Dim operatorConnection As DataAccess.ConnectionManager
        Dim operatorItem As SalesData.OperatorRecord
        Dim locationConnection As DataAccess.ConnectionManager
        Dim locationItem As ShelfPositions.ItemRecord

        ' Only Enter acts; marking the key handled stops the text box from processing it, and
        ' every other key is typed normally.
        If GetKeyChar(e) = ChrW(13) Then
            SetKeyHandled(e, True)
            ' The trimmed length picks the path: a 12-character scan is treated as an order number
            ' and saved, while 8 characters or fewer is treated as a command, operator code or
            ' location code.
            If GetTextLength(TrimText(GetTextBoxText(GetTextBoxThree(Me)))) > 8 Then
                ' A save also needs a salesman in the combo box; without one the error dialog
                ' further down is shown and nothing is written.
                If CompareStrings(TrimText(GetTextBoxText(GetTextBoxThree(Me))), "", False) <> 0 And CompareStrings(TrimText(GetComboText(GetComboBox(Me))), "", False) <> 0 Then
                    ' A new connection is made for each scan and closed on every exit path below.
                    connection = New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
                    ApplyConnectionSettings(connection.MySqlProvider, Messages.AppConstants.ConnectionSettings)
                    If OpenConnection(connection) Then
                        vdate = Nothing
                        ' The scan is copied and the box cleared before any database work, so the
                        ' box is empty for the next scan whatever the outcome.
                        m_vStr = CStr(GetTextBoxText(GetTextBoxThree(Me)))
                        SetTextBoxText(GetTextBoxThree(Me), "")
                        ' Unchecked box one uses the server time, checked uses the picker value;
                        ' both pass through the same format resource before parsing.
                        ' HandleActivated keeps the picker enabled only while box one is checked.
                        If Not IsChecked(GetCheckBoxOne(Me)) Then
                            vdate = ToDateValue(FormatValue(Messages.AppConstants.ServerTime, Localization.AppResources.GetString(3630)))
                        Else
                            vdate = ToDateValue(FormatValue(GetPickerValue(GetDateTimePicker(Me)), Localization.AppResources.GetString(3630)))
                        End If
                        dataItem = New InboundData.DataRecord()
                        ' The inbound record for the same order number supplies the fallback bin
                        ' location and is checked by the verify rule below.
                        dataItem = DirectCast(LookupInboundRecord(TrimText(m_vStr), GetMySqlConnection(connection)), InboundData.DataRecord)
                        outbound = New OutboundData.OutboundRecord()
                        SetShipDate(outbound, vdate)
                        SetOrderNo(outbound, TrimText(m_vStr))
                        SetWeight(outbound, CDec(ParseNumber(GetTextBoxText(GetMyTextBox(Me)))))
                        ' The bin comes from the second combo when it has text, otherwise from the
                        ' inbound record: an empty combo and an inbound bin of A3 gives A3, while
                        ' a typed B7 gives B7.
                        SetBinLocation(outbound, ToText(ChooseValue(CompareStrings(TrimString(GetComboText(GetTextBoxTwo(Me))), "", False) = 0, GetBinLocation(dataItem), TrimString(GetComboText(GetTextBoxTwo(Me))))))
                        SetSalesmanName(outbound, TrimText(GetComboText(GetComboBox(Me))))
                        SetSalesmanId(outbound, TrimText(GetTextBoxText(GetTextBoxOne(Me))))
                        SetIssueDescription(outbound, GetComboText(GetMyComboBox(Me)))
                        ' When the verify flag matches the resource string, a scan with no inbound
                        ' order number is refused: a message is shown, the connection closed and
                        ' nothing is written.
                        If CompareStrings(Messages.AppConstants.VerifyItemFlag, Localization.AppResources.GetString(3548), False) = 0 Then
                            If CompareStrings(TrimString(GetItemOrderNo(dataItem)), "", False) = 0 Then
                                IsEepEnabled()
                                message = New Global.Dialogs.AboutDialog(Localization.AppResources.GetString(24016), Localization.AppResources.GetString(3734))
                                ShowFormDialog(message)
                                CloseConnection(connection)
                                Exit Sub
                            End If
                        End If
                        ' A parcel that already has an entry needs the operator's confirmation. Once
                        ' confirmed, the record is written through UpdateOutbound; declined, nothing
                        ' is written. Either way the handler closes its connection and exits without
                        ' reaching the regular InsertOutbound save below.
                        If OutboundExists(GetOrderNo(outbound), GetMySqlConnection(connection)) Then
                            IsEepEnabled()
                            confirm = New App.Prompts.ConfirmDialog(Localization.AppResources.GetString(24050), Localization.AppResources.GetString(9018))
                            If ShowFormDialog(confirm) = DialogResult.OK Then
                                If UpdateOutbound(outbound, GetOrderNo(outbound), GetMySqlConnection(connection)) Then
                                    IsEeoEnabled()
                                    ' A successful update follows the same sequence as a new
                                    ' insert: prepare, log on the same connection, then
                                    ' ProcessRecord only if box three is ticked.
                                    PrepareRecord(outbound)
                                    LogOutboundOperation(outbound, GetMySqlConnection(connection))
                                    If IsChecked(GetCheckBoxThree(Me)) Then
                                        ProcessRecord(outbound)
                                    End If
                                Else
                                    IsEepEnabled()
                                    message = New Global.Dialogs.AboutDialog(Localization.AppResources.GetString(23596), Localization.AppResources.GetString(3734))
                                    ShowFormDialog(message)
                                End If
                                CloseConnection(connection)
                                Exit Sub
                            End If
                            SetTextBoxText(GetTextBoxThree(Me), "")
                            CloseConnection(connection)
                            Exit Sub
                        End If
                        ' Reached only for an order with no outbound entry yet; a failed insert
                        ' shows a message and skips preparing, logging and processing.
                        If InsertOutbound(outbound, GetMySqlConnection(connection)) Then
                            IsEeoEnabled()
                            PrepareRecord(outbound)
                            LogOutboundOperation(outbound, GetMySqlConnection(connection))
                            If IsChecked(GetCheckBoxThree(Me)) Then
                                ProcessRecord(outbound)
                            End If
                        Else
                            IsEepEnabled()
                            message = New Global.Dialogs.AboutDialog(Localization.AppResources.GetString(23610), Localization.AppResources.GetString(3734))
                            ShowFormDialog(message)
                        End If
                    End If
                    ' Closed whether or not the open succeeded; a failed open writes nothing and
                    ' shows no message.
                    CloseConnection(connection)
                Else
                    ' Shown when the salesman combo is empty.
                    IsEepEnabled()
                    message = New Global.Dialogs.AboutDialog(Localization.AppResources.GetString(23624), Localization.AppResources.GetString(3734))
                    ShowFormDialog(message)
                End If
            Else
                ' A two-character entry matching the resource command hands scanning over to the
                ' inbound form via the main form and clears the box.
                If GetTextBoxLength(GetTextBoxThree(Me)) = 2 Then
                    If CompareStrings(GetTextBoxText(GetTextBoxThree(Me)), Localization.AppResources.GetString(24082), False) = 0 Then
                        SwitchToInboundScan(GetBsForm(GetGlobalState()))
                        SetTextBoxText(GetTextBoxThree(Me), "")
                        Exit Sub
                    End If
                End If
                ' These length checks use the untrimmed text, unlike the trimmed check above. An
                ' operator code fills the salesman name and ID only when the lookup returns a
                ' non-empty name, so an unknown code leaves them unchanged.
                If GetTextBoxLength(GetTextBoxThree(Me)) = Messages.AppConstants.OperatorCodeLength Then
                    operatorConnection = New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
                    ApplyConnectionSettings(operatorConnection.MySqlProvider, Messages.AppConstants.ConnectionSettings)
                    If OpenConnection(operatorConnection) Then
                        operatorItem = New SalesData.OperatorRecord()
                        operatorItem = DirectCast(LookupOperator(TrimString(GetTextBoxText(GetTextBoxThree(Me))), GetMySqlConnection(operatorConnection)), SalesData.OperatorRecord)
                        If CompareStrings(GetSalesmanName(operatorItem), "", False) <> 0 Then
                            SetComboText(GetComboBox(Me), GetSalesmanName(operatorItem))
                            SetTextBoxText(GetTextBoxOne(Me), GetSalesmanId(operatorItem))
                        End If
                    End If
                    CloseConnection(operatorConnection)
                End If
                ' This is a separate If, not an Else, so if both code lengths were equal both
                ' lookups would run on the same entry. An empty location leaves the bin combo as
                ' it was.
                If GetTextBoxLength(GetTextBoxThree(Me)) = Messages.AppConstants.LocationCodeLength Then
                    locationConnection = New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
                    ApplyConnectionSettings(locationConnection.MySqlProvider, Messages.AppConstants.ConnectionSettings)
                    If OpenConnection(locationConnection) Then
                        locationItem = New ShelfPositions.ItemRecord()
                        locationItem = DirectCast(LookupItem(TrimString(GetTextBoxText(GetTextBoxThree(Me))), GetMySqlConnection(locationConnection)), ShelfPositions.ItemRecord)
                        If CompareStrings(GetLocation(locationItem), "", False) <> 0 Then
                            SetComboText(GetTextBoxTwo(Me), GetLocation(locationItem))
                        End If
                    End If
                    CloseConnection(locationConnection)
                End If
                ' Every short entry is cleared after handling, whether or not a lookup matched.
                SetTextBoxText(GetTextBoxThree(Me), "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets the running offset to zero and shows it in the second label.
    ''' </summary>
    Private Sub HandleLinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        _currentOffset = 0
        SetLabelText(GetLabelTwo(Me), LongToText(_currentOffset))
    End Sub

    Private Sub OnFocusTimerTick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' The timer is switched off before the scan box is focused and selected again.
        SetTimerEnabled(GetFocusTimer(Me), False)
        RefocusScanText()
    End Sub

    ''' <summary>
    ''' Re-evaluated on every activation, so the picker is only editable while box one is checked,
    ''' which is also when its value is used as the ship date.
    ''' </summary>
    Private Sub HandleActivated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If IsChecked(GetCheckBoxOne(Me)) Then
            SetControlEnabled(GetDateTimePicker(Me), True)
        Else
            SetControlEnabled(GetDateTimePicker(Me), False)
        End If
    End Sub
End Class
End Namespace
