' Orders CustomGridRow objects by the text of one cell's Value, for any sort that takes a
' non-generic IComparer.
Namespace GridSorting
Class RowCellComparer
    Implements IComparer
    Private orderValue As ComponentModel.ListSortDirection
    Private colIndex As Integer
    Public Sub New(ByVal column As Integer, ByVal o As ComponentModel.ListSortDirection)
        colIndex = column
        orderValue = o
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim cell1 As Grid.CustomGridRow = DirectCast(x, Grid.CustomGridRow)
        Dim cell2 As Grid.CustomGridRow = DirectCast(y, Grid.CustomGridRow)
        ' Each cell Value becomes a string for a culture-aware String.Compare. The result is
        ' negated when descending, so ties stay 0 in both directions.
        Return String.Compare(cell1.Cells(colIndex).Value.ToString(), cell2.Cells(colIndex).Value.ToString()) * If(orderValue = ComponentModel.ListSortDirection.Ascending, 1, -1)
    End Function
End Class
End Namespace
