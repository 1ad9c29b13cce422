' Shows records from the MySQL Record table in a grid, filtered by a day range picked on the
' toolbar, and beside it a list of bill numbers with counts. The search button refreshes the grid
' for the range and starts a background worker. The worker's DoWork reads the bill numbers into
' QueryPara and sets CreateDate. RunWorkerCompleted then looks up a count for each number and
' fills ListView1. Clicking a list entry, searching by bill number, or the right-click copy and
' delete actions work on the same grid, and each opens its own connection.
Imports MySql.Data.MySqlClient
Imports DataAccess
Imports Warehouse
Imports Dialogs
Imports App.Prompts
Imports App.Main
Imports GridExport


Namespace RecordViewer
Partial Class RecordListForm
    ''' <summary>
    ''' Holds the bill numbers that DoWork reads. RunWorkerCompleted loops over them by index, so
    ''' they must be written before that handler runs.
    ''' </summary>
    Dim QueryPara()
    ''' <summary>
    ''' Result of ReadFirstColumn in DoWork. When it is False, the completed handler leaves
    ''' ListView1 empty.
    ''' </summary>
    Dim CreateDate As Boolean
    ''' <summary>
    ''' StartTime1 and EndTime1 refer to the toolbar pickers and are the values passed to
    ''' DatabaseGateway. The handlers set them again before each query.
    ''' </summary>
    Dim StartTime1 As DateTimePicker
    Dim EndTime1 As DateTimePicker
    Dim StartTime = New DateTimePicker
    Dim EndTime = New DateTimePicker
    Dim SearchStarTime As Long = 0

    Public Sub New()
        InitializeComponent()
        StartTime.Format = DateTimePickerFormat.Custom
        StartTime.CustomFormat = "yyyy/MM/dd"
        StartTime.Width = 155
        ' The host is inserted at index 1 so the picker sits after the first existing toolbar
        ' item.
        ToolStrip1.Items.Insert(1, New System.Windows.Forms.ToolStripControlHost(StartTime)) '别加减去1，都是坑
        EndTime.Format = DateTimePickerFormat.Custom
        EndTime.CustomFormat = "yyyy/MM/dd"
        EndTime.Width = 155
        ' Index 3 counts the start picker inserted above, so the end picker lands two places after
        ' it.
        ToolStrip1.Items.Insert(3, New System.Windows.Forms.ToolStripControlHost(EndTime)) '别加减去1，都是坑
        ' DoWork is wired here rather than with Handles, so it is attached once per form instance.
        AddHandler BackgroundWorker1.DoWork, AddressOf BackgroundWorker1_DoWork_WorkNow
    End Sub

    '关闭这个窗体
    Private Sub RecordListForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim MyForm As MainForm = CType(d.AppContext.AppContextInstance.BSForm, MainForm)
        ' Clears the main form's flag for this window as it closes.
        MyForm.IsOutboundRecordsOpen = False
    End Sub
    '窗体初始变量赋值
    Private Sub RecordListForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Format then CDate drops the time from the picker's initial value, keeping only its date.
        Dim StartDate As Date = CDate(Format(StartTime.Value, "yyyy-MM-dd"))
        ' The start and end pickers get the same date at 00:00:00 and 23:59:59, so the default
        ' range covers that whole day.
        StartTime.Value = CStr(StartDate) & " 00:00:00"
        EndTime.Value = CStr(StartDate) & " 23:59:59"
        StartTime1 = CType(StartTime, DateTimePicker)
        EndTime1 = CType(EndTime, DateTimePicker)
        BsDataGridView1.SelectClause = "select * from Record"
        BsDataGridView1.DisplayColumns = "ID,BillNo,ItemName,RecordTime"
        BsDataGridView1.PrimaryKey = "ID"
    End Sub

#Region "私有方法"
    ''' <summary>
    ''' Runs after DoWork finishes and uses QueryPara and CreateDate as DoWork left them. It clears
    ''' the list first, so a run that finds nothing shows an empty list.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ListView1.Items.Clear()
        If CreateDate = True Then
            Dim conn As New ConnectionManager(dt.DataFactory.ItemKind.MySql)
            conn.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)
            conn.TryOpen()

            Dim Item As ListViewItem
            Dim cacheDataItem As Warehouse.BillCount

            For i As Long = 0 To UBound(QueryPara, 1)
                Item = New ListViewItem(DirectCast(QueryPara(i), String))
                cacheDataItem = New Warehouse.BillCount()
                ' Each bill number is looked up for the current picker range. The returned
                ' object's Quantity fills the second column.
                cacheDataItem = CType(DatabaseGateway.FindEntity(QueryPara(i), StartTime1, EndTime1, conn.GetMySqlConnection()), Warehouse.BillCount)
                Item.SubItems.Add(CStr(cacheDataItem.Quantity))
                ListView1.Items.Add(Item)
            Next i

            conn.IsOpen()
        End If
    End Sub

    ''' <summary>
    ''' Reads the bill numbers of the picked range into QueryPara; RunWorkerCompleted counts them.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork_WorkNow(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' DoWork opens its own connection instead of sharing one with the UI handlers.
        Dim conn As New ConnectionManager(dt.DataFactory.ItemKind.MySql)
        conn.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)
        conn.TryOpen()
        Dim BillNumbers() As String = Nothing
        CreateDate = DatabaseGateway.ReadFirstColumn(BillNumbers, StartTime1, EndTime1, conn.GetMySqlConnection())
        QueryPara = BillNumbers
        conn.IsOpen()
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        ' The worker starts only when idle. A second click during a run refreshes the grid but
        ' does not recount the list.
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
        If Not BackgroundWorker1.IsBusy Then
            BackgroundWorker1.RunWorkerAsync()
        End If
        Dim conn As New ConnectionManager(dt.DataFactory.ItemKind.MySql)
        conn.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)
        conn.TryOpen()
        BsDataGridView1.SetConnection(conn.GetMySqlConnection())
        StartTime1 = CType(StartTime, DateTimePicker)
        EndTime1 = CType(EndTime, DateTimePicker)
        ' Both ends of the range are inclusive. The dates are sent as text in yyyy-MM-dd HH:mm:ss
        ' form, which matches the 00:00:00 and 23:59:59 bounds set at load.
        BsDataGridView1.QueryCondition = " RecordTime >= '" & Format(StartTime1.Value, "yyyy-MM-dd HH:mm:ss") & "' and RecordTime <= '" & Format(EndTime1.Value, "yyyy-MM-dd HH:mm:ss") & "'"
        BsDataGridView1.RefreshData()
    End Sub

    Private Sub ToolStripButton2_Click_1(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        ' The export dialog's Boolean result decides whether the success message is shown.
        Dim Exported As Boolean = DataGridExporter.ExportWithDialog(BsDataGridView1.DataGridView1, "快件记录")
        If Exported Then
            Dim Dialog As New AboutDialog("导出成功", "提示")
            Dialog.ShowDialog()
        End If
    End Sub

    Private Sub ListView1_MouseClick(sender As Object, e As MouseEventArgs) Handles ListView1.MouseClick
        If ListView1.SelectedItems.Count <> 0 Then
            Dim ItemName As String = ""
            ' The first column of the selected list entry is used as the ItemName filter.
            ItemName = ListView1.SelectedItems(0).SubItems(0).Text
            If ItemName <> "" Then
                Dim conn As New ConnectionManager(dt.DataFactory.ItemKind.MySql)
                conn.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)
                conn.TryOpen()
                BsDataGridView1.SetConnection(conn.GetMySqlConnection())
                StartTime1 = CType(StartTime, DateTimePicker)
                EndTime1 = CType(EndTime, DateTimePicker)
                ' EscapeString escapes quotes in the name before it is placed in the quoted
                ' condition. The filter also keeps the picker range.
                BsDataGridView1.QueryCondition = " ItemName = '" & MySqlHelper.EscapeString(ItemName) & "' and RecordTime >= '" & Format(StartTime1.Value, "yyyy-MM-dd HH:mm:ss") & "' and RecordTime <= '" & Format(EndTime1.Value, "yyyy-MM-dd HH:mm:ss") & "'"
                BsDataGridView1.RefreshData()
            End If
        End If
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        If ToolStripTextBox1.Text.Trim() <> "" Then
            Dim conn As New ConnectionManager(dt.DataFactory.ItemKind.MySql)
            conn.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)
            conn.TryOpen()
            BsDataGridView1.SetConnection(conn.GetMySqlConnection())
            StartTime1 = CType(StartTime, DateTimePicker)
            EndTime1 = CType(EndTime, DateTimePicker)
            ' This condition filters on BillNo only. The date range is not part of it, even though
            ' the pickers are read just above.
            BsDataGridView1.QueryCondition = " BillNo = '" & MySqlHelper.EscapeString(ToolStripTextBox1.Text.Trim()) & "'"
            BsDataGridView1.RefreshData()
        End If
    End Sub
#End Region

#Region "右键菜单事件"
    Private Sub 复制单号ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 复制单号ToolStripMenuItem.Click
        Try
            ' Column 1 of the grid is taken as the bill number column. The same index is used in
            ' the delete handler.
            Dim ColumnIndex As Integer = 1
            If ColumnIndex >= 0 Then
                Dim BillNo As String = ""
                ' If there is no current cell, this throws. The empty Catch then turns the click
                ' into a no-op.
                BillNo = CStr(BsDataGridView1.DataGridView1.Rows(BsDataGridView1.DataGridView1.CurrentCell.RowIndex).Cells(ColumnIndex).Value)
                If BillNo.Trim() <> "" Then
                    Clipboard.SetText(BillNo)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub 删除记录ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除记录ToolStripMenuItem.Click
        Try
            Dim RowIndex As Long = -1
            ' The row index is captured before the confirmation dialog opens. The same row is
            ' removed after a successful delete.
            RowIndex = BsDataGridView1.DataGridView1.CurrentCell.RowIndex
            Dim BillNo As String = CStr(BsDataGridView1.DataGridView1.Rows(RowIndex).Cells(1).Value)
            If BillNo <> "" Then
                Dim Confirm As New ConfirmDialog("确定要删除单号：" & Trim(BillNo), "删除确认")
                If Confirm.ShowDialog() = DialogResult.OK Then
                    Dim conn As New ConnectionManager(dt.DataFactory.ItemKind.MySql)
                    conn.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)
                    conn.TryOpen()
                    ' Finally closes the connection also when the delete throws.
                    Try
                        If DatabaseGateway.DeleteObject(Trim(BillNo), conn.GetMySqlConnection()) Then
                            ' The row is removed only when DeleteObject returns True. This keeps
                            ' the grid in step with the database without running the query again.
                            BsDataGridView1.DataGridView1.Rows.RemoveAt(RowIndex)
                            Dim SuccessDialog As New AboutDialog("删除成功", "提示")
                            SuccessDialog.ShowDialog()
                        Else
                            Dim FailDialog As New AboutDialog("删除失败", "提示")
                            FailDialog.ShowDialog()
                        End If
                    Finally
                        conn.IsOpen()
                    End Try
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region


End Class


End Namespace
