Imports System.ComponentModel

Public Class ReusablePartsTests
    Private Shared Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        ' Calls a protected On-method of Control by name, running its handlers synchronously
        ' without real input.
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, New Object() {e})
    End Sub

    Private Shared Function Column(ByVal resolver As DataBinding.Sources.DataSourceResolver, ByVal index As Integer) As String
        ' Rows is an ArrayList of DataRowList; one column's values are joined with commas, such as
        ' "a,b,c".
        Return String.Join(",", CType(resolver.Rows, ArrayList).Cast(Of DataBinding.Collections.DataRowList)().Select(Function(row) CStr(row(index))))
    End Function

    ' --- Grouping grid: sources, comparers, collapsed groups ---

    <Fact>
    Public Sub DataSetTableAndDataTableFlattenAndSortByColumn()
        Dim data As New DataSet()
        Dim table As DataTable = data.Tables.Add("parcels")
        table.Columns.Add("code")
        table.Columns.Add("kg")
        table.Rows.Add("b", "2")
        table.Rows.Add("a", "1")
        table.Rows.Add("c", "3")

        Dim fromSet As New DataBinding.Sources.DataSourceResolver(data, "parcels")
        Assert.Equal(New Object() {"code", "kg"}, CType(fromSet.ColumnNames, ArrayList).ToArray())
        fromSet.SortRows(New DataSorting.DataRowComparer(0, ListSortDirection.Ascending))
        Assert.Equal("a,b,c", Column(fromSet, 0))
        ' kg follows code after the sort, so whole rows move, not a single column.
        Assert.Equal("1,2,3", Column(fromSet, 1))
        fromSet.SortRows(New DataSorting.DataRowComparer(1, ListSortDirection.Descending))
        Assert.Equal("c,b,a", Column(fromSet, 0))

        Dim fromTable As New DataBinding.Sources.DataSourceResolver(table, "")
        ' Still insertion order b,a,c after fromSet was sorted, so SortRows reorders the
        ' resolver's own row list and not the DataTable.
        Assert.Equal("b,a,c", Column(fromTable, 0))
    End Sub

    <Fact>
    Public Sub ListFlattensThroughItsPropertiesAndSortsTextAsNumberValueAsText()
        Dim items As New List(Of Models.SortableItem) From {
            New Models.SortableItem("10", "b"), New Models.SortableItem("9", "c"), New Models.SortableItem("100", "a")}
        Dim resolver As New DataBinding.Sources.DataSourceResolver(items, "")
        Assert.Equal(New Object() {"Text", "Value"}, CType(resolver.ColumnNames, ArrayList).ToArray())
        resolver.SortRows(New Sorting.SortComparer(1, ListSortDirection.Ascending))
        Assert.Equal("a,b,c", Column(resolver, 1))
        resolver.SortRows(New Sorting.SortComparer(0, ListSortDirection.Descending))
        ' Compared as numbers; as text, descending order would be 9,100,10.
        Assert.Equal("100,10,9", Column(resolver, 0))

        ' An empty list is expected to give empty column and row lists rather than throw.
        Dim empty As New DataBinding.Sources.DataSourceResolver(New List(Of Models.SortableItem)(), "")
        Assert.Empty(CType(empty.ColumnNames, ArrayList))
        Assert.Empty(CType(empty.Rows, ArrayList))
    End Sub

    Private Shared Function GroupedGrid(ByVal group As App.Grid.SortableEntry) As GroupingGrids.GridControlHost
        Dim grid As New GroupingGrids.GridControlHost()
        grid.Columns.Add("code", "code")
        ' One header row for the group, then three member rows b,a,c sharing the same group
        ' object, four rows in all.
        Dim header As New Grid.CustomGridRow(group, True)
        header.CreateCells(grid, "group")
        grid.Rows.Add(header)
        For Each code As String In {"b", "a", "c"}
            Dim row As New Grid.CustomGridRow(group)
            row.CreateCells(grid, code)
            grid.Rows.Add(row)
        Next
        Return grid
    End Function

    <Fact>
    Public Sub GridFlattensItsRowsButNotGroupRowsAndSortsByCell()
        Using grid As GroupingGrids.GridControlHost = GroupedGrid(New App.Grid.SortableEntry())
            Dim resolver As New DataBinding.Sources.DataSourceResolver(grid, "")
            ' Only three values although the grid holds four rows: the header row "group" is left
            ' out.
            Assert.Equal("b,a,c", Column(resolver, 0))
            resolver.SortRows(New GridSorting.RowCellComparer(0, ListSortDirection.Descending))
            Assert.Equal("c,b,a", Column(resolver, 0))
            resolver.SortRows(New GridSorting.RowCellComparer(0, ListSortDirection.Ascending))
            Assert.Equal("a,b,c", Column(resolver, 0))
        End Using
    End Sub

    <Fact>
    Public Sub CollapsedGroupHidesItsRowsButNotItsHeader()
        Dim group As New App.Grid.Sorting.UpperCaseEntry()
        group.Value = "parcel"
        ' "parcel" is kept as "P", and "pallet", starting with the same letter, compares equal.
        Assert.Equal("P", group.Value)
        Assert.Equal(0, group.CompareTo("pallet"))
        Using form As New Form(), grid As GroupingGrids.GridControlHost = GroupedGrid(group)
            form.Controls.Add(grid)
            form.Show()
            ' The grid asks each row for its state, so that is what a collapsed group changes.
            Dim shown As Func(Of Boolean()) = Function() grid.Rows.Cast(Of DataGridViewRow)().Take(4).Select(
                Function(row) (row.GetState(row.Index) And DataGridViewElementStates.Visible) <> 0).ToArray()
            Assert.Equal({True, True, True, True}, shown())
            ' True collapses the group: the header stays visible and its three member rows are
            ' hidden; False shows them again.
            group.SetIsActive(True)
            Assert.Equal({True, False, False, False}, shown())
            group.SetIsActive(False)
            Assert.Equal({True, True, True, True}, shown())
        End Using
    End Sub

    <Fact>
    Public Sub ClonedEntriesKeepTheirOccurrenceCount()
        Dim column As New DataGridViewTextBoxColumn() With {.HeaderText = "code"}
        ' Runs for the base entry and the subclass, so each type's Clone must carry the occurrence
        ' count.
        For Each entry As App.Grid.SortableEntry In {New App.Grid.SortableEntry(), New App.Grid.Sorting.UpperCaseEntry()}
            entry.SetColumn(column)
            entry.Value = "parcel"
            entry.SetOccurrence(5)
            Dim copy As App.Grid.SortableEntry = DirectCast(entry.Clone(), App.Grid.SortableEntry)
            Assert.Equal(5, copy.GetOccurrence())
            Assert.Equal(entry.Text, copy.Text)
        Next
    End Sub

    ' --- SQL Server helper (Mono has no OleDb: its OleDbConnection constructor throws) ---

    <Fact>
    Public Sub SqlServerOpenReportsFailureWhereNoServerIsThere()
        Dim sqlServer As New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.sqlserver)
        ' With no server there, TryOpen is expected to return False rather than throw, and to
        ' leave no connection.
        Assert.False(sqlServer.TryOpen())
        Assert.False(sqlServer.IsConnected())
    End Sub

    ' --- Tool-strip palette ---

    <Fact>
    Public Sub ToolStripGradientIsSampledFromTheTopOfItsBounds()
        ' The bounds start at y=100; the first color stop must be near black and the third near
        ' white, checked by thresholds rather than exact values.
        Using brush = ToolStripPalette.ToolStripGradients.CreateGradientBrush(New Rectangle(0, 100, 10, 30), Color.Black, Color.White)
            Dim colors As Color() = brush.InterpolationColors.Colors
            Assert.True(colors(0).R < 30, colors(0).ToString())
            Assert.True(colors(2).R > 200, colors(2).ToString())
        End Using
    End Sub

    ' --- Hover controls and text boxes ---

    <Fact>
    Public Sub MovableLabelMovesAndResizesWithTheMouse()
        Using form As New Form(), label As New ResizableLabels.MovableLabel()
            form.Controls.Add(label)
            label.Location = New Point(20, 20)
            Raise(label, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 50, 10, 0))
            Raise(label, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 60, 15, 0))
            Raise(label, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 60, 15, 0))
            ' Down at (50,10) and up at (60,15) move the label by (10,5), from (20,20) to (30,25);
            ' its size stays 130 by 25.
            Assert.Equal(New Point(30, 25), label.Location)
            Assert.Equal(New Size(130, 25), label.Size)

            ' The bottom-right corner turns the drag into a resize.
            Raise(label, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 128, 22, 0))
            Assert.Equal(ResizableLabels.DragState.BottomRight, label.GetMode())
            Raise(label, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 128, 22, 0))
            Raise(label, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 138, 27, 0))
            ' The same (10,5) drag now grows the size to 140 by 30 and leaves the location at
            ' (30,25).
            Assert.Equal(New Size(140, 30), label.Size)
            Assert.Equal(New Point(30, 25), label.Location)
        End Using
    End Sub

    <Fact>
    Public Sub NumberTextBoxesTakeDigitsAndRefuseLetters()
        For Each kind As TextBoxControls.TextDataType In {TextBoxControls.TextDataType.数字_小数, TextBoxControls.TextDataType.数字_整数}
            Using box As New TextBoxControls.CustomTextBox()
                box.DataType = kind
                Dim letter As New KeyPressEventArgs("x"c)
                Dim digit As New KeyPressEventArgs("7"c)
                Raise(box, "OnKeyPress", letter)
                Raise(box, "OnKeyPress", digit)
                ' Handled set to True means the letter is refused; the digit passes with Handled
                ' False.
                Assert.True(letter.Handled, kind.ToString())
                Assert.False(digit.Handled, kind.ToString())
            End Using
        Next
    End Sub

    <Fact>
    Public Sub TypedInputIsReadOnceFocusLeavesWithOrWithoutHints()
        Using box As New TextBoxControls.CustomTextBox(), view As New Controls.MainView()
            Raise(box, "OnGotFocus", EventArgs.Empty)
            box.Text = "SF1234"
            Raise(box, "OnLostFocus", EventArgs.Empty)
            Assert.Equal("SF1234", box.ComputeDisplayText())

            ' MainView's box shows hints: focus clears the hint, and the typed text is what it reads.
            Raise(view.MyTextBox1, "OnGotFocus", EventArgs.Empty)
            view.MyTextBox1.Text = "YT5678"
            Raise(view.MyTextBox1, "OnLostFocus", EventArgs.Empty)
            Assert.Equal("YT5678", view.MainText)
        End Using
    End Sub

    <Fact>
    Public Sub TextSetByCodeIsReadAndKeptWhenTheBoxGetsFocus()
        Using view As New Controls.MainView()
            ' Text set by code and focus in and out without typing must not be taken for a hint; a
            ' later focus keeps ZT9012 instead of clearing it.
            view.FieldText = "waybill"
            Raise(view.MyTextBox1, "OnGotFocus", EventArgs.Empty)
            Raise(view.MyTextBox1, "OnLostFocus", EventArgs.Empty)
            view.MainText = "ZT9012"
            Assert.Equal("ZT9012", view.MainText)
            Raise(view.MyTextBox1, "OnGotFocus", EventArgs.Empty)
            Assert.Equal("ZT9012", view.MyTextBox1.Text)
        End Using
    End Sub
End Class
