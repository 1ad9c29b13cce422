Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports MySql.Data.MySqlClient
Imports Localization

Namespace App.Grids
    Partial Friend Class PagedGridControl
        Inherits System.Windows.Forms.UserControl

        ''' <summary>
        ''' Each query in this file runs on this connection. SetConnection supplies it, RefreshData
        ''' opens it when it is not open, and OnLoadCompleted closes it after each load.
        ''' </summary>
        Private _connection As MySqlConnection
        ''' <summary>
        ''' Raised once a page is bound and the pager labels and buttons have been updated. Handlers
        ''' run synchronously on the UI thread before RefreshTimer starts.
        ''' </summary>
        Public Event DataLoaded As HandlerChain

        ''' <summary>
        ''' Draws the bottom bar the way PaintBars draws the top one: a gradient from
        ''' BottomLeftColor to BottomRightColor, outlined in BottomLineColor.
        ''' </summary>
        Private Sub PaintGradientBackground(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles BottomBar.Paint
            Dim temp As Graphics = e.Graphics
            Dim forwardPen As New Pen(_bottomLineColor, 1.0F)
            ' The rectangle is sized from the whole control rather than from BottomBar, and it
            ' starts one pixel above the bar, so its top outline edge is drawn outside the bar. A
            ' 300 by 400 control gives 0, -1, 299, 400. The control must be at least 2 pixels
            ' wide, because the brush constructor throws on an empty rectangle.
            Dim backgroupRect As New Rectangle(0, -1, Me.Width - 1, Me.Height)
            Dim backgroupBrush As New LinearGradientBrush(backgroupRect, BottomLeftColor, BottomRightColor, LinearGradientMode.Horizontal)

            With temp
                .Clear(Color.FromArgb(250, 250, 250))
                .CompositingMode = CompositingMode.SourceOver
                .CompositingQuality = CompositingQuality.HighQuality
                .InterpolationMode = InterpolationMode.HighQualityBicubic
                .PixelOffsetMode = PixelOffsetMode.HighSpeed
                .SmoothingMode = SmoothingMode.HighQuality
                .TextRenderingHint = TextRenderingHint.ClearTypeGridFit
                .FillRectangle(backgroupBrush, backgroupRect)
                .DrawRectangle(forwardPen, backgroupRect)
            End With

            backgroupBrush.Dispose()
            forwardPen.Dispose()
        End Sub

        ''' <summary>
        ''' When True, OnRowsAdded and OnRowsRemoved write 1-based numbers into the row headers.
        ''' Turning it on does not renumber rows that are already shown until rows are next added or
        ''' removed.
        ''' </summary>
        <Category("BSProperty")>
        <DefaultValue(False)>
        <Description("表格数据是否自动编号.")>
        Public Property AutoNumber() As Boolean
            Get
                Return _autoNumbering
            End Get
            Set(ByVal value As Boolean)
                If _autoNumbering <> value Then
                    _autoNumbering = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' DoLoadWork reads this at each load. TryFetchPage uses the ascending order text only for
        ''' BarStyle.Ascending and the other order text for every other value.
        ''' </summary>
        <Category("BSProperty")>
        <DefaultValue(0)>
        <Description("排序类型.")>
        Public Property SortType() As BarStyle
            Get
                Return _barStyle
            End Get
            Set(ByVal value As BarStyle)
                If _barStyle <> value Then
                    _barStyle = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Stored in _captionText. ExecutePagedQuery uses it to build the order text, and the inner
        ''' query of the middle-page branch selects only this column.
        ''' </summary>
        <Category("BSProperty")>
        <Description("指定主键.")>
        Public Property PrimaryKey() As String
            Get
                Return _captionText
            End Get
            Set(ByVal value As String)
                If _captionText <> value Then
                    _captionText = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Formatted as text into the count query and into the first-page and middle-page queries,
        ''' so it must fit into those statements as written. The past-last-page branch puts a fixed
        ''' resource in its place.
        ''' </summary>
        <Description("查询条件.")>
        <Category("BSProperty")>
        Public Property QueryCondition() As String
            Get
                Return _conditionText
            End Get
            Set(ByVal value As String)
                If _conditionText <> value Then
                    _conditionText = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' When it is empty, ExecutePagedQuery falls back to a column list taken from resources.
        ''' </summary>
        <Description("显示列.")>
        <Category("BSProperty")>
        Public Property DisplayColumns() As String
            Get
                Return _columnsText
            End Get
            Set(ByVal value As String)
                If _columnsText <> value Then
                    _columnsText = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' TryFetchPage wraps it between two resource strings to form the table source for each
        ''' query.
        ''' </summary>
        <Description("select语句.")>
        <Category("BSProperty")>
        Public Property SelectClause() As String
            Get
                Return _selectText
            End Get
            Set(ByVal value As String)
                If _selectText <> value Then
                    _selectText = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Runs on the worker thread, where FetchPage queries the database. Invoke then passes the
        ''' table to OnDataTableChanged on the UI thread and waits until it is bound.
        ''' </summary>
        Private Sub DoLoadWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles BackgroundWorker2.DoWork
            ' PageSize is a Long, so a value above Integer.MaxValue throws OverflowException here.
            _maxValue = CInt(PageSize)
            ' _pageCount and _recordCount are fields passed ByRef, so FetchPage writes them
            ' directly. They are set before OnLoadCompleted reads them.
            Me.Invoke(New EventHandler(AddressOf OnDataTableChanged), New Object() {FetchPage(_selectText, _columnsText, _captionText, _barStyle, _pageIndex, _maxValue, _pageCount, _recordCount, _conditionText), EventArgs.Empty})
        End Sub

        ''' <summary>
        ''' Runs on the UI thread after DoLoadWork ends. It shows the page position and record count
        ''' using resource text, then sets the pager buttons.
        ''' </summary>
        Private Sub OnLoadCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
            Dim pageText As String = _pageIndex.ToString()
            Dim totalText As String = _pageCount.ToString()
            PageInfoLabel.Text = AppResources.GetString(38958) & pageText & AppResources.GetString(38976) & totalText
            RecordCountLabel.Text = AppResources.GetString(38988) & _recordCount.ToString()

            ' No records or a single page disables all six buttons. Page 1 enables only the
            ' forward ones, and the last page enables only the backward ones. With 3 pages, page 2
            ' enables all six.
            If _recordCount = 0 OrElse _pageCount = 1 Then
                LastPageButton.Enabled = False
                NextPageButton.Enabled = False
                NextPageIcon.Enabled = False
                PreviousPageIcon.Enabled = False
                PreviousPageButton.Enabled = False
                FirstPageButton.Enabled = False
            ElseIf _pageIndex = 1 Then
                LastPageButton.Enabled = True
                NextPageButton.Enabled = True
                NextPageIcon.Enabled = True
                PreviousPageIcon.Enabled = False
                PreviousPageButton.Enabled = False
                FirstPageButton.Enabled = False
            ElseIf _pageIndex = _pageCount Then
                LastPageButton.Enabled = False
                NextPageButton.Enabled = False
                NextPageIcon.Enabled = False
                PreviousPageIcon.Enabled = True
                PreviousPageButton.Enabled = True
                FirstPageButton.Enabled = True
            Else
                LastPageButton.Enabled = True
                NextPageButton.Enabled = True
                NextPageIcon.Enabled = True
                PreviousPageIcon.Enabled = True
                PreviousPageButton.Enabled = True
                FirstPageButton.Enabled = True
            End If

            RaiseEvent DataLoaded()
            ' The spinner stays visible until RefreshTimer ticks.
            RefreshTimer.Enabled = True
            ' Any exception from closing is discarded so that completion always finishes.
            ' RefreshData reopens the connection before the next load.
            Try
                _connection.Close()
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Invoke delivers its first argument, an Object, here as the table.
        ''' </summary>
        Private Sub OnDataTableChanged(ByVal table As DataTable, ByVal e As EventArgs)
            DataGridView1.DataSource = table
        End Sub

        ''' <summary>
        ''' Every row is renumbered, not only the added ones, so three rows read "1", "2", "3"
        ''' whichever of them arrived last.
        ''' </summary>
        Private Sub OnRowsAdded(ByVal sender As Object, ByVal e As DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
            If _autoNumbering Then
                For i As Integer = 0 To DataGridView1.Rows.Count - 1
                    Dim rowNumber As Integer = i + 1
                    DataGridView1.Rows(i).HeaderCell.Value = rowNumber.ToString()
                Next
            End If
        End Sub

        ''' <summary>
        ''' Renumbering after a removal keeps the numbers contiguous: removing the second of three
        ''' rows leaves "1", "2".
        ''' </summary>
        Private Sub OnRowsRemoved(ByVal sender As Object, ByVal e As DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
            If _autoNumbering Then
                For i As Integer = 0 To DataGridView1.Rows.Count - 1
                    Dim rowNumber As Integer = i + 1
                    DataGridView1.Rows(i).HeaderCell.Value = rowNumber.ToString()
                Next
            End If
        End Sub

        ''' <summary>
        ''' Forwards to TryFetchPage. pageCount and recordCount come back through ByRef.
        ''' </summary>
        Public Function FetchPage(ByVal selectText As String, ByVal columns As String, ByVal primaryKey As String, ByVal sortType As BarStyle, ByVal pageIndex As Integer, ByVal pageSize As Integer, ByRef pageCount As Integer, ByRef recordCount As Integer, ByVal condition As String) As DataTable
            Return TryFetchPage(selectText, columns, primaryKey, sortType, pageIndex, pageSize, pageCount, recordCount, condition)
        End Function

        Public Function TryFetchPage(ByVal selectText As String, ByVal columns As String, ByVal primaryKey As String, ByVal sortType As BarStyle, ByVal pageIndex As Integer, ByVal pageSize As Integer, ByRef pageCount As Integer, ByRef recordCount As Integer, ByVal condition As String) As DataTable
            Dim table As DataTable
            Dim columnText As String
            ' Any failure, such as a null connection, bad SQL or a failed count, returns an empty
            ' DataTable. pageCount and recordCount keep whatever ExecutePagedQuery wrote before it
            ' failed.
            Try
                Dim tableSource As String = AppResources.GetString(6860) & selectText & AppResources.GetString(39004)
                columnText = columns
                ' The two orderings differ only in the resource appended after the primary key.
                If sortType = BarStyle.Ascending Then
                    table = ExecutePagedQuery(pageIndex, pageSize, primaryKey, columnText, tableSource, condition, AppResources.GetString(6860) & primaryKey & AppResources.GetString(39012), pageCount, recordCount)
                Else
                    table = ExecutePagedQuery(pageIndex, pageSize, primaryKey, columnText, tableSource, condition, AppResources.GetString(6860) & primaryKey & AppResources.GetString(39026), pageCount, recordCount)
                End If
            Catch ex As Exception
                table = New DataTable()
            End Try
            Return table
        End Function

        Public Function ExecutePagedQuery(ByVal pageIndex As Integer, ByVal pageSize As Integer, ByVal primaryKey As String, ByVal columns As String, ByVal tableSource As String, ByVal condition As String, ByVal orderBy As String, ByRef pageCount As Integer, ByRef recordCount As Integer) As DataTable
            ' Out-of-range input is normalized: a page index of 0 or less reads as 1, and a page
            ' size of 0 or less reads as 10.
            If pageIndex < 1 Then
                pageIndex = 1
            End If
            If pageSize < 1 Then
                pageSize = 10
            End If
            If String.IsNullOrEmpty(columns) Then
                columns = AppResources.GetString(39042)
            End If
            ' TryFetchPage always passes non-empty order text, so this fallback applies only to
            ' direct callers.
            If String.IsNullOrEmpty(orderBy) Then
                orderBy = primaryKey & AppResources.GetString(39012)
            End If

            Dim conn As MySqlConnection = _connection
            Dim fromText As String = String.Format(AppResources.GetString(39048), tableSource)
            Dim countCmd As New MySqlCommand(String.Format(AppResources.GetString(39084), fromText, condition), conn)
            ' CInt converts the scalar and throws for DBNull or for a value outside the Integer
            ' range.
            recordCount = CInt(countCmd.ExecuteScalar())

            ' Rounds the page count up: 25 records at size 10 give 25 Mod 10 = 5, so 2 + 1 = 3
            ' pages; 20 records give 2 pages and 0 records give 0.
            If recordCount Mod pageSize > 0 Then
                pageCount = recordCount \ pageSize + 1
            Else
                pageCount = recordCount \ pageSize
            End If

            Dim queryCmd As MySqlCommand
            If pageIndex = 1 Then
                Dim firstPageSql As String = String.Format(AppResources.GetString(39176), columns, fromText, condition, orderBy, pageSize)
                queryCmd = New MySqlCommand(firstPageSql, conn)
            ElseIf pageIndex > pageCount Then
                Dim lastPageSql As String = String.Format(AppResources.GetString(39274), columns, fromText, AppResources.GetString(39370), orderBy, pageSize)
                queryCmd = New MySqlCommand(lastPageSql, conn)
            Else
                ' For page 3 at size 10, endRow is 30 and startRow is 20. ApplyOffset makes the
                ' inner key query skip 20 rows and keep 10, and the outer query fetches those
                ' rows' columns. pageSize * pageIndex throws OverflowException beyond Integer
                ' range.
                Dim endRow As Integer = pageSize * pageIndex
                Dim startRow As Integer = endRow - pageSize
                Dim innerSql As String = ApplyOffset(String.Format(AppResources.GetString(39176), primaryKey, fromText, condition, orderBy, endRow), startRow)
                Dim pageSql As String = String.Format(AppResources.GetString(39392), columns, fromText, primaryKey, innerSql, orderBy)
                queryCmd = New MySqlCommand(pageSql, conn)
            End If

            ' Fill leaves an open connection open, so the connection stays open until
            ' OnLoadCompleted closes it.
            Dim adapter As New MySqlDataAdapter(queryCmd)
            Dim resultTable As New DataTable()
            adapter.Fill(resultTable)
            Return resultTable
        End Function

        ''' <summary>
        ''' The host hands over an open connection before each query; OnLoadCompleted closes it.
        ''' </summary>
        Public Sub SetConnection(ByVal connection As MySqlConnection)
            ' Only the reference is stored; the connection is not opened here.
            _connection = connection
        End Sub

        ''' <summary>
        ''' Loads the current page in the background behind the spinner. The page buttons call it
        ''' again on the connection the last load closed, so it is opened again first.
        ''' </summary>
        Public Sub RefreshData()
            ' SetConnection must have been called before this, or _connection is Nothing and this
            ' line throws.
            If _connection.State <> ConnectionState.Open Then _connection.Open()
            Panel5.Visible = True
            StartIndicator(ProgressIndicator1)
            ' InvokeInitialization returns BackgroundWorker2. RunWorkerAsync throws if the
            ' previous load has not completed yet.
            RunWorker(InvokeInitialization(Me))
        End Sub

        Friend Function GetWorker2() As BackgroundWorker
            Return BackgroundWorker2
        End Function

        ''' <summary>
        ''' One second after a load the spinner stops and its panel hides.
        ''' </summary>
        Private Sub OnRefreshTimerTick(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshTimer.Tick
            ' Disabling the timer first makes it fire once per load.
            RefreshTimer.Enabled = False
            StopIndicator(ProgressIndicator1)
            Panel5.Visible = False
        End Sub

        Private Sub OnFirstPageClick(ByVal sender As Object, ByVal e As EventArgs) Handles FirstPageButton.Click
            _pageIndex = 1
            RefreshData()
        End Sub

        Private Sub OnPreviousPageClick(ByVal sender As Object, ByVal e As EventArgs) Handles PreviousPageButton.Click, PreviousPageIcon.Click
            ' The buttons are disabled on page 1, which keeps the index from dropping to 0 here.
            ' ExecutePagedQuery would read a value below 1 as 1.
            _pageIndex -= 1
            RefreshData()
        End Sub

        Private Sub OnNextPageClick(ByVal sender As Object, ByVal e As EventArgs) Handles NextPageButton.Click, NextPageIcon.Click
            ' An index beyond _pageCount is served by ExecutePagedQuery's past-last-page branch.
            _pageIndex += 1
            RefreshData()
        End Sub

        Private Sub OnLastPageClick(ByVal sender As Object, ByVal e As EventArgs) Handles LastPageButton.Click
            ' With _pageCount 0 this sets the index to 0, which ExecutePagedQuery reads as page 1.
            _pageIndex = _pageCount
            RefreshData()
        End Sub

        ''' <summary>
        ''' Makes the query that ends in "LIMIT n" skip its first startRow rows and keep the rest up
        ''' to n: "LIMIT startRow, n - startRow". Text without a LIMIT is returned as it is.
        ''' </summary>
        Private Function ApplyOffset(ByVal sql As String, ByVal startRow As Integer) As String
            ' Searching an uppercase copy matches "limit " in any case, and taking the last
            ' occurrence skips any earlier ones in the text.
            Dim at As Integer = sql.ToUpperInvariant().LastIndexOf("LIMIT ")
            If at < 0 Then Return sql
            ' Val skips leading spaces and stops at the first non-numeric character, so "LIMIT 30"
            ' with startRow 20 gives 30 - 20 = 10 and becomes "LIMIT 20, 10".
            Dim rowCount As Integer = CInt(Val(sql.Substring(at + 6))) - startRow
            Return sql.Substring(0, at) & "LIMIT " & startRow & ", " & rowCount
        End Function

    End Class
End Namespace
