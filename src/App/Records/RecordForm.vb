' Lists and counts records for a date range picked in two toolstrip date pickers, and lets the
' user search, copy, delete and export grid rows. ToolStripButton1 starts a background worker that
' reads values into DataSource; its completion handler counts each value and fills ListView1,
' while the same click refreshes the grid. Clicking a ListView row narrows the grid to that value
' within the range. StartPicker, EndPicker and TimeList are shared by every query. Each handler
' opens its own MySQL connection through ConnectionManager, calling conect and then TryOpen.
Imports MySql.Data.MySqlClient

Namespace App.Records
Partial Class RecordForm
    '数据源
    Dim DataSource() As String
    ''' <summary>
    ''' Set by DoWork from ReadFirstColumn's result; RunWorkerCompleted fills the list only when it
    ''' is True.
    ''' </summary>
    Dim IsCounting As Boolean
    ''' <summary>
    ''' Declared as Object, so the Format, CustomFormat and Width settings in New are bound late.
    ''' </summary>
    Dim StrtMtmskbx As Object = New DateTimePicker
    Dim EndmtmskBX As Object = New DateTimePicker
    ''' <summary>
    ''' Typed views of the two pickers, reassigned before each query and passed to DateRangeCounter.
    ''' </summary>
    Dim StartPicker As DateTimePicker
    Dim EndPicker As DateTimePicker
    Dim RecordCount As Long = 0
    ''' <summary>
    ''' Appended to grid conditions and passed to QueryRecord, so every query carries the same
    ''' suffix.
    ''' </summary>
    Dim TimeList As String = ""

    ''' <summary>
    ''' Clears IsInboundRecordsOpen on BSForm for every close, whatever the reason.
    ''' </summary>
    Private Sub 快递_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '非提问关闭不再提问
        d.AppContext.AppContextInstance.BSForm.IsInboundRecordsOpen = False

    End Sub
    ''' <summary>
    ''' InitializeComponent must run first so ToolStrip1 exists. With items [a,b,c], inserting at 1
    ''' and then 3 gives [a,P1,b,P2,c], because index 3 already counts the first picker.
    ''' </summary>
    Sub New()

        InitializeComponent()
        StrtMtmskbx.Format = DateTimePickerFormat.Custom
        StrtMtmskbx.CustomFormat = "yyyy-MM-dd"
        StrtMtmskbx.Width = 155
        ToolStrip1.Items.Insert(1, New System.Windows.Forms.ToolStripControlHost(StrtMtmskbx))
        EndmtmskBX.Format = DateTimePickerFormat.Custom
        EndmtmskBX.CustomFormat = "yyyy-MM-dd"
        EndmtmskBX.Width = 155
        ToolStrip1.Items.Insert(3, New System.Windows.Forms.ToolStripControlHost(EndmtmskBX))

        ' DoWork is attached here, while RunWorkerCompleted is wired with Handles.
        AddHandler BackgroundWorker1.DoWork, AddressOf BackgroundWorker1_DoWork
    End Sub

    ''' <summary>
    ''' The list is cleared even when IsCounting is False, so a failed read leaves it empty.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Dim item As System.Windows.Forms.ListViewItem
        Dim record As Warehouse.BillCount
        Me.ListView1.Items.Clear()

        If IsCounting Then
            Dim conn As New Global.DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
            conn.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)
            conn.TryOpen()

            ' Runs one QueryRecord per value, in order, on a single connection.
            For I As Long = 0 To UBound(DataSource)
                item = New System.Windows.Forms.ListViewItem(DataSource(I))
                record = New Warehouse.BillCount
                record = CType(InboundData.DateRangeCounter.QueryRecord(DataSource(I), StartPicker, EndPicker, TimeList, conn.GetMySqlConnection()), Warehouse.BillCount)
                ' Zero counts are dropped: for values A and B with quantities 3 and 0, only A
                ' appears, showing "3".
                If record.Quantity > 0 Then
                    item.SubItems.Add(CStr(record.Quantity))
                    ListView1.Items.Add(item)
                End If
            Next

            conn.IsOpen()
        End If
    End Sub

    ''' <summary>
    ''' Reads the waybill numbers of the picked range into DataSource; RunWorkerCompleted counts them.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' The worker thread opens a connection of its own, separate from the ones the UI handlers
        ' open.
        Dim conn As New Global.DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
        conn.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)
        conn.TryOpen()
        ' The DataSource array is passed ByRef, so RunWorkerCompleted reads whatever
        ' ReadFirstColumn left in it.
        IsCounting = InboundData.DateRangeCounter.ReadFirstColumn(DataSource, StartPicker, EndPicker, conn.GetMySqlConnection())
        conn.IsOpen()
    End Sub

    Private Sub 快递_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '设置默认开始截止时间
        Dim startDate As Date = CDate(Format(StrtMtmskbx.Value, ""))
        ' The value goes through a string and is converted back on the late-bound assignment. Both
        ' pickers get the same date, so the default range spans one day.
        StrtMtmskbx.Value = startDate & ""
        EndmtmskBX.Value = startDate & ""
        ' Assigned at load, so the typed pickers are set before any button is used.
        StartPicker = CType(StrtMtmskbx, DateTimePicker)
        EndPicker = CType(EndmtmskBX, DateTimePicker)
        ' The grid's select, columns and key are set before any handler calls RefreshData.
        BsDataGridView1.SelectClause = ""
        BsDataGridView1.DisplayColumns = ""
        BsDataGridView1.PrimaryKey = ""
        TimeList = TimeList & ""

    End Sub
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' The follow-up dialog is shown only when ExportWithDialog returns True.
        Dim exported As Boolean = Global.GridExport.DataGridExporter.ExportWithDialog(BsDataGridView1.DataGridView1, "")
        If exported Then
            Dim dialog As New Global.Dialogs.AboutDialog("", "")
            dialog.ShowDialog()
        End If

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
        ' Calling RunWorkerAsync on a busy worker throws InvalidOperationException. A repeated
        ' click skips the count but still refreshes the grid below.
        If Not BackgroundWorker1.IsBusy Then
            BackgroundWorker1.RunWorkerAsync()
        End If

        Dim conn As New Global.DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
        conn.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)
        conn.TryOpen()
        BsDataGridView1.SetConnection(conn.GetMySqlConnection())
        StartPicker = CType(StrtMtmskbx, DateTimePicker)
        EndPicker = CType(EndmtmskBX, DateTimePicker)
        ' The grid condition is built from both picker dates plus TimeList.
        BsDataGridView1.QueryCondition = "" & Format(StartPicker.Value, "") & "" & Format(EndPicker.Value, "") & "" & TimeList
        BsDataGridView1.RefreshData()

    End Sub


    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Blank or whitespace-only text does nothing.
        If ToolStripTextBox1.Text.Trim <> "" Then
            Dim conn As New Global.DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
            conn.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)
            conn.TryOpen()
            BsDataGridView1.SetConnection(conn.GetMySqlConnection())
            StartPicker = CType(StrtMtmskbx, DateTimePicker)
            EndPicker = CType(EndmtmskBX, DateTimePicker)
            ' The text is escaped before being joined into the condition. The pickers assigned
            ' just above are not used in it.
            BsDataGridView1.QueryCondition = "" & MySqlHelper.EscapeString(ToolStripTextBox1.Text.Trim) & ""
            BsDataGridView1.RefreshData()
        End If

    End Sub


    Private Sub ListView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseClick
        If ListView1.SelectedItems.Count <> 0 Then
            Dim BscondionString As String = ""
            ' Takes the first column of the first selected item, which holds a DataSource value.
            BscondionString = ListView1.SelectedItems.Item(0).SubItems.Item(0).Text

            If BscondionString <> "" Then
                Dim conn As New Global.DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
                conn.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)
                conn.TryOpen()
                BsDataGridView1.SetConnection(conn.GetMySqlConnection())
                StartPicker = CType(StrtMtmskbx, DateTimePicker)
                EndPicker = CType(EndmtmskBX, DateTimePicker)
                ' Combines the selected value with the date range and TimeList, the same inputs
                ' the count used.
                BsDataGridView1.QueryCondition = "" & MySqlHelper.EscapeString(BscondionString) & "" & Format(StartPicker.Value, "") & "" & Format(EndPicker.Value, "") & "" & TimeList
                BsDataGridView1.RefreshData()
            End If

        End If

    End Sub

    Private Sub 复制单号ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 复制单号ToolStripMenuItem.Click
        Try
            ' The value is always read from grid column 1.
            Dim columnIndex As Integer = 1
            If columnIndex >= 0 Then
                Dim orderNo As String = ""
                ' Any failure, such as no current cell or a value CStr cannot convert, is caught
                ' and ignored below.
                orderNo = CStr(BsDataGridView1.DataGridView1.Rows(BsDataGridView1.DataGridView1.CurrentCell.RowIndex).Cells(columnIndex).Value)
                If orderNo.Trim <> "" Then
                    Clipboard.SetText(orderNo)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub 删除记录ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除记录ToolStripMenuItem.Click
        Try
            Dim rowIndex As Long = -1
            ' The row index is captured before the confirm dialog, so the removed row is the one
            ' that was current at the click.
            rowIndex = BsDataGridView1.DataGridView1.CurrentCell.RowIndex
            Dim orderNo As String = CStr(BsDataGridView1.DataGridView1.Rows(CInt(rowIndex)).Cells(1).Value)
            If orderNo <> "" Then
                Dim confirm As New Global.App.Prompts.ConfirmDialog("" & Trim(orderNo), "")
                If confirm.ShowDialog() = DialogResult.OK Then
                    Dim conn As New Global.DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
                    conn.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)
                    conn.TryOpen()
                    ' Finally closes the connection also when the delete throws.
                    Try
                        ' The grid row is removed only when DeleteRecord returns True; otherwise
                        ' the grid is left unchanged.
                        If InboundData.DateRangeCounter.DeleteRecord(Trim(orderNo), conn.GetMySqlConnection()) Then
                            BsDataGridView1.DataGridView1.Rows.RemoveAt(CInt(rowIndex))
                            Dim doneDialog As New Global.Dialogs.AboutDialog("", "")
                            doneDialog.ShowDialog()
                        Else
                            Dim failDialog As New Global.Dialogs.AboutDialog("", "")
                            failDialog.ShowDialog()
                        End If
                    Finally
                        conn.IsOpen()
                    End Try
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
End Namespace
