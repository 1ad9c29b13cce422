Namespace Models
    ''' <summary>
    ''' A yhsq row (sign-up record). ColumnNames, PropertyNames and ColumnTypes are index-aligned;
    ''' index 0 is the key.
    ''' </summary>
    Friend Class UserAccount
        Public Shared ColumnNames As String() = {"id", "zdr", "zhanghao", "youxiang", "shibiema"}
        Public Shared PropertyNames As String() = {"XuHao", "ZhuCeRiQi", "ZhangHao", "YouXiang", "ShiBieMa"}
        Public Shared ColumnTypes As String() = {"int", "datetime", "varchar", "varchar", "varchar"}

        Public Property XuHao As Integer
        Public Property ZhuCeRiQi As Date
        Public Property ZhangHao As String = ""
        Public Property YouXiang As String = ""
        Public Property ShiBieMa As String = ""
    End Class
End Namespace
