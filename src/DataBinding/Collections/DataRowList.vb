' Holds one source row: the original row object given at construction, which Row returns, plus
' that row's column values, which AddRow appends in order and the default Item property reads back
' by position.
Namespace DataBinding.Collections
Friend Class DataRowList
    Inherits System.Collections.CollectionBase
    Private 父类对象
    Private 数据
    Public Sub New(ByVal 父类 As DataBinding.Sources.DataSourceResolver, ByVal 数据 As Object)
        父类对象 = 父类
        Me.数据 = 数据
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As Object
        Get
            Return List(index)
        End Get
    End Property
    Public ReadOnly Property Row() As Object
        Get
            Return 数据
        End Get
    End Property
    Public Function AddRow(ByVal 数据 As Object) As Integer
        Return List.Add(数据)
    End Function
End Class
End Namespace
