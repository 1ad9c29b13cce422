' Orders SortableItem objects for a non-generic sort. Column 1 compares the Value strings. Any
' other column converts Text to Double and compares the numbers. The direction, fixed at
' construction, sets the sign of the result.
Namespace Sorting
Class SortComparer
    Implements System.Collections.IComparer

    Private sortColumn As Integer

    Private sortOrder As System.ComponentModel.ListSortDirection

    Public Sub New(ByVal col As Integer, ByVal dir As System.ComponentModel.ListSortDirection)
        sortColumn = col
        sortOrder = dir
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        ' CType throws InvalidCastException if either argument is not a SortableItem.
        Dim r1 As Models.SortableItem = CType(x, Models.SortableItem)
        Dim r2 As Models.SortableItem = CType(y, Models.SortableItem)
        Dim column As Integer = sortColumn
        Dim ret As Integer
        If column = 1 Then
            ret = CompareString(r1.Value, r2.Value)
        Else
            ' Numeric comparison orders "10" after "9", whereas a string comparison would not;
            ' non-numeric Text makes CDbl throw InvalidCastException.
            ret = CompareNumber(CDbl(r1.Text), CDbl(r2.Text))
        End If
        Return ret
    End Function

    Private Function CompareString(ByVal str1 As String, ByVal str2 As String) As Integer
        ' Descending multiplies by -1, so "b" against "a" becomes negative and "b" sorts first.
        Return String.Compare(str1, str2) * (CType(If(Me.sortOrder = System.ComponentModel.ListSortDirection.Ascending, 1, -1), Integer))
    End Function

    Private Function CompareDate(ByVal dateTime1 As DateTime, ByVal dateTime2 As DateTime) As Integer
        If Date.Compare(dateTime1, dateTime2) > 0 Then
            Return If(Me.sortOrder = System.ComponentModel.ListSortDirection.Ascending, 1, -1)
        ElseIf Date.Compare(dateTime1, dateTime2) < 0 Then
            Return If(Me.sortOrder = System.ComponentModel.ListSortDirection.Ascending, -1, 1)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Returns exactly 1, -1 or 0, and descending swaps the signs: 3 against 5 gives -1 ascending
    ''' and 1 descending. NaN is neither greater nor less, so it yields 0.
    ''' </summary>
    Private Function CompareNumber(ByVal number1 As Double, ByVal number2 As Double) As Integer
        If number1 > number2 Then
            Return If(Me.sortOrder = System.ComponentModel.ListSortDirection.Ascending, 1, -1)
        ElseIf number1 < number2 Then
            Return If(Me.sortOrder = System.ComponentModel.ListSortDirection.Ascending, -1, 1)
        End If
        Return 0
    End Function

End Class
End Namespace
