Imports System.Runtime.Serialization

''' <summary>
''' The record browsers' side lists and delete against the local MariaDB. Rows carry the
''' prefix "FG-" and dates in the year 2613, and are removed at the end.
''' </summary>
Public Class RecordBrowserTests
    Private Shared ReadOnly Day As New Date(2613, 6, 1)

    ''' <summary>
    ''' Items(1) and Items(3) are the start and end pickers hosted in the tool strip; the end is Day
    ''' plus one day minus one second, 23:59:59, so a row at the next day's 01:00 falls outside.
    ''' </summary>
    Private Shared Sub SetRange(ByVal toolStrip As ToolStrip)
        CType(CType(toolStrip.Items(1), ToolStripControlHost).Control, DateTimePicker).Value = Day
        CType(CType(toolStrip.Items(3), ToolStripControlHost).Control, DateTimePicker).Value = Day.AddDays(1).AddSeconds(-1)
    End Sub

    ''' <summary>Clicks the query button and waits until the side-list worker has finished.</summary>
    Private Shared Sub Query(ByVal worker As ComponentModel.BackgroundWorker, ByVal button As ToolStripButton)
        Dim finished As Boolean = False
        ' The handler is attached before the click, so a worker that finishes quickly cannot be
        ' missed.
        AddHandler worker.RunWorkerCompleted, Sub(sender, e) finished = True
        button.PerformClick()
        WaitFor(Function() finished)
    End Sub

    ''' <summary>
    ''' Each item becomes its subitem texts joined by "=", items separated by spaces; a waybill FG-A
    ''' with count 2 gives "FG-A=2".
    ''' </summary>
    Private Shared Function Listed(ByVal list As ListView) As String
        Return String.Join(" ", list.Items.Cast(Of ListViewItem).Select(Function(item) String.Join("=", item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))))
    End Function

    <Fact>
    Public Sub RecordFormListsTheRangesWaybillsWithTheirCounts()
        Try
            DashboardTests.AddInbound("FG-A", Day.AddHours(9))
            DashboardTests.AddInbound("FG-A", Day.AddHours(10))
            DashboardTests.AddInbound("FG-B", Day.AddHours(11))
            ' Outside the range, so the expected list holds only FG-A twice and FG-B once.
            DashboardTests.AddInbound("FG-C", Day.AddDays(1).AddHours(1))
            UseLocalDatabase()
            Using form As New App.Records.RecordForm()
                form.Show()
                SetRange(form.ToolStrip1)
                Query(form.BackgroundWorker1, form.ToolStripButton1)
                Assert.Equal("FG-A=2 FG-B=1", Listed(form.ListView1))
            End Using
        Finally
            DashboardTests.RemoveOwnRows()
        End Try
    End Sub

    <Fact>
    Public Sub RecordListFormListsTheRangesOutboundBillNumbers()
        Try
            ' Two rows at Day's midnight, the inclusive start of the range, and FG-O3 two days
            ' later, outside it.
            Scalar("INSERT INTO TB_KuaiJian(ChuKuRiQi,DanHao) VALUES(@p0,'FG-O1'),(@p0,'FG-O2'),(@p1,'FG-O3')", Day, Day.AddDays(2))
            UseLocalDatabase()
            Using form As New RecordViewer.RecordListForm()
                form.Show()
                SetRange(form.ToolStrip1)
                Query(form.BackgroundWorker1, form.ToolStripButton1)
                ' The counts come from a hidden query (DatabaseGateway.FindEntity); the bill numbers do not.
                Assert.Equal({"FG-O1", "FG-O2"}, form.ListView1.Items.Cast(Of ListViewItem).Select(Function(item) item.Text).ToArray())
            End Using
        Finally
            DashboardTests.RemoveOwnRows()
        End Try
    End Sub

    ''' <summary>
    ''' StockRecords.StockRecordsForm's constructor sets its pickers' format through hidden member
    ''' names and cannot finish here, so its side-list worker and completion run on an instance
    ''' built without it.
    ''' </summary>
    <Fact>
    Public Sub BpSideListReadsAndCountsTheRangesBillNumbers()
        Try
            DashboardTests.AddInbound("FG-P", Day.AddHours(9))
            DashboardTests.AddInbound("FG-P", Day.AddHours(10))
            UseLocalDatabase()
            ' GetUninitializedObject skips every constructor, so all fields start as Nothing and
            ' only those set below exist.
            Dim form As StockRecords.StockRecordsForm = CType(FormatterServices.GetUninitializedObject(GetType(StockRecords.StockRecordsForm)), StockRecords.StockRecordsForm)
            ' Keeps the Form finalizer from running Dispose on an object whose fields were never
            ' set.
            GC.SuppressFinalize(form)
            Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
            GetType(StockRecords.StockRecordsForm).GetField("startPicker", flags).SetValue(form, New DateTimePicker() With {.Value = Day})
            GetType(StockRecords.StockRecordsForm).GetField("endPicker", flags).SetValue(form, New DateTimePicker() With {.Value = Day.AddDays(1).AddSeconds(-1)})
            form.ListView1 = New ListView()
            ' Both methods run on the test thread in order and receive Nothing for sender and
            ' event args, which works only while neither reads them.
            GetType(StockRecords.StockRecordsForm).GetMethod("BackgroundWorker1_DoWork", flags).Invoke(form, {Nothing, Nothing})
            GetType(StockRecords.StockRecordsForm).GetMethod("RemoveOutList_RunWorkerCompleted", flags).Invoke(form, {Nothing, Nothing})
            Assert.Equal("FG-P=2", Listed(form.ListView1))
        Finally
            DashboardTests.RemoveOwnRows()
        End Try
    End Sub

    <Fact>
    Public Sub RecordFormDeletesTheCurrentRowsWaybillAfterConfirm()
        Try
            DashboardTests.AddInbound("FG-D", Day)
            DashboardTests.AddInbound("FG-D", Day.AddHours(1))
            UseLocalDatabase()
            ' The confirmation is answered OK and the message that follows is closed.
            Using form As New App.Records.RecordForm(), answers As New DialogAnswerer()
                form.Show()
                Dim rows As New DataTable()
                rows.Columns.Add("ID")
                rows.Columns.Add("DanHao")
                rows.Rows.Add("1", "FG-E")
                ' The trailing space is kept in the grid value; the delete is still expected to
                ' remove both stored FG-D rows.
                rows.Rows.Add("2", "FG-D ")
                Dim grid As DataGridView = form.BsDataGridView1.DataGridView1
                grid.DataSource = rows
                ' The current cell picks the row whose waybill is deleted, so FG-E in row 0 stays
                ' and the grid ends with one row.
                grid.CurrentCell = grid.Rows(1).Cells(1)
                form.删除记录ToolStripMenuItem.PerformClick()
                Assert.Equal(1, grid.Rows.Count)
                Assert.Equal(0L, CLng(Scalar("SELECT count(*) FROM TB_RuKu WHERE DanHao='FG-D'")))
            End Using
        Finally
            DashboardTests.RemoveOwnRows()
        End Try
    End Sub
End Class
