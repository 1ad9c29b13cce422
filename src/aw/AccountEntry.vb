Namespace aw
    ''' <summary>
    ''' An account row. The three Shared arrays are index-aligned: column name, property name and
    ''' column type; index 0 is the key.
    ''' </summary>
    Friend Class AccountEntry
        Public Shared ColumnNames As String() = {"xuhao", "zhuceriqi", "daoqiriqi", "zhanghao", "mima", "youxiang"}
        Public Shared PropertyNames As String() = {"XuHao", "ZhuCeRiQi", "DaoQiRiQi", "ZhangHao", "MiMa", "YouXiang"}
        Public Shared ColumnTypes As String() = {"int", "varchar", "varchar", "varchar", "varchar", "varchar"}

        Public Property XuHao As Integer
        Public Property ZhuCeRiQi As String = ""
        Public Property DaoQiRiQi As String = ""
        Public Property ZhangHao As String = ""
        Public Property MiMa As String = ""
        Public Property YouXiang As String = ""
    End Class
End Namespace
