Namespace SalesData
    ''' <summary>
    ''' An operator. Struc (column names), Field (property names) and FieldType (column types) are
    ''' index-aligned; index 0 is the key.
    ''' </summary>
    Friend Class OperatorRecord
        Public Shared Struc As String() = {"xuhao", "yewuyuanxingming", "yewuyuangonghao"}
        Public Shared Field As String() = {"XuHao", "YeWuYuanXingMing", "YeWuYuanGongHao"}
        Public Shared FieldType As String() = {"int", "varchar", "varchar"}

        Public Property XuHao As Integer
        Public Property YeWuYuanXingMing As String = ""
        Public Property YeWuYuanGongHao As String = ""
    End Class
End Namespace
