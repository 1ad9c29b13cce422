' Flattens a bound data source into a table of column names and rows. The constructor stores the
' source and data member, then picks a builder by the source's runtime type. Each builder fills
' ColumnNames with names and Rows with one DataRowList per source row, holding its values in
' column order. SortRows reorders Rows afterward.
Namespace DataBinding.Sources
Friend Class DataSourceResolver
    Private 数据
    Private 特征
    Public ColumnNames
    Public Rows
    Public Sub New(ByVal 数据 As Object, ByVal 特征 As String)

        Me.数据 = 数据
        Me.特征 = 特征

        生成列表()
    End Sub
    Public ReadOnly Property DataMember() As String
        Get
            Return 特征
        End Get
    End Property
    Public ReadOnly Property DataSource() As Object
        Get
            Return 数据
        End Get
    End Property
    ''' <summary>
    ''' The three type checks are independent: if a source matches more than one, the later builder
    ''' replaces ColumnNames and Rows, and if none matches, both stay Nothing.
    ''' </summary>
    Private Sub 生成列表()
        If (TypeOf 数据 Is ComponentModel.IListSource) Then
            生成列表_DataSet()
        End If

        If (TypeOf 数据 Is IList) Then
            生成列表_IList()
        End If

        If (TypeOf 数据 Is GroupingGrids.GridControlHost) Then
            生成列表_DataGridView()
        End If
    End Sub
    Private Sub 生成列表_DataSet()
        Dim 表格 As DataTable

        ColumnNames = New ArrayList
        Rows = New ArrayList
        ' A DataTable is its own table; a DataSet gives the table named by the data member.
        表格 = If(TypeOf 数据 Is DataTable, CType(数据, DataTable), CType(数据, DataSet).Tables(CStr(特征)))

        For Each 列名 As DataColumn In 表格.Columns
            ColumnNames.Add(列名.ColumnName)
        Next

        For Each 独立数据 As DataRow In 表格.Rows
            Dim 新列表 As New DataBinding.Collections.DataRowList(Me, 独立数据)
            Dim i As Integer
            ' Values are read by column index, so slot i of each row list matches ColumnNames(i).
            For i = 0 To ColumnNames.Count - 1
                新列表.AddRow(独立数据.Item(i))
            Next
            Rows.Add(新列表)
        Next
    End Sub
    Private Sub 生成列表_DataGridView()
        Dim 表格视图 As GroupingGrids.GridControlHost
        Dim 列 As DataGridViewColumn
        Dim 行 As Grid.CustomGridRow

        ColumnNames = New ArrayList
        Rows = New ArrayList

        表格视图 = CType(数据, GroupingGrids.GridControlHost)

        For Each 列 In 表格视图.Columns
            ColumnNames.Add(列.Name)
        Next


        For Each 行 In 表格视图.Rows
            ' Rows that are Flagged or are the grid's new-row placeholder are left out, so Rows
            ' can hold fewer entries than the grid has rows.
            If Not 行.Flagged AndAlso Not 行.IsNewRow Then
                Dim 新列表 As New DataBinding.Collections.DataRowList(Me, 行)
                Dim i As Integer
                For i = 0 To ColumnNames.Count - 1
                    新列表.AddRow(行.Cells(i).Value)
                Next
                Rows.Add(新列表)
            End If
        Next
    End Sub
    Private Sub 生成列表_IList()
        ColumnNames = New ArrayList
        Rows = New ArrayList

        Dim 数据源_ As IList = CType(数据, IList)
        ' An empty list has no first item to take names from, so it gives no columns and no rows.
        If 数据源_.Count = 0 Then Return
        Dim 标志 As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.GetProperty
        ' Column names come from the first item's type only, and every item is then read through
        ' InvokeMember by these names, so each item needs public instance properties with the same
        ' names.
        Dim 属性列表 As Reflection.PropertyInfo() = 数据源_(0).GetType.GetProperties

        For Each input As Reflection.PropertyInfo In 属性列表
            ColumnNames.Add(input.Name)
        Next

        For Each 单个数据 As Object In 数据源_

            Dim 新列表 As New DataBinding.Collections.DataRowList(Me, 单个数据)
            Dim 指定属性

            For Each input As Reflection.PropertyInfo In 属性列表
                指定属性 = 单个数据.GetType.InvokeMember(input.Name, 标志, Nothing, 单个数据, Nothing)
                新列表.AddRow(指定属性)

            Next
            Rows.Add(新列表)

        Next
    End Sub
    ''' <summary>
    ''' Sorts Rows in place through a WrappedComparer built around comp; a builder must have run
    ''' first, because Rows is Nothing until then.
    ''' </summary>
    Public Sub SortRows(ByVal comp As IComparer)
        Rows.Sort(New App.Comparers.WrappedComparer(comp))
    End Sub
End Class
End Namespace
