' Reads and writes rows of the sys_data_zhaopin MySQL table through shared functions in a single
' stateless class. One group of functions works on the program's shared connection from
' Messages.AppConstants.DbConnection.GetMySqlConnection and names its columns directly. The other
' group takes the connection from the caller and builds its SQL from the parallel
' ItemRecord.ColumnNames, PropertyNames and ColumnTypes arrays. That group uses reflection to copy
' values between reader columns or command parameters and ItemRecord properties. Each reader is
' closed before its function returns, and the two DataTable queries both load through
' FillTableByCommand.
Namespace ShelfPositions
Class DbQueryHelper
    ''' <summary>
    ''' Returns every column of the rows whose pubdate falls between the dates held by two
    ''' DateTimePicker controls. Both arguments are passed as Object and cast inside, so any other
    ''' type fails at the cast.
    ''' </summary>
    Public Shared Function GetRecordsByDateRange(ByVal Kaishi As Object, ByVal Jieshu As Object) As DataTable
        Dim DTb As DataTable
        Dim TableName As String
        Dim Sql As String
        Dim SqlConn As MySql.Data.MySqlClient.MySqlConnection

        SqlConn = Messages.AppConstants.DbConnection.GetMySqlConnection()

        ' Only the date part of each picker is kept, formatted as yyyy-MM-dd, and both bounds are
        ' inclusive. The dates are written into the SQL text, not bound as parameters.
        Sql = "SELECT * FROM sys_data_zhaopin where pubdate >= '" & Format(CType(Kaishi, DateTimePicker).Value, "yyyy-MM-dd") & "' And pubdate <= '" & Format(CType(Jieshu, DateTimePicker).Value, "yyyy-MM-dd") & "';"
        TableName = "sys_data_zhaopin"
        ' The result comes from FillTableByCommand, so a failing query yields an empty table and
        ' no exception.
        DTb = FillTableByCommand(Sql, TableName, SqlConn)
        Return DTb
    End Function

    ''' <summary>
    ''' Runs a select text on the given connection and returns the table that the adapter fills
    ''' under TableName. SqlCmd and SqlConn arrive as Object and are converted here, so SqlConn must
    ''' be a MySqlConnection.
    ''' </summary>
    Public Shared Function FillTableByCommand(ByVal SqlCmd As Object, ByVal TableName As Object, ByVal SqlConn As Object) As DataTable
        Dim DA As MySql.Data.MySqlClient.MySqlDataAdapter
        Dim DS As DataSet
        Dim DTb As DataTable

        Dim Sql As String
        Dim SqlCMD1 As MySql.Data.MySqlClient.MySqlCommand

        DA = New MySql.Data.MySqlClient.MySqlDataAdapter
        DS = New DataSet
        DTb = New DataTable
        Sql = CStr(SqlCmd)
        SqlCMD1 = New MySql.Data.MySqlClient.MySqlCommand(Sql, CType(SqlConn, MySql.Data.MySqlClient.MySqlConnection))

        Try
            DA.SelectCommand = SqlCMD1
            '分页显示需要增加Startindex  MaxRecords
            DA.Fill(DS, CStr(TableName))
            ' DA.Fill creates the table inside DS under the name given. The table is then read
            ' back by that same name, so TableName must match the one passed to Fill.
            DTb = DS.Tables(CStr(TableName))
            Return DTb
        Catch ex As Exception
            ' On any exception this returns the DataTable created before the Try, which has no
            ' columns and no rows. The caller is not told that the query failed.
            Return DTb
        End Try
    End Function

    ''' <summary>
    ''' Reports on the program's shared connection, which stays open, whether any row has this key.
    ''' The reader is closed in both branches because the connection cannot run another command while
    ''' a reader is open.
    ''' </summary>
    Public Shared Function RecordExists(ByVal BianHao As Object) As Boolean
        Dim SqlConn As MySql.Data.MySqlClient.MySqlConnection
        Dim Sql As String
        Dim SqlCmd As MySql.Data.MySqlClient.MySqlCommand
        Dim SqlReader As MySql.Data.MySqlClient.MySqlDataReader
        Dim IsReadSth As Boolean

        SqlConn = Messages.AppConstants.DbConnection.GetMySqlConnection()
        Sql = "select * from sys_data_zhaopin where bianhao=@Key;"
        SqlCmd = New MySql.Data.MySqlClient.MySqlCommand(Sql, SqlConn)
        SqlCmd.Parameters.AddWithValue("@Key", CStr(BianHao))
        SqlReader = SqlCmd.ExecuteReader

        IsReadSth = SqlReader.Read()
        If IsReadSth Then
            SqlReader.Close()
            Return True
        Else
            SqlReader.Close()
            Return False
        End If
    End Function

    ''' <summary>
    ''' Loads one record by bianhao from the shared connection. It fills only XuHao, WeiZhi and
    ''' BianHao.
    ''' </summary>
    Public Shared Function LoadItemRecord(ByVal BianHao As Object) As ItemRecord
        Dim infSr As ItemRecord
        Dim SqlConn As MySql.Data.MySqlClient.MySqlConnection
        Dim Sql As String
        Dim SqlCmd1 As MySql.Data.MySqlClient.MySqlCommand
        Dim SqlReader As MySql.Data.MySqlClient.MySqlDataReader
        Dim IsReadSth As Boolean

        infSr = New ItemRecord
        SqlConn = Messages.AppConstants.DbConnection.GetMySqlConnection()
        Sql = "select * from sys_data_zhaopin where bianhao=@Key;"
        SqlCmd1 = New MySql.Data.MySqlClient.MySqlCommand(Sql, SqlConn)
        SqlCmd1.Parameters.AddWithValue("@Key", CStr(BianHao))
        SqlReader = SqlCmd1.ExecuteReader

        IsReadSth = SqlReader.Read()
        If IsReadSth Then
            ' The columns are read by position from select *, so the table's first three columns
            ' must be xuhao, weizhi and bianhao, in that order and with those types. If several
            ' rows share the key, only the first one read is used.
            infSr.XuHao = CInt(SqlReader.GetValue(0))
            infSr.WeiZhi = CStr(SqlReader.GetValue(1))
            infSr.BianHao = CStr(SqlReader.GetValue(2))
            SqlReader.Close()
            Return infSr
        Else
            SqlReader.Close()
            ' When no row matches, the caller gets a new ItemRecord with its default property
            ' values, not Nothing, so a miss looks like an empty record.
            Return infSr
        End If
    End Function

    ''' <summary>
    ''' Inserts only XuHao, WeiZhi and BianHao on the shared connection. infSr must be an
    ''' ItemRecord, or the casts below throw.
    ''' </summary>
    Public Shared Function InsertRecord(ByVal infSr As Object) As Boolean
        Dim Sql As String
        Dim RecparamInfo As MySql.Data.MySqlClient.MySqlParameter()
        Dim SqlConn As MySql.Data.MySqlClient.MySqlConnection
        Dim SqlCmd As MySql.Data.MySqlClient.MySqlCommand

        Sql = "insert into sys_data_zhaopin (XuHao,WeiZhi,BianHao) values(@XuHao,@WeiZhi,@BianHao);"

        ' All three parameters are typed VarChar, including @XuHao, so the number is sent as text
        ' and left to MySQL to convert for that column.
        RecparamInfo = New MySql.Data.MySqlClient.MySqlParameter() {
        New MySql.Data.MySqlClient.MySqlParameter("@XuHao", MySql.Data.MySqlClient.MySqlDbType.VarChar),
        New MySql.Data.MySqlClient.MySqlParameter("@WeiZhi", MySql.Data.MySqlClient.MySqlDbType.VarChar),
        New MySql.Data.MySqlClient.MySqlParameter("@BianHao", MySql.Data.MySqlClient.MySqlDbType.VarChar)}

        SqlConn = Messages.AppConstants.DbConnection.GetMySqlConnection()
        SqlCmd = New MySql.Data.MySqlClient.MySqlCommand(Sql, SqlConn)

        If RecparamInfo IsNot Nothing Then
            SqlCmd.Parameters.AddRange(RecparamInfo)
        End If

        ' The values are set after AddRange. This works because the collection holds these same
        ' parameter objects, so the values are in place when the command executes.
        RecparamInfo(0).Value = CType(infSr, ItemRecord).XuHao
        RecparamInfo(1).Value = CType(infSr, ItemRecord).WeiZhi
        RecparamInfo(2).Value = CType(infSr, ItemRecord).BianHao

        ' ExecuteNonQuery returns the affected row count. Any count above zero is reported as
        ' success.
        If SqlCmd.ExecuteNonQuery > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Changes only weizhi on the rows whose bianhao equals infSr.BianHao, using the shared
    ''' connection. No other field is written.
    ''' </summary>
    Public Shared Function UpdateRecord(ByVal infSr As Object) As Boolean
        Dim Sql As String
        Dim UpdateparamInfo As MySql.Data.MySqlClient.MySqlParameter()
        Dim SqlConn As MySql.Data.MySqlClient.MySqlConnection
        Dim SqlCmd As MySql.Data.MySqlClient.MySqlCommand

        Sql = "Update sys_data_zhaopin set weizhi =@WeiZhi where bianhao =@BianHao;"

        UpdateparamInfo = New MySql.Data.MySqlClient.MySqlParameter() {
        New MySql.Data.MySqlClient.MySqlParameter("@WeiZhi", MySql.Data.MySqlClient.MySqlDbType.VarChar),
        New MySql.Data.MySqlClient.MySqlParameter("@BianHao", MySql.Data.MySqlClient.MySqlDbType.VarChar)}

        SqlConn = Messages.AppConstants.DbConnection.GetMySqlConnection()
        SqlCmd = New MySql.Data.MySqlClient.MySqlCommand(Sql, SqlConn)

        If UpdateparamInfo IsNot Nothing Then
            SqlCmd.Parameters.AddRange(UpdateparamInfo)
        End If

        UpdateparamInfo(0).Value = CType(infSr, ItemRecord).WeiZhi
        UpdateparamInfo(1).Value = CType(infSr, ItemRecord).BianHao

        If SqlCmd.ExecuteNonQuery > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Deletes on the shared connection. A key that matches several rows removes all of them, and
    ''' True only means at least one row was deleted.
    ''' </summary>
    Public Shared Function DeleteRecord(ByVal BianHao As Object) As Boolean
        Dim Sql As String
        Dim SqlConn As MySql.Data.MySqlClient.MySqlConnection
        Dim SqlCmd As MySql.Data.MySqlClient.MySqlCommand

        Sql = "delete from sys_data_zhaopin where bianhao=@Key;"
        SqlConn = Messages.AppConstants.DbConnection.GetMySqlConnection()
        SqlCmd = New MySql.Data.MySqlClient.MySqlCommand(Sql, SqlConn)
        SqlCmd.Parameters.AddWithValue("@Key", CStr(BianHao))

        If SqlCmd.ExecuteNonQuery > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Fills ContentListName with the weizhi value of every row on the caller's connection, in the
    ''' order the reader returns them. It returns True only if there was at least one row.
    ''' </summary>
    Public Shared Function ReadColumnsInto(ByRef ContentListName() As String, ByVal SqlConn As Object) As Boolean
        Dim Sql As String
        Dim SqlCmd As MySql.Data.MySqlClient.MySqlCommand
        Dim SqlReader As MySql.Data.MySqlClient.MySqlDataReader
        Dim XuHao As Long

        Sql = "select weizhi from sys_data_zhaopin;"
        SqlCmd = New MySql.Data.MySqlClient.MySqlCommand(Sql, CType(SqlConn, MySql.Data.MySqlClient.MySqlConnection))
        SqlReader = SqlCmd.ExecuteReader

        XuHao = -1
        ' The array is reset to one empty slot before reading. With no rows the caller therefore
        ' gets a one-element array holding Nothing, together with False.
        ReDim ContentListName(0)

        If SqlReader.HasRows Then
            While SqlReader.Read()
                XuHao = XuHao + 1
                ' The array grows by one slot for each row. XuHao starts at -1, so three rows give
                ' indices 0, 1 and 2, and the first row overwrites the slot made at reset.
                ReDim Preserve ContentListName(XuHao)

                ' CStr is applied to the raw column value, so a NULL weizhi arrives as DBNull and
                ' fails this conversion.
                ContentListName(XuHao) = CStr(SqlReader.GetValue(0))
            End While
            SqlReader.Close()
            Return True
        Else
            SqlReader.Close()
            Return False
        End If
    End Function

    ''' <summary>
    ''' Starts at index 1, so the column at ColumnNames(0) is left out of the select list.
    ''' </summary>
    Public Shared Function BuildFilteredTable(ByVal SqlConn As Object) As DataTable
        Dim DTb As DataTable
        Dim TableName As String
        Dim Sql As String
        Dim Fields As String
        Dim LastIndex As Integer
        Dim jj As Integer

        TableName = ""
        Sql = ""
        Fields = ""
        ' ColumnNames, PropertyNames and ColumnTypes are parallel arrays. The entry at one index
        ' gives the column name, the property name and the type name of a single field.
        LastIndex = ItemRecord.ColumnNames.Length - 1

        For jj = 1 To LastIndex
            ' A comma follows every name except the last. With ColumnNames holding four names, this
            ' joins indices 1 to 3 as "b,c,d".
            If jj <> LastIndex Then
                Fields = Fields & ItemRecord.ColumnNames(jj) & ","
            Else
                Fields = Fields & ItemRecord.ColumnNames(jj)
            End If
        Next

        ' The select lists only the joined columns, so the returned table has no column for
        ' ColumnNames(0). It is loaded through FillTableByCommand, so a failure yields an empty
        ' table.
        Sql = "select " & Fields & " from sys_data_zhaopin;"
        TableName = "sys_data_zhaopin"
        DTb = FillTableByCommand(Sql, TableName, SqlConn)
        Return DTb
    End Function

    ''' <summary>
    ''' Performs the same bianhao lookup as RecordExists, but on the connection the caller supplies.
    ''' </summary>
    Public Shared Function ExistsInDatabase(ByVal BianHao As Object, ByVal SqlConn As Object) As Boolean
        Dim Sql As String
        Dim SqlCmd As MySql.Data.MySqlClient.MySqlCommand
        Dim SqlReader As MySql.Data.MySqlClient.MySqlDataReader
        Dim IsReadSth As Boolean

        Sql = "select * from sys_data_zhaopin where bianhao=@Key;"
        SqlCmd = New MySql.Data.MySqlClient.MySqlCommand(Sql, CType(SqlConn, MySql.Data.MySqlClient.MySqlConnection))
        SqlCmd.Parameters.AddWithValue("@Key", CStr(BianHao))
        SqlReader = SqlCmd.ExecuteReader

        IsReadSth = SqlReader.Read()
        If IsReadSth Then
            SqlReader.Close()
            Return True
        Else
            SqlReader.Close()
            Return False
        End If
    End Function

    ''' <summary>
    ''' Unlike the insert and update builders, this select includes index 0, so the reader position
    ''' kk matches ColumnNames(kk) and PropertyNames(kk) for every field.
    ''' </summary>
    Public Shared Function MapRowToItem(ByVal BianHao As Object, ByVal SqlConn As Object) As ItemRecord
        Dim infSr As ItemRecord
        Dim RecType As Type
        Dim Fields As String
        Dim LastIndex As Integer
        Dim Sql As String
        Dim SqlCmd As MySql.Data.MySqlClient.MySqlCommand
        Dim SqlReader As MySql.Data.MySqlClient.MySqlDataReader
        Dim jj As Integer
        Dim kk As Integer

        infSr = New ItemRecord
        RecType = GetType(ItemRecord)
        Fields = ""
        LastIndex = ItemRecord.ColumnNames.Length - 1

        For jj = 0 To LastIndex
            If jj <> LastIndex Then
                Fields = Fields & ItemRecord.ColumnNames(jj) & ","
            Else
                Fields = Fields & ItemRecord.ColumnNames(jj)
            End If
        Next

        ' Fields lists every column from index 0 in array order. Every column named in ColumnNames
        ' must therefore exist in sys_data_zhaopin.
        Sql = "select " & Fields & " from sys_data_zhaopin where bianhao=@Key;"
        SqlCmd = New MySql.Data.MySqlClient.MySqlCommand(Sql, CType(SqlConn, MySql.Data.MySqlClient.MySqlConnection))
        SqlCmd.Parameters.AddWithValue("@Key", CStr(BianHao))
        SqlReader = SqlCmd.ExecuteReader

        If SqlReader.Read() Then
            For kk = 0 To LastIndex
                ' Each property named in PropertyNames must exist on ItemRecord and accept the raw
                ' database value as is, because no conversion is applied.
                RecType.GetProperty(ItemRecord.PropertyNames(kk)).SetValue(infSr, SqlReader.GetValue(kk), Nothing)
            Next
            SqlReader.Close()
            Return infSr
        Else
            SqlReader.Close()
            ' As in LoadItemRecord, a missing key returns a default ItemRecord and not Nothing.
            Return infSr
        End If
    End Function

    ''' <summary>
    ''' Performs the same reflective load as MapRowToItem, but finds the row by xuhao instead of
    ''' bianhao.
    ''' </summary>
    Public Shared Function MapReaderToItem(ByVal XuHao As Object, ByVal SqlConn As Object) As ItemRecord
        Dim infSr As ItemRecord
        Dim RecType As Type
        Dim Fields As String
        Dim LastIndex As Integer
        Dim Sql As String
        Dim SqlCmd As MySql.Data.MySqlClient.MySqlCommand
        Dim SqlReader As MySql.Data.MySqlClient.MySqlDataReader
        Dim jj As Integer
        Dim kk As Integer

        infSr = New ItemRecord
        RecType = GetType(ItemRecord)
        Fields = ""
        LastIndex = ItemRecord.ColumnNames.Length - 1

        For jj = 0 To LastIndex
            If jj <> LastIndex Then
                Fields = Fields & ItemRecord.ColumnNames(jj) & ","
            Else
                Fields = Fields & ItemRecord.ColumnNames(jj)
            End If
        Next

        Sql = "select " & Fields & " from sys_data_zhaopin where xuhao=@Key;"
        SqlCmd = New MySql.Data.MySqlClient.MySqlCommand(Sql, CType(SqlConn, MySql.Data.MySqlClient.MySqlConnection))
        ' The key is bound as a string even though it matches xuhao, and MySQL converts it for the
        ' comparison. With duplicate xuhao values, only the first row read is mapped.
        SqlCmd.Parameters.AddWithValue("@Key", CStr(XuHao))
        SqlReader = SqlCmd.ExecuteReader

        If SqlReader.Read() Then
            For kk = 0 To LastIndex
                RecType.GetProperty(ItemRecord.PropertyNames(kk)).SetValue(infSr, SqlReader.GetValue(kk), Nothing)
            Next
            SqlReader.Close()
            Return infSr
        Else
            SqlReader.Close()
            Return infSr
        End If
    End Function

    ''' <summary>
    ''' Inserts every field from index 1 on. The column at ColumnNames(0) is left for the database
    ''' to fill.
    ''' </summary>
    Public Shared Function InsertObject(ByVal infSr As Object, ByVal SqlConn As Object) As Boolean
        Dim Fields As String
        Dim Values As String
        Dim LastIndex As Integer
        Dim Sql As String
        Dim RecparamInfo As MySql.Data.MySqlClient.MySqlParameter()
        Dim SqlCmd As MySql.Data.MySqlClient.MySqlCommand
        Dim RecType As Type
        Dim jj As Integer
        Dim kk As Integer
        Dim mm As Integer

        Fields = ""
        Values = ""
        LastIndex = ItemRecord.ColumnNames.Length - 1

        ' The column list and the placeholder list are built in one pass. With ColumnNames of b, c
        ' and d from index 1, this gives (b,c,d) and values(@b,@c,@d).
        For jj = 1 To LastIndex
            If jj <> LastIndex Then
                Fields = Fields & ItemRecord.ColumnNames(jj) & ","
                Values = Values & "@" & ItemRecord.ColumnNames(jj) & ","
            Else
                Fields = Fields & ItemRecord.ColumnNames(jj)
                Values = Values & "@" & ItemRecord.ColumnNames(jj)
            End If
        Next

        Sql = "insert into sys_data_zhaopin (" & Fields & ") values(" & Values & ");"
        ' Holds one parameter per field from index 1. With ColumnNames of length 4, LastIndex is 3,
        ' the array has slots 0 to 2, and field kk goes into slot kk - 1.
        ReDim RecparamInfo(LastIndex - 1)

        For kk = 1 To LastIndex
            ' Each ColumnTypes entry from index 1 on must be one of these five lowercase names. A
            ' name outside the list leaves its parameter slot as Nothing, and the value assignment
            ' below then fails on that slot.
            If ItemRecord.ColumnTypes(kk) = "datetime" Then
                RecparamInfo(kk - 1) = New MySql.Data.MySqlClient.MySqlParameter("@" & ItemRecord.ColumnNames(kk), MySql.Data.MySqlClient.MySqlDbType.DateTime)
            ElseIf ItemRecord.ColumnTypes(kk) = "varchar" Then
                RecparamInfo(kk - 1) = New MySql.Data.MySqlClient.MySqlParameter("@" & ItemRecord.ColumnNames(kk), MySql.Data.MySqlClient.MySqlDbType.VarChar)
            ElseIf ItemRecord.ColumnTypes(kk) = "int" Then
                RecparamInfo(kk - 1) = New MySql.Data.MySqlClient.MySqlParameter("@" & ItemRecord.ColumnNames(kk), MySql.Data.MySqlClient.MySqlDbType.Int32)
            ElseIf ItemRecord.ColumnTypes(kk) = "decimal" Then
                RecparamInfo(kk - 1) = New MySql.Data.MySqlClient.MySqlParameter("@" & ItemRecord.ColumnNames(kk), MySql.Data.MySqlClient.MySqlDbType.Decimal)
            ElseIf ItemRecord.ColumnTypes(kk) = "mediumblob" Then
                RecparamInfo(kk - 1) = New MySql.Data.MySqlClient.MySqlParameter("@" & ItemRecord.ColumnNames(kk), MySql.Data.MySqlClient.MySqlDbType.MediumBlob)
            End If
        Next

        SqlCmd = New MySql.Data.MySqlClient.MySqlCommand(Sql, CType(SqlConn, MySql.Data.MySqlClient.MySqlConnection))

        If RecparamInfo IsNot Nothing Then
            SqlCmd.Parameters.AddRange(RecparamInfo)
        End If

        RecType = GetType(ItemRecord)
        For mm = 1 To LastIndex
            ' Property values are read by reflection in the same order as the placeholders, so
            ' PropertyNames(mm) must line up with ColumnNames(mm).
            RecparamInfo(mm - 1).Value = RecType.GetProperty(ItemRecord.PropertyNames(mm)).GetValue(infSr, Nothing)
        Next

        ' The row count from ExecuteNonQuery decides the result. Errors from MySQL, such as a
        ' duplicate key, are raised as exceptions and not returned as False.
        If SqlCmd.ExecuteNonQuery > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Overwrites every field from index 1 on, with values taken from infSr, on each row whose
    ''' bianhao equals the separate BianHao argument. Because the key comes from the argument and
    ''' not from infSr, a record can be given a new bianhao this way if ColumnNames includes that
    ''' column.
    ''' </summary>
    Public Shared Function UpdateObject(ByVal infSr As Object, ByVal BianHao As Object, ByVal SqlConn As Object) As Boolean
        Dim SetList As String
        Dim LastIndex As Integer
        Dim Sql As String
        Dim UpdateparamInfo As MySql.Data.MySqlClient.MySqlParameter()
        Dim SqlCmd As MySql.Data.MySqlClient.MySqlCommand
        Dim RecType As Type
        Dim jj As Integer
        Dim kk As Integer
        Dim mm As Integer

        SetList = ""
        LastIndex = ItemRecord.ColumnNames.Length - 1

        For jj = 1 To LastIndex
            If jj <> LastIndex Then
                SetList = SetList & ItemRecord.ColumnNames(jj) & "=@" & ItemRecord.ColumnNames(jj) & ","
            Else
                SetList = SetList & ItemRecord.ColumnNames(jj) & "=@" & ItemRecord.ColumnNames(jj)
            End If
        Next

        ' With ColumnNames b and c from index 1, the text becomes set b=@b,c=@c where
        ' bianhao=@Key.
        Sql = "update sys_data_zhaopin set " & SetList & " where bianhao=@Key;"
        ReDim UpdateparamInfo(LastIndex - 1)

        ' This uses the same type-name mapping as InsertObject, with the same need for each
        ' ColumnTypes entry to be one of the five listed names.
        For kk = 1 To LastIndex
            If ItemRecord.ColumnTypes(kk) = "datetime" Then
                UpdateparamInfo(kk - 1) = New MySql.Data.MySqlClient.MySqlParameter("@" & ItemRecord.ColumnNames(kk), MySql.Data.MySqlClient.MySqlDbType.DateTime)
            ElseIf ItemRecord.ColumnTypes(kk) = "varchar" Then
                UpdateparamInfo(kk - 1) = New MySql.Data.MySqlClient.MySqlParameter("@" & ItemRecord.ColumnNames(kk), MySql.Data.MySqlClient.MySqlDbType.VarChar)
            ElseIf ItemRecord.ColumnTypes(kk) = "int" Then
                UpdateparamInfo(kk - 1) = New MySql.Data.MySqlClient.MySqlParameter("@" & ItemRecord.ColumnNames(kk), MySql.Data.MySqlClient.MySqlDbType.Int32)
            ElseIf ItemRecord.ColumnTypes(kk) = "decimal" Then
                UpdateparamInfo(kk - 1) = New MySql.Data.MySqlClient.MySqlParameter("@" & ItemRecord.ColumnNames(kk), MySql.Data.MySqlClient.MySqlDbType.Decimal)
            ElseIf ItemRecord.ColumnTypes(kk) = "mediumblob" Then
                UpdateparamInfo(kk - 1) = New MySql.Data.MySqlClient.MySqlParameter("@" & ItemRecord.ColumnNames(kk), MySql.Data.MySqlClient.MySqlDbType.MediumBlob)
            End If
        Next

        SqlCmd = New MySql.Data.MySqlClient.MySqlCommand(Sql, CType(SqlConn, MySql.Data.MySqlClient.MySqlConnection))
        ' @Key is added ahead of the field parameters. The parameters are bound by name, so their
        ' order in the collection does not matter, but no entry in ColumnNames may be named Key.
        SqlCmd.Parameters.AddWithValue("@Key", CStr(BianHao))

        If UpdateparamInfo IsNot Nothing Then
            SqlCmd.Parameters.AddRange(UpdateparamInfo)
        End If

        RecType = GetType(ItemRecord)
        For mm = 1 To LastIndex
            ' The slot kk - 1 convention matches the one used when building the parameters, so the
            ' field at index mm fills parameter mm - 1.
            UpdateparamInfo(mm - 1).Value = RecType.GetProperty(ItemRecord.PropertyNames(mm)).GetValue(infSr, Nothing)
        Next

        ' A return of False means no row reported as changed for this key. It does not separate a
        ' missing key from a failed write, which is raised as an exception.
        If SqlCmd.ExecuteNonQuery > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same delete as DeleteRecord, but it runs on the caller's connection instead of the shared
    ''' one.
    ''' </summary>
    Public Shared Function DeleteObject(ByVal BianHao As Object, ByVal SqlConn As Object) As Boolean
        Dim Sql As String
        Dim SqlCmd As MySql.Data.MySqlClient.MySqlCommand

        Sql = "delete from sys_data_zhaopin where bianhao=@Key;"
        SqlCmd = New MySql.Data.MySqlClient.MySqlCommand(Sql, CType(SqlConn, MySql.Data.MySqlClient.MySqlConnection))
        SqlCmd.Parameters.AddWithValue("@Key", CStr(BianHao))

        ' Returns True when the delete removes at least one row on the caller's connection, and
        ' False when no row has this key.
        If SqlCmd.ExecuteNonQuery > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
End Namespace
