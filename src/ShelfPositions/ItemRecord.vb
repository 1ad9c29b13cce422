Namespace ShelfPositions
    ''' <summary>
    ''' A shelf position (sys_data_zhaopin). ColumnNames, PropertyNames and ColumnTypes are
    ''' index-aligned; index 0 is the key.
    ''' </summary>
    Friend Class ItemRecord
        Public Shared ColumnNames As String() = {"xuhao", "weizhi", "bianhao"}
        Public Shared PropertyNames As String() = {"XuHao", "WeiZhi", "BianHao"}
        Public Shared ColumnTypes As String() = {"int", "varchar", "varchar"}

        Public Property XuHao As Integer
        Public Property WeiZhi As String = ""
        Public Property BianHao As String = ""
    End Class
End Namespace
