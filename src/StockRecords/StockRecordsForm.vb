' Shows stock records for a date range chosen with two date pickers that the constructor adds to
' the toolbar. The query button starts a background read of the range's bill numbers for the side
' list and, at the same time, loads the grid filtered by the same range. The worker passes its
' array and success flag through shared fields to the completion handler, which looks up a
' quantity for each number. Clicking a listed number narrows the grid to that bill within the
' range, the search box filters the grid by typed text, and the context menu copies or deletes the
' current row's bill number, taken from column 1. Each database action opens its own MySQL
' connection manager.
#Region "数据处理"
Namespace StockRecords
Partial Class StockRecordsForm

    ''' <summary>
    ''' Written by the DoWork handler and read by RunWorkerCompleted; holds the bill numbers of the
    ''' last read.
    ''' </summary>
    Dim gResult As Object()
    ''' <summary>
    ''' Success result of the last background read; when False, the completion handler leaves the
    ''' side list empty.
    ''' </summary>
    Dim flag As Boolean
    ''' <summary>
    ''' Typed as Object, so members are reached by late binding; startPicker and endPicker are the
    ''' same instances cast to DateTimePicker.
    ''' </summary>
    Dim startDatePicker1 As Object = New DateTimePicker
    Dim endDatePicker2 As Object = New DateTimePicker
    Dim startPicker As DateTimePicker
    Dim endPicker As DateTimePicker
    Dim last_dotime As Int64 = 0


    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        startDatePicker1.Format = DateTimePickerFormat.Custom
        ' Sets a picker property, named by a resource string, to a resource value; the end picker
        ' gets the same setting.
        CallByName(Me.startDatePicker1, Localization.AppResources.GetString(29232), CallType.Let, Localization.AppResources.GetString(23026))
        Me.startDatePicker1.Width = 155
        ' Indices count the items as they stand after the first insert: items [A,B,C] become
        ' [A,P1,B,C], then insertion at 3 gives [A,P1,B,P2,C].
        ToolStrip1.Items.Insert(1, New ToolStripControlHost(CType(Me.startDatePicker1, Control)))
        endDatePicker2.Format = DateTimePickerFormat.Custom
        CallByName(Me.endDatePicker2, Localization.AppResources.GetString(29232), CallType.Let, Localization.AppResources.GetString(23026))
        endDatePicker2.Width = 155
        ToolStrip1.Items.Insert(3, New ToolStripControlHost(CType(Me.endDatePicker2, Control)))
        ' Wired once here rather than with Handles, so each form instance has exactly one DoWork
        ' handler.
        AddHandler Me.BackgroundWorker1.DoWork, AddressOf BackgroundWorker1_DoWork
    End Sub

    Private Sub GZ_VoidBillList_Closing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Clears the main form's IsStockRecordsOpen flag when this form closes.
        CType(d.AppContext.AppContextInstance.BSForm, App.Main.MainForm).IsStockRecordsOpen = False

    End Sub
    Private Sub GZ_VolidBillList_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Formats the picker's current value with a resource format and parses it back into a
        ' date.
        Dim today As DateTime = CDate(Format(CallByName(Me.startDatePicker1, Localization.AppResources.GetString(29032), CallType.Get), Localization.AppResources.GetString(3216)))
        ' Start and end get the same date with different resource text appended, so both pickers
        ' begin on the same day.
        CallByName(Me.startDatePicker1, Localization.AppResources.GetString(29032), CallType.Let, CStr(today) & Localization.AppResources.GetString(3240))
        CallByName(Me.endDatePicker2, Localization.AppResources.GetString(29032), CallType.Let, CStr(today) & Localization.AppResources.GetString(3262))
        ' The typed copies must be set here, before any query, because DoWork reads them on the
        ' worker thread.
        Me.startPicker = CType(Me.startDatePicker1, DateTimePicker)
        Me.endPicker = CType(Me.endDatePicker2, DateTimePicker)
        ' Grid settings are applied on load, before any button can call RefreshData.
        Me.BsDataGridView1.SelectClause = Localization.AppResources.GetString(29046)
        Me.BsDataGridView1.DisplayColumns = Localization.AppResources.GetString(29152)
        Me.BsDataGridView1.PrimaryKey = Localization.AppResources.GetString(10228)

    End Sub
    ''' <summary>
    ''' Reads the bill numbers of the picked range for the side list; RunWorkerCompleted counts them.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        Dim conn As New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
        conn.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)
        conn.TryOpen()
        Dim billNumbers() As String = Nothing
        ' The Boolean result goes into flag; the array it fills becomes gResult.
        Me.flag = InboundData.DateRangeCounter.ReadFirstColumn(billNumbers, Me.startPicker, Me.endPicker, conn.GetMySqlConnection())
        Me.gResult = billNumbers
        conn.IsOpen()
    End Sub

    ''' <summary>
    ''' Runs when the worker finishes; the list is cleared first, so a failed read leaves it empty
    ''' rather than stale.
    ''' </summary>
    Private Sub RemoveOutList_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

        Me.ListView1.Items.Clear()

        If Me.flag Then

            Dim conn As New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
            conn.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)
            conn.TryOpen()

            ' An empty result array has UBound -1, so the loop adds no rows.
            For i As Int64 = 0 To UBound(Me.gResult)
                Dim item As New ListViewItem(DirectCast(Me.gResult(i), String))  ' Create a new ListView item
                Dim record As New Warehouse.BillCount
                ' Looks up each bill number within the same date range; its Quantity becomes the
                ' item's second column.
                record = CType(InboundData.DateRangeCounter.LookupRecord(Me.gResult(i), Me.startPicker, Me.endPicker, conn.GetMySqlConnection()), Warehouse.BillCount)
                item.SubItems.Add(CStr(record.Quantity))

                Me.ListView1.Items.Add(item)  ' Add the ListView item to the list
            Next

            conn.IsOpen()
        End If

    End Sub

    Private Sub ToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton1.Click
        ' Set on every click, before the worker can start.
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        ' If a previous read is still running, no new one starts, but the grid below is still
        ' refreshed.
        Dim idle As Boolean = Not Me.BackgroundWorker1.IsBusy
        If idle Then
            Me.BackgroundWorker1.RunWorkerAsync()
        End If

        Dim conn As New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
        conn.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)
        conn.TryOpen()
        Me.BsDataGridView1.SetConnection(conn.GetMySqlConnection())
        Me.startPicker = CType(Me.startDatePicker1, DateTimePicker)
        Me.endPicker = CType(Me.endDatePicker2, DateTimePicker)
        ' Both dates use the same format resource; the closing fragment is shared with the search
        ' and list-click conditions.
        Me.BsDataGridView1.QueryCondition = Localization.AppResources.GetString(29260) & Format(Me.startPicker.Value, Localization.AppResources.GetString(3630)) & Localization.AppResources.GetString(10692) & Format(Me.endPicker.Value, Localization.AppResources.GetString(3630)) & Localization.AppResources.GetString(12922)
        Me.BsDataGridView1.RefreshData()

    End Sub

    Private Sub ToolStripButton2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton2.Click
        ' The message appears only when the export reports success.
        Dim exported As Boolean = GridExport.DataGridExporter.ExportWithDialog(Me.BsDataGridView1.DataGridView1, "GK_InvalidForm")
        If exported Then
            Dim dlg As New Dialogs.AboutDialog(Localization.AppResources.GetString(29304), Localization.AppResources.GetString(3734))
            dlg.ShowDialog()
        End If

    End Sub

    Private Sub ToolStripButton3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton3.Click
        ' Whitespace-only input is treated as empty, so nothing is queried.
        Dim hasText As Boolean = Me.ToolStripTextBox1.Text.Trim() <> ""
        If hasText Then

            Dim conn As New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
            conn.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)
            conn.TryOpen()
            Me.BsDataGridView1.SetConnection(conn.GetMySqlConnection())
            Me.startPicker = CType(Me.startDatePicker1, DateTimePicker)
            Me.endPicker = CType(Me.endDatePicker2, DateTimePicker)
            ' The trimmed text is escaped with MySqlHelper.EscapeString before it is joined into
            ' the condition.
            Me.BsDataGridView1.QueryCondition = Localization.AppResources.GetString(29348) & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Me.ToolStripTextBox1.Text.Trim()) & Localization.AppResources.GetString(12922)
            Me.BsDataGridView1.RefreshData()

        End If

    End Sub

    Private Sub ListView1_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseClick
        Dim str As String
        Dim selected As Boolean = Me.ListView1.SelectedItems.Count <> 0
        If selected Then
            str = ""
            ' The first column holds the bill number that RunWorkerCompleted put there from
            ' gResult.
            str = Me.ListView1.SelectedItems(0).SubItems(0).Text

            If str <> "" Then
                Dim conn As New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
                conn.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)
                conn.TryOpen()
                Me.BsDataGridView1.SetConnection(conn.GetMySqlConnection())
                Me.startPicker = CType(Me.startDatePicker1, DateTimePicker)
                Me.endPicker = CType(Me.endDatePicker2, DateTimePicker)
                ' Combines the clicked bill number with the current date range, so the grid shows
                ' only that bill's records in the range.
                Me.BsDataGridView1.QueryCondition = Localization.AppResources.GetString(29318) & MySql.Data.MySqlClient.MySqlHelper.EscapeString(str) & Localization.AppResources.GetString(21228) & Format(Me.startPicker.Value, Localization.AppResources.GetString(3630)) & Localization.AppResources.GetString(10692) & Format(Me.endPicker.Value, Localization.AppResources.GetString(3630)) & Localization.AppResources.GetString(12922)
                Me.BsDataGridView1.RefreshData()
            End If

        End If

    End Sub

    Private Sub 复制单号ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 复制单号ToolStripMenuItem.Click
        Try

            ' Column 1 of the grid holds the bill number, the same column the delete item reads.
            Dim columnIndex As Integer = 1
            Dim canCopy As Boolean = columnIndex >= 0
            If canCopy Then
                Dim strCellValue As String = ""
                strCellValue = CStr(Me.BsDataGridView1.DataGridView1.Rows(Me.BsDataGridView1.DataGridView1.CurrentCell.RowIndex).Cells(columnIndex).Value)
                ' Whitespace-only values are not copied; any exception, such as no current cell,
                ' is caught and the click does nothing.
                If strCellValue.Trim() <> "" Then
                    Clipboard.SetText(strCellValue)
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub 删除记录ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 删除记录ToolStripMenuItem.Click
        Try
            Dim currentRowIndex As Int64 = -1
            ' The row index is taken before the confirmation dialog, so the removed row is the one
            ' whose number was confirmed.
            currentRowIndex = Me.BsDataGridView1.DataGridView1.CurrentCell.RowIndex
            Dim billNo As String = CStr(Me.BsDataGridView1.DataGridView1.Rows(CInt(currentRowIndex)).Cells(1).Value)
            If billNo <> "" Then
                Dim confirm As New App.Prompts.ConfirmDialog(Localization.AppResources.GetString(23652) & Trim(billNo), Localization.AppResources.GetString(9018))
                If confirm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    Dim conn As New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
                    conn.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)
                    conn.TryOpen()
                    ' The trimmed number is deleted in the database first; the grid row is removed
                    ' only when this returns True.
                    If InboundData.DateRangeCounter.DeleteRecord(Trim(billNo), conn.GetMySqlConnection()) Then
                        ' Removes the row locally instead of calling RefreshData, so the grid's
                        ' other rows and current query stay as they are.
                        Me.BsDataGridView1.DataGridView1.Rows.RemoveAt(CInt(currentRowIndex))
                        Dim okDialog As New Dialogs.AboutDialog(Localization.AppResources.GetString(23670), Localization.AppResources.GetString(3734))
                        okDialog.ShowDialog()
                    Else
                        Dim failDialog As New Dialogs.AboutDialog(Localization.AppResources.GetString(23684), Localization.AppResources.GetString(3734))
                        failDialog.ShowDialog()
                    End If
                    ' Reached only after the user confirmed, on both the success and failure
                    ' paths.
                    conn.IsOpen()
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

End Class
End Namespace
#End Region
