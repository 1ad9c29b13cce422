' Reads and writes rows of the dingdan_main table with MySqlCommand objects and returns a
' DataTable, an Orders.OrderRecord or a Boolean success flag. The first group of methods takes the
' connection from Messages.AppConstants.DbConnection and spells out six columns by name or by
' position. The second group builds its SQL from Orders.OrderRecord.ColumnNames and ColumnTypes,
' and it moves values in and out through reflection on PropertyNames. Both date-range queries put
' two DateTimePicker values into the SQL text and pass the result to FillDataTable. Every reader
' is closed on each return path, which frees the connection for the next command.
Imports MySql.Data.MySqlClient

Namespace App.Data
    ''' <summary>
    ''' Static helpers over the dingdan_main table. Methods without a connection argument use the
    ''' shared one from Messages.AppConstants.DbConnection. The others run on the connection the caller
    ''' passes in, which must be a MySqlConnection.
    ''' </summary>
    Class DataAccessHelper
        ''' <summary>
        ''' 获取数据
        ''' </summary>
        ''' <param name="TimeStart">时间段——起始</param>
        ''' <param name="TimeEnd">时间段——终止</param>
        Public Shared Function LoadTableBetweenDates(ByVal TimeStart, ByVal TimeEnd) As DataTable
            Dim myConnection As MySqlConnection = Messages.AppConstants.DbConnection.GetMySqlConnection()
            ' TimeStart and TimeEnd must be DateTimePicker controls, or CType throws. Both bounds
            ' are inclusive. HH is the 24-hour clock, so a picker time of 3:05:09 PM is written as
            ' 15:05:09. Rows come back with the highest dingdanhao first.
            Dim selSQL As String = "select * from `dingdan_main` " & _
                                "where( tianjiariqi>='" & Format(CType(TimeStart, DateTimePicker).Value, "yyyy-MM-dd HH:mm:ss") & "' and tianjiariqi <= '" & Format(CType(TimeEnd, DateTimePicker).Value, "yyyy-MM-dd HH:mm:ss") & "')order by dingdanhao desc"  '及时读取
            ' The DataSet gives the filled table this name, and FillDataTable uses the same name
            ' to fetch it back.
            Dim tableName As String = "dingdan_main"
            Return FillDataTable(selSQL, tableName, myConnection)
        End Function

        ''' <summary>
        ''' 执行查询并填充数据表
        ''' </summary>
        ''' <param name="selectSQL">查询语句</param>
        ''' <param name="tableName">表名</param>
        ''' <param name="myConnection">数据库连接</param>
        Public Shared Function FillDataTable(ByVal selectSQL, ByVal tableName, ByVal myConnection) As DataTable
            Dim adapter As New MySqlDataAdapter
            Dim ds As New DataSet
            ' dt starts as a new empty table, so the Catch branch always has something to return.
            Dim dt As New DataTable
            Dim sql As String = CStr(selectSQL)
            ' The parameters are untyped Objects, so selectSQL and tableName are converted with
            ' CStr, and myConnection must really be a MySqlConnection for this CType to succeed.
            Dim com As New MySqlCommand(sql, CType(myConnection, MySqlConnection))
            Try
                adapter.SelectCommand = com
                ' Fill adds a table named tableName to ds, and the next line reads that table back
                ' by the same name.
                adapter.Fill(ds, CStr(tableName))
                dt = ds.Tables(CStr(tableName))
                Return dt
            Catch ex As Exception
                ' Any exception, including a bad cast or a failing query, ends here and returns
                ' the table with no columns and no rows. The caller gets no exception and no error
                ' details.
                Return dt
            End Try
        End Function

        ''' <summary>
        ''' 获取数据通过账号
        ''' </summary>
        ''' <param name="ZhangHao">账号</param>
        Public Shared Function ExistsRecord(ByVal ZhangHao) As Boolean
            Dim myConnection As MySqlConnection = Messages.AppConstants.DbConnection.GetMySqlConnection()
            ' select * is used only to test whether a row exists. A single matching row is enough,
            ' and no column values are read.
            Dim selSQL As String = "select * from dingdan_main where zhanghao = @zh"
            Dim com As New MySqlCommand(selSQL, myConnection)
            com.Parameters.AddWithValue("@zh", ZhangHao)
            ' The reader is closed on both branches before returning, because the connection
            ' cannot run another command while this reader is open.
            Dim RS As MySqlDataReader = com.ExecuteReader
            If Not RS.Read Then
                RS.Close()
                Return False
            Else
                RS.Close()
                Return True
            End If
        End Function

        ''' <summary>
        ''' 获取一条数据
        ''' </summary>
        ''' <param name="xuhao">行号</param>
        Public Shared Function ReadOrderRecord(ByVal xuhao) As Orders.OrderRecord
            ' If no row matches, this new OrderRecord is returned unfilled, so the caller never
            ' gets Nothing and must check the fields to spot a miss.
            Dim dingdan As New Orders.OrderRecord
            Dim myConnection As MySqlConnection = Messages.AppConstants.DbConnection.GetMySqlConnection()
            ' If several rows share the same xuhao, the one with the highest dingdanhao comes
            ' first, and only that row is read.
            Dim selSQL As String = "select * from `dingdan_main` " & _
                                "where( xuhao =@xuhao)order by dingdanhao desc"  '及时读取
            Dim com As New MySqlCommand(selSQL, myConnection)
            com.Parameters.AddWithValue("@xuhao", xuhao)
            Dim RS As MySqlDataReader = com.ExecuteReader
            If RS.Read Then
                ' The values are read by position from select *, so the table's first six columns
                ' must be in the order xuhao, tianjiariqi, dingdanhao, biaoming, zhanghao,
                ' dingdanzhuangtai. The insert below relies on the same order.
                dingdan.XuHao = RS.GetValue(0)
                dingdan.TianJiaRiQi = RS.GetValue(1)
                dingdan.DingDanHao = RS.GetValue(2)
                dingdan.BiaoMing = RS.GetValue(3)
                dingdan.ZhangHao = RS.GetValue(4)
                dingdan.DingDanZhuangTai = RS.GetValue(5)
                RS.Close()
                Return dingdan
            Else
                RS.Close()
                Return dingdan
            End If
        End Function

        ''' <summary>
        ''' 插入一个订单
        ''' </summary>
        ''' <param name="dingdan">订单表数据结构</param>
        Public Shared Function InsertRecord(ByVal dingdan) As Boolean
            ' There is no column list, so the six values fill the table's columns in order. That
            ' only works if the table has exactly these six columns in this order.
            Dim SQL As String = "insert into dingdan_main values(" _
                    & "@xuhao,@tianjia,@hao,@ms,@zh,@zhuangtai)"
            ' The array positions match the property assignments below: slot 0 is the key and slot
            ' 5 is the status.
            Dim parameters() As MySqlParameter = New MySqlParameter() {
                New MySqlParameter("@xuhao", MySqlDbType.Int32),
                New MySqlParameter("@tianjia", MySqlDbType.DateTime), New MySqlParameter("@hao", MySqlDbType.VarChar),
                New MySqlParameter("@ms", MySqlDbType.VarChar), New MySqlParameter("@zh", MySqlDbType.VarChar),
                New MySqlParameter("@zhuangtai", MySqlDbType.VarChar)}
            Dim myConnection As MySqlConnection = Messages.AppConstants.DbConnection.GetMySqlConnection()
            Dim com As New MySqlCommand(SQL, myConnection)
            If parameters IsNot Nothing Then
                com.Parameters.AddRange(parameters)
            End If
            ' dingdan is an untyped Object, so these property reads are late bound. The object
            ' passed in must have all six properties, or a MissingMemberException is thrown at run
            ' time.
            parameters(0).Value = dingdan.XuHao
            parameters(1).Value = dingdan.TianJiaRiQi
            parameters(2).Value = dingdan.DingDanHao
            parameters(3).Value = dingdan.BiaoMing
            parameters(4).Value = dingdan.ZhangHao
            parameters(5).Value = dingdan.DingDanZhuangTai
            ' ExecuteNonQuery returns the number of affected rows, so one inserted row gives 1 and
            ' True. A statement the server rejects throws a MySqlException instead of returning
            ' False.
            Dim i As Integer = com.ExecuteNonQuery
            If i > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' 更新订单表
        ''' </summary>
        ''' <param name="dingdan">订单表数据结构</param>
        Public Shared Function UpdateRecord(ByVal dingdan) As Boolean
            ' xuhao appears only in the WHERE clause, so this statement can never change a row's
            ' key. It rewrites the other five columns of the row whose xuhao equals dingdan.XuHao.
            Dim SQL As String = "update dingdan_main set tianjiariqi=@tianjia," & _
            "dingdanhao=@hao,biaoming=@ms,zhanghao=@zh,dingdanzhuangtai=@zhuangtai" _
             & " where xuhao = @xuhao"
            Dim parameters() As MySqlParameter = New MySqlParameter() {
                New MySqlParameter("@xuhao", MySqlDbType.Int32),
                New MySqlParameter("@tianjia", MySqlDbType.DateTime), New MySqlParameter("@hao", MySqlDbType.VarChar),
                New MySqlParameter("@ms", MySqlDbType.VarChar), New MySqlParameter("@zh", MySqlDbType.VarChar),
                New MySqlParameter("@zhuangtai", MySqlDbType.VarChar)}
            Dim myConnection As MySqlConnection = Messages.AppConstants.DbConnection.GetMySqlConnection()
            Dim com As New MySqlCommand(SQL, myConnection)
            If parameters IsNot Nothing Then
                com.Parameters.AddRange(parameters)
            End If
            parameters(0).Value = dingdan.XuHao
            parameters(1).Value = dingdan.TianJiaRiQi
            parameters(2).Value = dingdan.DingDanHao
            parameters(3).Value = dingdan.BiaoMing
            parameters(4).Value = dingdan.ZhangHao
            parameters(5).Value = dingdan.DingDanZhuangTai
            ' If no row has that xuhao, the count is 0 and the method returns False.
            Dim i As Integer = com.ExecuteNonQuery
            If i > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' 删除订单
        ''' </summary>
        ''' <param name="xuhao">行号</param>
        Public Shared Function DeleteRecord(ByVal xuhao) As Boolean
            Dim SQL As String = "delete from dingdan_main where xuhao=@xuhao"
            Dim myConnection As MySqlConnection = Messages.AppConstants.DbConnection.GetMySqlConnection()
            Dim com As New MySqlCommand(SQL, myConnection)
            com.Parameters.AddWithValue("@xuhao", xuhao)
            ' If no row has that xuhao, the count is 0 and the method returns False.
            Dim i As Integer = com.ExecuteNonQuery
            If i > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' 按时间段查询订单表的所有列
        ''' </summary>
        ''' <param name="TimeStart">时间段——起始</param>
        ''' <param name="TimeEnd">时间段——终止</param>
        ''' <param name="myConnection">数据库连接</param>
        Public Shared Function SearchTable(ByVal TimeStart, ByVal TimeEnd, ByVal myConnection) As DataTable
            Dim tableName As String = ""
            Dim selSQL As String = ""
            Dim columns As String = ""
            ' ColumnNames(0) is left out, so only ColumnNames(1) to ColumnNames(count) are selected.
            ' For example, if ColumnNames has six names, count is 5 and five columns are joined with
            ' commas.
            Dim count As Integer = Orders.OrderRecord.ColumnNames.Length - 1
            ' The last name gets no trailing comma. If ColumnNames has only one entry, count is 0,
            ' the loop does not run, columns stays empty, and FillDataTable gets a select with no
            ' column list.
            For i As Integer = 1 To count
                If i <> count Then
                    columns = columns & Orders.OrderRecord.ColumnNames(i) & ","
                Else
                    columns = columns & Orders.OrderRecord.ColumnNames(i)
                End If
            Next
            ' The range filter and the ordering match LoadTableBetweenDates. The differences are
            ' the explicit column list and that the query runs on the caller's connection.
            selSQL = "select " & columns & " from `dingdan_main` where( tianjiariqi>='" & Format(CType(TimeStart, DateTimePicker).Value, "yyyy-MM-dd HH:mm:ss") & "' and tianjiariqi <= '" & Format(CType(TimeEnd, DateTimePicker).Value, "yyyy-MM-dd HH:mm:ss") & "')order by dingdanhao desc"
            tableName = "dingdan_main"
            Return FillDataTable(selSQL, tableName, myConnection)
        End Function

        ''' <summary>
        ''' 在指定连接上查询订单是否存在
        ''' </summary>
        ''' <param name="xuhao">行号</param>
        ''' <param name="myConnection">数据库连接</param>
        Public Shared Function HasRecordOnConnection(ByVal xuhao, ByVal myConnection) As Boolean
            Dim selSQL As String = "select * from `dingdan_main` where xuhao = @xuhao"
            ' This works like ExistsRecord but matches on xuhao and uses the caller's connection,
            ' which CType requires to be a MySqlConnection.
            Dim com As New MySqlCommand(selSQL, CType(myConnection, MySqlConnection))
            com.Parameters.AddWithValue("@xuhao", xuhao)
            Dim RS As MySqlDataReader = com.ExecuteReader
            ' The reader is closed on both branches, so the caller's connection is free for its
            ' next command.
            If Not RS.Read Then
                RS.Close()
                Return False
            Else
                RS.Close()
                Return True
            End If
        End Function

        ''' <summary>
        ''' 在指定连接上读取一条订单
        ''' </summary>
        ''' <param name="xuhao">行号</param>
        ''' <param name="myConnection">数据库连接</param>
        Public Shared Function LoadObjectFromReader(ByVal xuhao, ByVal myConnection) As Orders.OrderRecord
            ' If no row matches, this record is returned with its default values.
            Dim dingdan As New Orders.OrderRecord
            Dim recordType As Type = GetType(Orders.OrderRecord)
            Dim columns As String = ""
            Dim count As Integer = Orders.OrderRecord.ColumnNames.Length - 1
            ' Unlike the other builders, this loop starts at 0, so every column in ColumnNames is
            ' selected.
            For i As Integer = 0 To count
                If i <> count Then
                    columns = columns & Orders.OrderRecord.ColumnNames(i) & ","
                Else
                    columns = columns & Orders.OrderRecord.ColumnNames(i)
                End If
            Next
            ' Listing the columns by name fixes their order, so reader ordinal j is ColumnNames(j)
            ' whatever order the table's columns are in.
            Dim selSQL As String = "select " & columns & " from `dingdan_main` where xuhao = @xuhao"
            Dim com As New MySqlCommand(selSQL, CType(myConnection, MySqlConnection))
            com.Parameters.AddWithValue("@xuhao", xuhao)
            Dim RS As MySqlDataReader = com.ExecuteReader
            If RS.Read Then
                ' Column j of the select list is ColumnNames(j), and its value goes to the property
                ' named PropertyNames(j). ColumnNames and PropertyNames must stay the same length
                ' and paired index for index. A name in PropertyNames with no matching property
                ' makes GetProperty return Nothing.
                For j As Integer = 0 To count
                    recordType.GetProperty(Orders.OrderRecord.PropertyNames(j)).SetValue(dingdan, RS.GetValue(j), Nothing)
                Next
                RS.Close()
                Return dingdan
            Else
                RS.Close()
                Return dingdan
            End If
        End Function

        ''' <summary>
        ''' 在指定连接上插入一个订单
        ''' </summary>
        ''' <param name="dingdan">订单表数据结构</param>
        ''' <param name="myConnection">数据库连接</param>
        Public Shared Function InsertObject(ByVal dingdan, ByVal myConnection) As Boolean
            ' columns and values are built in step, so each column name lines up with a parameter
            ' placeholder of the same name.
            Dim columns As String = ""
            Dim values As String = ""
            Dim count As Integer = Orders.OrderRecord.ColumnNames.Length - 1
            ' ColumnNames(0) is excluded from both the column list and the value list, so the
            ' database supplies that column.
            For i As Integer = 1 To count
                If i <> count Then
                    columns = columns & Orders.OrderRecord.ColumnNames(i) & ","
                    values = values & "@" & Orders.OrderRecord.ColumnNames(i) & ","
                Else
                    columns = columns & Orders.OrderRecord.ColumnNames(i)
                    values = values & "@" & Orders.OrderRecord.ColumnNames(i)
                End If
            Next
            ' For example, if ColumnNames holds a, b, c, the statement becomes insert into
            ' `dingdan_main` (b,c) values(@b,@c).
            Dim SQL As String = "insert into `dingdan_main` (" & columns & ") values(" & values & ")"
            ' count - 1 is the upper bound, giving count slots. Slot j - 1 holds ColumnNames(j).
            ' With six column names, count is 5 and there are slots 0 to 4.
            Dim parameters(count - 1) As MySqlParameter
            For j As Integer = 1 To count
                ' Each ColumnTypes(j) must be one of these five type names. Any other name leaves
                ' slot j - 1 as Nothing.
                If Orders.OrderRecord.ColumnTypes(j) = "datetime" Then
                    parameters(j - 1) = New MySqlParameter("@" & Orders.OrderRecord.ColumnNames(j), MySqlDbType.DateTime)
                ElseIf Orders.OrderRecord.ColumnTypes(j) = "varchar" Then
                    parameters(j - 1) = New MySqlParameter("@" & Orders.OrderRecord.ColumnNames(j), MySqlDbType.VarChar)
                ElseIf Orders.OrderRecord.ColumnTypes(j) = "int" Then
                    parameters(j - 1) = New MySqlParameter("@" & Orders.OrderRecord.ColumnNames(j), MySqlDbType.Int32)
                ElseIf Orders.OrderRecord.ColumnTypes(j) = "decimal" Then
                    parameters(j - 1) = New MySqlParameter("@" & Orders.OrderRecord.ColumnNames(j), MySqlDbType.Decimal)
                ElseIf Orders.OrderRecord.ColumnTypes(j) = "mediumblob" Then
                    parameters(j - 1) = New MySqlParameter("@" & Orders.OrderRecord.ColumnNames(j), MySqlDbType.MediumBlob)
                End If
            Next
            Dim com As New MySqlCommand(SQL, CType(myConnection, MySqlConnection))
            ' The array was just created, so this test always passes. AddRange registers the
            ' parameter objects themselves, and the Value assignments below therefore reach the
            ' command.
            If parameters IsNot Nothing Then
                com.Parameters.AddRange(parameters)
            End If
            ' Reflection reads each value by property name, so a record type with different
            ' property names still works as long as PropertyNames lists them.
            Dim recordType As Type = GetType(Orders.OrderRecord)
            For k As Integer = 1 To count
                ' The property named PropertyNames(k) fills the parameter for column ColumnNames(k),
                ' so the two arrays must be aligned.
                parameters(k - 1).Value = recordType.GetProperty(Orders.OrderRecord.PropertyNames(k)).GetValue(dingdan, Nothing)
            Next
            ' Returns True when the server reports at least one inserted row. A statement the
            ' server rejects throws instead.
            If com.ExecuteNonQuery > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' 在指定连接上更新一个订单
        ''' </summary>
        ''' <param name="dingdan">订单表数据结构</param>
        ''' <param name="xuhao">行号</param>
        ''' <param name="myConnection">数据库连接</param>
        Public Shared Function UpdateObject(ByVal dingdan, ByVal xuhao, ByVal myConnection) As Boolean
            Dim sets As String = ""
            Dim count As Integer = Orders.OrderRecord.ColumnNames.Length - 1
            ' For example, if ColumnNames holds a, b, c, sets becomes b=@b,c=@c. ColumnNames(0) is
            ' skipped, so it is never updated.
            For i As Integer = 1 To count
                If i <> count Then
                    sets = sets & Orders.OrderRecord.ColumnNames(i) & "=@" & Orders.OrderRecord.ColumnNames(i) & ","
                Else
                    sets = sets & Orders.OrderRecord.ColumnNames(i) & "=@" & Orders.OrderRecord.ColumnNames(i)
                End If
            Next
            ' The key uses the separate name @where_xuhao, so it cannot collide with an @column
            ' parameter built from ColumnNames.
            Dim SQL As String = "update `dingdan_main` set " & sets & " where xuhao = @where_xuhao"
            Dim parameters(count - 1) As MySqlParameter
            ' This is the same type mapping as in InsertObject. It gives the same result of a
            ' missing slot when a type name is not recognised.
            For j As Integer = 1 To count
                If Orders.OrderRecord.ColumnTypes(j) = "datetime" Then
                    parameters(j - 1) = New MySqlParameter("@" & Orders.OrderRecord.ColumnNames(j), MySqlDbType.DateTime)
                ElseIf Orders.OrderRecord.ColumnTypes(j) = "varchar" Then
                    parameters(j - 1) = New MySqlParameter("@" & Orders.OrderRecord.ColumnNames(j), MySqlDbType.VarChar)
                ElseIf Orders.OrderRecord.ColumnTypes(j) = "int" Then
                    parameters(j - 1) = New MySqlParameter("@" & Orders.OrderRecord.ColumnNames(j), MySqlDbType.Int32)
                ElseIf Orders.OrderRecord.ColumnTypes(j) = "decimal" Then
                    parameters(j - 1) = New MySqlParameter("@" & Orders.OrderRecord.ColumnNames(j), MySqlDbType.Decimal)
                ElseIf Orders.OrderRecord.ColumnTypes(j) = "mediumblob" Then
                    parameters(j - 1) = New MySqlParameter("@" & Orders.OrderRecord.ColumnNames(j), MySqlDbType.MediumBlob)
                End If
            Next
            Dim com As New MySqlCommand(SQL, CType(myConnection, MySqlConnection))
            If parameters IsNot Nothing Then
                com.Parameters.AddRange(parameters)
            End If
            ' This key parameter is added after the column parameters. MySQL named parameters are
            ' matched by name, not by position, so the order does not matter.
            com.Parameters.AddWithValue("@where_xuhao", xuhao)
            Dim recordType As Type = GetType(Orders.OrderRecord)
            ' Every column except ColumnNames(0) is written from the record. This includes
            ' properties the caller did not change, so the record should be fully loaded first,
            ' for example with LoadObjectFromReader.
            For k As Integer = 1 To count
                parameters(k - 1).Value = recordType.GetProperty(Orders.OrderRecord.PropertyNames(k)).GetValue(dingdan, Nothing)
            Next
            ' A count of 0 means no row had the key passed in xuhao, and the method returns False.
            ' The key comes from the argument, not from the record's own property.
            If com.ExecuteNonQuery > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' 在指定连接上删除订单
        ''' </summary>
        ''' <param name="xuhao">行号</param>
        ''' <param name="myConnection">数据库连接</param>
        Public Shared Function DeleteObject(ByVal xuhao, ByVal myConnection) As Boolean
            Dim SQL As String = "delete from `dingdan_main` where xuhao=@xuhao"
            ' This matches DeleteRecord except that it runs on the caller's connection, which must
            ' be a MySqlConnection.
            Dim com As New MySqlCommand(SQL, CType(myConnection, MySqlConnection))
            com.Parameters.AddWithValue("@xuhao", xuhao)
            ' Returns True if at least one row with that xuhao was removed, and False when nothing
            ' matched.
            If com.ExecuteNonQuery > 0 Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
End Namespace
