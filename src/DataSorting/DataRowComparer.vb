' Orders DataRow objects by the text in one column, for any sort that takes a non-generic
' IComparer.
Namespace DataSorting
Class DataRowComparer
    Implements IComparer
    Private orderValue As ComponentModel.ListSortDirection
    Private colIndex As Integer
    Public Sub New(ByVal column As Integer, ByVal o As ComponentModel.ListSortDirection)
        colIndex = column
        orderValue = o
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim cell1 As DataRow = DirectCast(x, DataRow)
        Dim cell2 As DataRow = DirectCast(y, DataRow)
        ' Both values become strings for a culture-aware String.Compare. Descending multiplies by
        ' -1, so equal text still returns 0.
        Return String.Compare(cell1(colIndex).ToString(), cell2(colIndex).ToString()) * If(orderValue = ComponentModel.ListSortDirection.Ascending, 1, -1)
    End Function
End Class
End Namespace
