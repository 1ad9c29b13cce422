Namespace Warehouse
    ''' <summary>
    ''' The count of one bill number's records in a date range.
    ''' </summary>
    Friend Class BillCount
        Public Property Quantity As Integer
    End Class
End Namespace
