Namespace dy
    ''' <summary>
    ''' A shelf position (sys_data_zhaopin). oow (column names), oox (property names) and ooy
    ''' (column types) are index-aligned; index 0 is the key.
    ''' </summary>
    Friend Class ItemRecord
        Public Shared oow As String() = {"xuhao", "weizhi", "bianhao"}
        Public Shared oox As String() = {"XuHao", "WeiZhi", "BianHao"}
        Public Shared ooy As String() = {"int", "varchar", "varchar"}

        Public Property XuHao As Integer
        Public Property WeiZhi As String = ""
        Public Property BianHao As String = ""
    End Class
End Namespace
