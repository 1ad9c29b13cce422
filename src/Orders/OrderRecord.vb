Namespace Orders
    ''' <summary>
    ''' A dingdan_main row. ColumnNames, PropertyNames and ColumnTypes are index-aligned in the
    ''' table's column order; index 0 is the key.
    ''' </summary>
    Friend Class OrderRecord
        Public Shared ColumnNames As String() = {"xuhao", "tianjiariqi", "dingdanhao", "biaoming", "zhanghao", "dingdanzhuangtai"}
        Public Shared PropertyNames As String() = {"XuHao", "TianJiaRiQi", "DingDanHao", "BiaoMing", "ZhangHao", "DingDanZhuangTai"}
        Public Shared ColumnTypes As String() = {"int", "datetime", "varchar", "varchar", "varchar", "varchar"}

        Public Property XuHao As Integer
        Public Property TianJiaRiQi As Date
        Public Property DingDanHao As String = ""
        Public Property BiaoMing As String = ""
        Public Property ZhangHao As String = ""
        Public Property DingDanZhuangTai As String = ""
    End Class
End Namespace
