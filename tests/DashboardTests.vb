Imports MySql.Data.MySqlClient

''' <summary>
''' The dashboard's two day counts, InboundData.DateRangeCounter and the paged grid, against the
''' local MariaDB. Rows carry the prefix "FG-" and dates in the year 2613, and are removed at the end.
''' </summary>
Public Class DashboardTests
    ''' <summary>
    ''' Only the date and bill number are inserted; the other TB_RuKu columns are left to the
    ''' table's defaults.
    ''' </summary>
    Friend Shared Sub AddInbound(ByVal billNo As String, ByVal entryDate As Date)
        Scalar("INSERT INTO TB_RuKu(RuKuRiQi,DanHao) VALUES(@p0,@p1)", entryDate, billNo)
    End Sub

    ''' <summary>
    ''' Both deletes match the "FG-" prefix, so one call removes every row these tests add,
    ''' whichever test failed.
    ''' </summary>
    Friend Shared Sub RemoveOwnRows()
        Scalar("DELETE FROM TB_RuKu WHERE DanHao LIKE 'FG-%'")
        Scalar("DELETE FROM TB_KuaiJian WHERE DanHao LIKE 'FG-%'")
    End Sub

    <Fact>
    Public Sub ReportFormCountsInboundAndOutboundOfTheLastTwoDays()
        ' Data: three inbound rows on 2613-05-10, one the day before, and two outbound rows on
        ' 2613-05-10, which gives the headings 3, 2, 1 and 0.
        Dim lastDay As New Date(2613, 5, 10)
        Dim savedTime As Date = Messages.AppConstants.ServerTime
        Try
            For i As Integer = 1 To 3
                AddInbound("FG-R" & i, lastDay)
            Next
            AddInbound("FG-R4", lastDay.AddDays(-1))
            For i As Integer = 1 To 2
                Scalar("INSERT INTO TB_KuaiJian(ChuKuRiQi,DanHao) VALUES(@p0,@p1)", lastDay, "FG-K" & i)
            Next
            ' The shared connection is set only after the inserts, which go through Scalar.
            UseLocalDatabase()
            ' ServerTime is set to the last day, so the form counts 2613-05-09 and 2613-05-10
            ' instead of days from the clock.
            Messages.AppConstants.ServerTime = lastDay
            Using form As New Reports.ReportForm()
                form.Show()
                ' The test takes LinkLabel2 becoming enabled as the sign that the counts are on
                ' the tiles.
                WaitFor(Function() form.LinkLabel2.Enabled)
                ' Tiles 3 and 4: inbound and outbound of the last day; tiles 1 and 2: the day before.
                Assert.Equal("3", form.CommandLink3.Heading)
                Assert.Equal("2", form.CommandLink4.Heading)
                Assert.Equal("1", form.CommandLink1.Heading)
                Assert.Equal("0", form.CommandLink2.Heading)
                ' The home tab refuses to close.
                form.Close()
                Assert.False(form.IsDisposed)
                Assert.True(form.Visible)
            End Using
        Finally
            Messages.AppConstants.ServerTime = savedTime
            RemoveOwnRows()
        End Try
    End Sub

    <Fact>
    Public Sub DateRangeCounterCountsOneBillInTheRangeAndDeletesIt()
        ' Three rows share one bill: 10:00 and 11:00 on 2613-05-20, and 10:00 the next day.
        Dim day As New Date(2613, 5, 20, 10, 0, 0)
        Try
            AddInbound("FG-L1", day)
            AddInbound("FG-L1", day.AddHours(1))
            AddInbound("FG-L1", day.AddDays(1))
            Using conn As MySqlConnection = OpenConnection(),
                  startPicker As New DateTimePicker() With {.Value = day.Date},
                  endPicker As New DateTimePicker() With {.Value = day.Date.AddDays(1).AddSeconds(-1)}
                ' The range runs from midnight to 23:59:59 of 2613-05-20, so the next-day row is
                ' left out and the count is 2.
                Assert.Equal(2, InboundData.DateRangeCounter.LookupRecord("FG-L1", startPicker, endPicker, conn).Quantity)
                ' The extra condition is appended to the range query; only the 11:00 row is later
                ' than 10:30, so the count is 1.
                Assert.Equal(1, InboundData.DateRangeCounter.QueryRecord("FG-L1", startPicker, endPicker, " and RuKuRiQi>'2613-05-20 10:30'", conn).Quantity)
                ' The first delete returns True; the second returns False, as no row with that
                ' bill remains.
                Assert.True(InboundData.DateRangeCounter.DeleteRecord("FG-L1", conn))
                Assert.False(InboundData.DateRangeCounter.DeleteRecord("FG-L1", conn))
                Assert.Equal(0, InboundData.DateRangeCounter.LookupRecord("FG-L1", startPicker, endPicker, conn).Quantity)
            End Using
        Finally
            RemoveOwnRows()
        End Try
    End Sub

    <Fact>
    Public Sub GridLoadBindsATableClosesTheConnectionAndHidesTheSpinner()
        Using form As New Form(), grid As New App.Grids.PagedGridControl()
            form.Controls.Add(grid)
            form.Show()
            ' The connection is opened once and closed before being handed over; the final assert
            ' checks the load also leaves it closed.
            Dim conn As MySqlConnection = OpenConnection()
            conn.Close()
            grid.SetConnection(conn)
            grid.RefreshData()
            ' Panel5 is the spinner; it is visible right after RefreshData, and the load then
            ' finishes on its own, as the wait below shows.
            Assert.True(grid.Panel5.Visible)
            WaitFor(Function() grid.DataGridView1.DataSource IsNot Nothing AndAlso Not grid.Panel5.Visible)
            Assert.IsType(Of DataTable)(grid.DataGridView1.DataSource)
            Assert.False(grid.Panel5.Visible)
            Assert.Equal(ConnectionState.Closed, conn.State)
        End Using
    End Sub

    <Fact>
    Public Sub PageButtonsFollowTheFirstMiddleAndLastPage()
        Using grid As New App.Grids.PagedGridControl()
            ' Order is first, previous, previous icon, next icon, next, last; the result is one
            ' "1" or "0" per button in this order.
            Dim buttons() As Button = {grid.FirstPageButton, grid.PreviousPageButton, grid.PreviousPageIcon, grid.NextPageIcon, grid.NextPageButton, grid.LastPageButton}
            ' Page, page count and row count as the load worker leaves them.
            Dim loaded = Function(page As Integer, pages As Integer, rows As Integer) As String
                             ' The private page fields are set by reflection, then OnLoadCompleted
                             ' is called with null sender and args, so the buttons are updated
                             ' without loading any data.
                             For Each pair In {({"_pageIndex", page}), ({"_pageCount", pages}), ({"_recordCount", rows})}
                                 GetType(App.Grids.PagedGridControl).GetField(CStr(pair(0)), BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(grid, pair(1))
                             Next
                             GetType(App.Grids.PagedGridControl).GetMethod("OnLoadCompleted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {Nothing, Nothing})
                             Return String.Concat(buttons.Select(Function(b) If(b.Enabled, "1", "0")))
                         End Function
            ' Page 1 of 3 disables the three backward buttons; page 2 enables all six; page 3
            ' disables the three forward ones.
            Assert.Equal("000111", loaded(1, 3, 150))
            Assert.Equal("111111", loaded(2, 3, 150))
            Assert.Equal("111000", loaded(3, 3, 150))
            ' One page, or zero pages with no rows, disables all six.
            Assert.Equal("000000", loaded(1, 1, 20))
            Assert.Equal("000000", loaded(1, 0, 0))
        End Using
    End Sub
End Class
