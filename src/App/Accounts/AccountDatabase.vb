Imports Messages
Imports Models
Imports MySql.Data.MySqlClient

Namespace App.Accounts
    ''' <summary>
    ''' Shared helpers that send SQL to MySQL, using either a connection from
    ''' AppConstants.DbConnection or one passed in by the caller. None of these methods opens,
    ''' closes or disposes the connection itself. The reader and non-query methods therefore need it
    ''' open when they run, and they close each reader before returning so that the same connection
    ''' can take the next command.
    ''' </summary>
    Friend Class AccountDatabase

        ''' <summary>
        ''' Fetches the gt rows whose ghrq lies between the two pickers' dates, with both ends
        ''' inclusive. The Object arguments must be DateTimePicker instances, or the casts throw
        ''' before any query runs.
        ''' </summary>
        Public Shared Function GetRecordsBetween(startPicker As Object, endPicker As Object) As DataTable
            Dim result As DataTable
            Dim tableName As String
            Dim sql As String
            Dim connection As MySqlConnection

            connection = AppConstants.DbConnection.GetMySqlConnection()
            ' The backslash escapes make Format print the quote marks literally, so each bound
            ' becomes a quoted year-month-day literal. Any time of day on the picker value is
            ' dropped.
            sql = "select * from gt where ghrq>=" & Format(DirectCast(startPicker, DateTimePicker).Value, "\'yyyy-MM-dd\'") & " and ghrq<=" & Format(DirectCast(endPicker, DateTimePicker).Value, "\'yyyy-MM-dd\'") & ";"
            tableName = "gt"

            ' Because the table comes back through FillTableByQuery, a failed query yields an
            ' empty table here rather than an exception.
            result = FillTableByQuery(sql, tableName, connection)
            Return result
        End Function

        ''' <summary>
        ''' Runs a select through a data adapter and returns the resulting table. The sql and
        ''' connection casts happen before the Try, so a wrong argument type still throws. The
        ''' tableName cast is inside the Try, so a failure there falls back to the empty table.
        ''' </summary>
        Public Shared Function FillTableByQuery(sql As Object, tableName As Object, connection As Object) As DataTable
            Dim adapter As MySqlDataAdapter
            Dim resultSet As DataSet
            Dim table As DataTable
            Dim queryText As String
            Dim command As MySqlCommand

            adapter = New MySqlDataAdapter

            resultSet = New DataSet

            ' This pre-built table is returned untouched if Fill throws, so callers always get a
            ' non-null DataTable.
            table = New DataTable

            queryText = DirectCast(sql, String)

            command = New MySqlCommand(queryText, DirectCast(connection, MySqlConnection))

            Try

                adapter.SelectCommand = command
                ' Fill creates a table named tableName inside the dataset. A data adapter also
                ' opens and closes the connection itself when it finds it closed.
                adapter.Fill(resultSet, DirectCast(tableName, String))

                ' The table is looked up by the same name Fill used, so the two must match.
                table = resultSet.Tables(DirectCast(tableName, String))

                Return table
            Catch ex As Exception
                ' Every error is swallowed. A failed query returns a table with no columns, while
                ' a query that matched nothing returns a table with columns but no rows, which is
                ' the only way a caller can tell the two cases apart.
                Return table
            End Try
        End Function

        ''' <summary>
        ''' Runs the caller's SQL text with a semicolon appended, on the shared connection. It
        ''' returns True as soon as one row can be read; the row's content is never examined. An
        ''' exception from ExecuteReader reaches the caller.
        ''' </summary>
        Public Shared Function RecordExists(condition As Object) As Boolean
            Dim connection As MySqlConnection
            Dim sql As String
            Dim command As MySqlCommand
            Dim reader As MySqlDataReader

            connection = AppConstants.DbConnection.GetMySqlConnection()
            sql = "" & DirectCast(condition, String) & ";"
            command = New MySqlCommand(sql, connection)
            reader = command.ExecuteReader()
            ' The reader is closed on both branches because an open reader would block further
            ' commands on the same connection.
            If reader.Read() Then
                reader.Close()
                Return True
            Else
                reader.Close()
                Return False
            End If
        End Function

        ''' <summary>
        ''' Looks up one yhsq row by zhanghao, passing the name as a bound parameter. A fresh
        ''' UserAccount is returned either way, so a missing account shows up as a default-valued
        ''' object, never as Nothing.
        ''' </summary>
        Public Shared Function ReadAccount(accountName As Object) As UserAccount
            Dim account As UserAccount
            Dim connection As MySqlConnection
            Dim sql As String
            Dim command As MySqlCommand
            Dim reader As MySqlDataReader

            account = New UserAccount
            connection = AppConstants.DbConnection.GetMySqlConnection()
            sql = "select * From yhsq where zhanghao=?zhanghao;"

            command = New MySqlCommand(sql, connection)
            command.Parameters.AddWithValue("?zhanghao", accountName)
            reader = command.ExecuteReader()

            If reader.Read() Then
                ' Values are read by position 0 to 4, so this relies on the column order that
                ' select * returns for yhsq. A NULL in any of these columns makes CInt, CDate or
                ' CStr throw.
                account.XuHao = CInt(reader.GetValue(0))
                account.ZhuCeRiQi = CDate(reader.GetValue(1))
                account.ZhangHao = CStr(reader.GetValue(2))
                account.YouXiang = CStr(reader.GetValue(3))
                account.ShiBieMa = CStr(reader.GetValue(4))

                reader.Close()
                Return account
            Else
                reader.Close()
                Return account
            End If
        End Function

        ''' <summary>
        ''' Inserts one yhsq row from a UserAccount, with ZhuCeRiQi going to zdr. The result is True
        ''' when the insert reports at least one affected row.
        ''' </summary>
        Public Shared Function InsertAccount(account As Object) As Boolean
            Dim sql As String
            Dim parameters() As MySqlParameter
            Dim connection As MySqlConnection
            Dim command As MySqlCommand

            sql = "insert into yhsq(zdr,zhanghao,youxiang,shibiema) values(?zdr,?zhanghao,?youxiang,?shibiema)"
            parameters = New MySqlParameter() {
                New MySqlParameter("?zdr", MySqlDbType.DateTime),
                New MySqlParameter("?zhanghao", MySqlDbType.VarChar),
                New MySqlParameter("?youxiang", MySqlDbType.VarChar),
                New MySqlParameter("?shibiema", MySqlDbType.VarChar)
            }
            connection = AppConstants.DbConnection.GetMySqlConnection()
            command = New MySqlCommand(sql, connection)
            If parameters IsNot Nothing Then
                command.Parameters.AddRange(parameters)
            End If
            ' Assigning Value after AddRange still takes effect, because the collection holds
            ' these same parameter objects.
            parameters(0).Value = DirectCast(account, UserAccount).ZhuCeRiQi
            parameters(1).Value = DirectCast(account, UserAccount).ZhangHao
            parameters(2).Value = DirectCast(account, UserAccount).YouXiang
            parameters(3).Value = DirectCast(account, UserAccount).ShiBieMa
            Return command.ExecuteNonQuery() > 0
        End Function

        ''' <summary>
        ''' Changes youxiang and shibiema on the row whose zhanghao matches. The account name itself
        ''' and the registration date are left as stored. The result is False when no row reports as
        ''' affected.
        ''' </summary>
        Public Shared Function UpdateAccount(account As Object) As Boolean
            Dim sql As String
            Dim parameters() As MySqlParameter
            Dim connection As MySqlConnection
            Dim command As MySqlCommand

            sql = "update yhsq set youxiang=?youxiang,shibiema=?shibiema where zhanghao=?zhanghao"
            parameters = New MySqlParameter() {
                New MySqlParameter("?zdr", MySqlDbType.DateTime),
                New MySqlParameter("?zhanghao", MySqlDbType.VarChar),
                New MySqlParameter("?youxiang", MySqlDbType.VarChar),
                New MySqlParameter("?shibiema", MySqlDbType.VarChar)
            }
            connection = AppConstants.DbConnection.GetMySqlConnection()
            command = New MySqlCommand(sql, connection)
            If parameters IsNot Nothing Then
                command.Parameters.AddRange(parameters)
            End If
            parameters(0).Value = DirectCast(account, UserAccount).ZhuCeRiQi
            parameters(1).Value = DirectCast(account, UserAccount).ZhangHao
            parameters(2).Value = DirectCast(account, UserAccount).YouXiang
            parameters(3).Value = DirectCast(account, UserAccount).ShiBieMa
            Return command.ExecuteNonQuery() > 0
        End Function

        ''' <summary>
        ''' Executes the caller's statement as a non-query on the shared connection. The result is
        ''' True only when the affected-row count is above zero; errors propagate.
        ''' </summary>
        Public Shared Function DeleteAccount(condition As Object) As Boolean
            Dim sql As String
            Dim connection As MySqlConnection
            Dim command As MySqlCommand

            sql = "" & DirectCast(condition, String) & ";"
            connection = AppConstants.DbConnection.GetMySqlConnection()
            command = New MySqlCommand(sql, connection)

            Return command.ExecuteNonQuery() > 0
        End Function

        ''' <summary>
        ''' Reads the first column of the first row as an Int32 and widens it to Long. The result is
        ''' 0 when no row comes back or when anything throws, so 0 also stands for failure.
        ''' </summary>
        Public Shared Function GetRecordCount(condition As Object, connection As Object) As Long
            Dim reader As MySqlDataReader = Nothing
            Dim result As Long = 0
            Try
                Dim sql As String = "" & DirectCast(condition, String) & ""
                Dim command As New MySqlCommand(sql, DirectCast(connection, MySqlConnection))
                reader = command.ExecuteReader()
                If reader.Read() Then
                    result = reader.GetInt32(0)
                    reader.Close()
                    Return result
                Else
                    reader.Close()
                    Return result
                End If
            Catch ex As Exception
                ' If ExecuteReader itself failed, reader is still Nothing. Close then throws, and
                ' the inner Try swallows that so the 0 can still be returned.
                Try
                    reader.Close()
                Catch ex1 As Exception
                End Try
                Return result
            End Try
        End Function

        ''' <summary>
        ''' Builds a comma-joined list of UserAccount.ColumnNames starting at index 1, so the first
        ''' name is skipped. For example, names a,b,c give "b,c". The list is joined to the two
        ''' formatted date bounds, and the table is filled as "gt" on the caller's connection.
        ''' </summary>
        Public Shared Function SearchAccounts(startPicker As Object, endPicker As Object, connection As Object) As DataTable
            Dim result As DataTable
            Dim tableName As String = ""
            Dim sql As String = ""
            Dim columns As String = ""

            ' When ColumnNames has a single entry, lastIndex is 0, the loop body never runs and no
            ' column is listed.
            Dim lastIndex As Integer = UserAccount.ColumnNames.Length - 1
            For i As Integer = 1 To lastIndex
                If i <> lastIndex Then
                    columns = columns & UserAccount.ColumnNames(i) & ","
                Else
                    columns = columns & UserAccount.ColumnNames(i)
                End If
            Next

            sql = "" & columns & "" & Format(DirectCast(startPicker, DateTimePicker).Value, "\'yyyy-MM-dd\'") & " and ghrq<=" & Format(DirectCast(endPicker, DateTimePicker).Value, "\'yyyy-MM-dd\'") & ";"
            tableName = "gt"

            result = FillTableByQuery(sql, tableName, connection)
            Return result
        End Function

        ''' <summary>
        ''' Runs the caller's query on the caller's connection and reports only whether at least one
        ''' row exists; nothing from the row is read.
        ''' </summary>
        Public Shared Function ValidateLogin(condition As Object, connection As Object) As Boolean
            Dim sql As String
            Dim command As MySqlCommand
            Dim reader As MySqlDataReader

            sql = "" & DirectCast(condition, String) & ";"
            command = New MySqlCommand(sql, DirectCast(connection, MySqlConnection))
            reader = command.ExecuteReader()
            If reader.Read() Then
                reader.Close()
                Return True
            Else
                reader.Close()
                Return False
            End If
        End Function

        ''' <summary>
        ''' Same row-exists test as ValidateLogin. A True result says that a row matched, nothing
        ''' about its values.
        ''' </summary>
        Public Shared Function CheckAccountStatus(condition As Object, connection As Object) As Boolean
            Dim sql As String
            Dim command As MySqlCommand
            Dim reader As MySqlDataReader

            sql = "" & DirectCast(condition, String) & ";"
            command = New MySqlCommand(sql, DirectCast(connection, MySqlConnection))
            reader = command.ExecuteReader()
            If reader.Read() Then
                reader.Close()
                Return True
            Else
                reader.Close()
                Return False
            End If
        End Function

        ''' <summary>
        ''' Selects every ColumnNames entry in order, then copies column j into the property named
        ''' PropertyNames(j) by reflection. ColumnNames and PropertyNames must therefore be parallel
        ''' arrays; for example, reader column 2 goes to PropertyNames(2). With no row, a default
        ''' UserAccount is returned.
        ''' </summary>
        Public Shared Function MapRecordToAccount(condition As Object, connection As Object) As UserAccount
            Dim account As UserAccount = New UserAccount
            Dim accountType As Type = GetType(UserAccount)
            Dim columns As String = ""

            Dim lastIndex As Integer = UserAccount.ColumnNames.Length - 1
            ' Unlike SearchAccounts, this loop starts at 0, so reader index j and array index j
            ' refer to the same column.
            For i As Integer = 0 To lastIndex
                If i <> lastIndex Then
                    columns = columns & UserAccount.ColumnNames(i) & ","
                Else
                    columns = columns & UserAccount.ColumnNames(i)
                End If
            Next

            Dim sql As String = "" & columns & "" & DirectCast(condition, String) & ";"
            Dim command As New MySqlCommand(sql, DirectCast(connection, MySqlConnection))
            Dim reader As MySqlDataReader = command.ExecuteReader()
            If reader.Read() Then
                For j As Integer = 0 To lastIndex
                    ' SetValue does no type conversion, so each database value must already match
                    ' its property's type. A name that GetProperty cannot find gives Nothing, and
                    ' the call then throws.
                    accountType.GetProperty(UserAccount.PropertyNames(j)).SetValue(account, reader.GetValue(j), Nothing)
                Next
                reader.Close()
                Return account
            Else
                reader.Close()
                Return account
            End If
        End Function

        ''' <summary>
        ''' Builds a column list and a matching list of ?name placeholders, both starting at index
        ''' 1. For example, names a,b,c give "b,c" and "?b,?c". It then binds each value from the
        ''' same-named account property and returns True when rows were affected.
        ''' </summary>
        Public Shared Function BindAccountParameters(account As Object, connection As Object) As Boolean
            Dim columns As String = ""
            Dim values As String = ""

            Dim lastIndex As Integer = UserAccount.ColumnNames.Length - 1
            For i As Integer = 1 To lastIndex
                If i <> lastIndex Then
                    columns = columns & UserAccount.ColumnNames(i) & ","
                    values = values & "?" & UserAccount.ColumnNames(i) & ","
                Else
                    columns = columns & UserAccount.ColumnNames(i)
                    values = values & "?" & UserAccount.ColumnNames(i)
                End If
            Next

            Dim sql As String = "" & columns & "" & values & ""

            ' An upper bound of lastIndex-1 gives lastIndex slots. Slot k-1 holds the parameter
            ' for column k, because column 0 is never bound.
            Dim parameters(lastIndex - 1) As MySqlParameter

            For k As Integer = 1 To lastIndex
                ' The parameter type comes from the first ColumnTypes branch that matches. If no
                ' branch matches, the slot stays Nothing, and setting its Value below throws.
                If UserAccount.ColumnTypes(k) = "" Then
                    parameters(k - 1) = New MySqlParameter("?" & UserAccount.ColumnNames(k), MySqlDbType.DateTime)
                ElseIf UserAccount.ColumnTypes(k) = "" Then
                    parameters(k - 1) = New MySqlParameter("?" & UserAccount.ColumnNames(k), MySqlDbType.VarChar)
                ElseIf UserAccount.ColumnTypes(k) = "" Then
                    parameters(k - 1) = New MySqlParameter("?" & UserAccount.ColumnNames(k), MySqlDbType.Int32)
                ElseIf UserAccount.ColumnTypes(k) = "" Then
                    parameters(k - 1) = New MySqlParameter("?" & UserAccount.ColumnNames(k), MySqlDbType.Decimal)
                ElseIf UserAccount.ColumnTypes(k) = "" Then
                    parameters(k - 1) = New MySqlParameter("?" & UserAccount.ColumnNames(k), MySqlDbType.MediumBlob)
                End If
            Next

            Dim command As New MySqlCommand(sql, DirectCast(connection, MySqlConnection))
            If parameters IsNot Nothing Then
                command.Parameters.AddRange(parameters)
            End If

            Dim accountType As Type = GetType(UserAccount)
            ' Values are read by reflection from PropertyNames(m). ColumnNames, ColumnTypes and
            ' PropertyNames must line up index by index from 1 to lastIndex.
            For m As Integer = 1 To lastIndex
                parameters(m - 1).Value = accountType.GetProperty(UserAccount.PropertyNames(m)).GetValue(account, Nothing)
            Next

            Return command.ExecuteNonQuery() > 0
        End Function

        ''' <summary>
        ''' Builds a list of name=?name assignments from index 1, appends the caller's condition
        ''' text, and binds each value from the account's properties. For example, names a,b,c give
        ''' "b=?b,c=?c". The column at index 0 is never assigned.
        ''' </summary>
        Public Shared Function ExecuteBoundCommand(account As Object, condition As Object, connection As Object) As Boolean
            Dim assignments As String = ""

            Dim lastIndex As Integer = UserAccount.ColumnNames.Length - 1
            For i As Integer = 1 To lastIndex
                If i <> lastIndex Then
                    assignments = assignments & UserAccount.ColumnNames(i) & "=?" & UserAccount.ColumnNames(i) & ","
                Else
                    assignments = assignments & UserAccount.ColumnNames(i) & "=?" & UserAccount.ColumnNames(i)
                End If
            Next

            Dim sql As String = "" & assignments & "" & DirectCast(condition, String) & ";"

            ' Sized and filled exactly as in BindAccountParameters, with slot k-1 belonging to
            ' column k.
            Dim parameters(lastIndex - 1) As MySqlParameter

            For k As Integer = 1 To lastIndex
                If UserAccount.ColumnTypes(k) = "" Then
                    parameters(k - 1) = New MySqlParameter("?" & UserAccount.ColumnNames(k), MySqlDbType.DateTime)
                ElseIf UserAccount.ColumnTypes(k) = "" Then
                    parameters(k - 1) = New MySqlParameter("?" & UserAccount.ColumnNames(k), MySqlDbType.VarChar)
                ElseIf UserAccount.ColumnTypes(k) = "" Then
                    parameters(k - 1) = New MySqlParameter("?" & UserAccount.ColumnNames(k), MySqlDbType.Int32)
                ElseIf UserAccount.ColumnTypes(k) = "" Then
                    parameters(k - 1) = New MySqlParameter("?" & UserAccount.ColumnNames(k), MySqlDbType.Decimal)
                ElseIf UserAccount.ColumnTypes(k) = "" Then
                    parameters(k - 1) = New MySqlParameter("?" & UserAccount.ColumnNames(k), MySqlDbType.MediumBlob)
                End If
            Next

            Dim command As New MySqlCommand(sql, DirectCast(connection, MySqlConnection))
            If parameters IsNot Nothing Then
                command.Parameters.AddRange(parameters)
            End If

            Dim accountType As Type = GetType(UserAccount)
            For m As Integer = 1 To lastIndex
                parameters(m - 1).Value = accountType.GetProperty(UserAccount.PropertyNames(m)).GetValue(account, Nothing)
            Next

            ' The result is True when at least one row reports as affected. A condition that
            ' matches nothing gives False rather than an error.
            Return command.ExecuteNonQuery() > 0
        End Function

        ''' <summary>
        ''' Runs the caller's text as a non-query on the given connection and reports only whether
        ''' the returned affected-row count is above zero.
        ''' </summary>
        Public Shared Function ExistsByQuery(condition As Object, connection As Object) As Boolean
            Dim sql As String
            Dim command As MySqlCommand

            sql = "" & DirectCast(condition, String) & ";"
            command = New MySqlCommand(sql, DirectCast(connection, MySqlConnection))

            Return command.ExecuteNonQuery() > 0
        End Function

    End Class
End Namespace
