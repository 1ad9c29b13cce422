Imports MySql.Data.MySqlClient
Imports aw
Imports Localization
Imports Messages

Namespace AccountStore
    Friend Class MySqlDataAccess

        ''' <summary>
        ''' Returns the rows between the two pickers' dates, using a connection fetched here rather
        ''' than one from the caller. Both arguments must be DateTimePicker instances, or the CType
        ''' throws InvalidCastException.
        ''' </summary>
        Public Shared Function QueryByDateRange(ByVal startPicker As Object, ByVal endPicker As Object) As DataTable
            Dim table As DataTable
            Dim tableName As String
            Dim sql As String
            Dim conn As MySqlConnection
            conn = AppConstants.DbConnection.GetMySqlConnection()
            ' Both dates go through the same format string and are concatenated straight into the
            ' statement text between fixed fragments. The format must therefore yield text the
            ' database accepts as a date literal.
            sql = AppResources.GetString(13470) & Format(CType(startPicker, DateTimePicker).Value, AppResources.GetString(3630)) & AppResources.GetString(10692) & Format(CType(endPicker, DateTimePicker).Value, AppResources.GetString(3630)) & AppResources.GetString(6854)
            ' SearchAccounts uses the same table name resource, so both methods return a DataTable
            ' with that name.
            tableName = AppResources.GetString(10710)
            table = FillTableFromQuery(sql, tableName, conn)
            Return table
        End Function

        ''' <summary>
        ''' Runs a query through a data adapter and returns the table it filled. query and tableName
        ''' must be actual String values because DirectCast does no conversion, and conn must be a
        ''' MySqlConnection.
        ''' </summary>
        Public Shared Function FillTableFromQuery(ByVal query As Object, ByVal tableName As Object, ByVal conn As Object) As DataTable
            Dim adapter As MySqlDataAdapter
            Dim ds As DataSet
            Dim table As DataTable
            Dim sql As String
            Dim cmd As MySqlCommand
            adapter = New MySqlDataAdapter
            ds = New DataSet
            ' Created in advance so the failure path has something to return: an empty table with
            ' no columns.
            table = New DataTable
            sql = DirectCast(query, String)
            cmd = New MySqlCommand(sql, CType(conn, MySqlConnection))
            Try
                adapter.SelectCommand = cmd
                ' Fill creates the table under tableName in the DataSet, so looking it up by the
                ' same name on the next line returns the filled table with one row per result row.
                adapter.Fill(ds, DirectCast(tableName, String))
                table = ds.Tables(DirectCast(tableName, String))
                Return table
            Catch ex As Exception
                ' Any error during Fill or the lookup is swallowed and the empty table from above
                ' is returned, so callers cannot tell a failed query from one that matched no
                ' rows. The casts and the command constructor sit outside the Try and still throw.
                Return table
            End Try
        End Function

        ''' <summary>
        ''' Returns True when the lookup for key returns at least one row; only the first row is
        ''' read.
        ''' </summary>
        Public Shared Function AccountExists(ByVal key As Object) As Boolean
            Dim exists As Boolean
            Dim conn As MySqlConnection
            Dim sql As String
            Dim cmd As MySqlCommand
            Dim reader As MySqlDataReader
            conn = AppConstants.DbConnection.GetMySqlConnection()
            ' The prefix fragment's trailing quote and the suffix fragment's leading quote are
            ' trimmed so that "@Key" sits unquoted and is bound as a parameter instead of being
            ' read as literal text. ReadAccount, RemoveAccount, CheckLogin, BuildUpdateParameters
            ' and AccountNameInUse use the same splice.
            sql = AppResources.GetString(13584).TrimEnd("'"c) & "@Key" & AppResources.GetString(6854).TrimStart("'"c)
            cmd = New MySqlCommand(sql, conn)
            cmd.Parameters.AddWithValue("@Key", DirectCast(key, String))
            reader = cmd.ExecuteReader()
            Dim found As Boolean = reader.Read
            ' The reader is closed before returning because a MySQL connection allows only one
            ' open reader at a time, and an open reader would block the next command on this
            ' connection.
            reader.Close()
            If found = True Then
                exists = True
            Else
                exists = False
            End If
            Return exists
        End Function

        ''' <summary>
        ''' Loads one account by key into a new AccountEntry. When no row matches, the result is
        ''' still a fresh AccountEntry with default field values and never Nothing, so callers must
        ''' check AccountExists or the fields themselves.
        ''' </summary>
        Public Shared Function ReadAccount(ByVal key As Object) As AccountEntry
            Dim result As AccountEntry
            Dim entry As AccountEntry
            Dim conn As MySqlConnection
            Dim sql As String
            Dim cmd As MySqlCommand
            Dim reader As MySqlDataReader

            entry = New AccountEntry
            conn = AppConstants.DbConnection.GetMySqlConnection()
            sql = AppResources.GetString(13644).TrimEnd("'"c) & "@Key" & AppResources.GetString(6854).TrimStart("'"c)
            cmd = New MySqlCommand(sql, conn)
            cmd.Parameters.AddWithValue("@Key", DirectCast(key, String))
            reader = cmd.ExecuteReader()
            Dim found As Boolean = reader.Read
            If found = True Then
                ' Columns are read by position 0 through 5, so the query's select list must return
                ' them in this order. CInt and CStr throw InvalidCastException on DBNull, so each
                ' of these columns must be non-null for a matching row.
                entry.XuHao = CInt(reader.GetValue(0))
                entry.ZhuCeRiQi = CStr(reader.GetValue(1))
                entry.DaoQiRiQi = CStr(reader.GetValue(2))
                entry.ZhangHao = CStr(reader.GetValue(3))
                entry.MiMa = CStr(reader.GetValue(4))
                entry.YouXiang = CStr(reader.GetValue(5))
                reader.Close()
                result = entry
            Else
                reader.Close()
                result = entry
            End If
            Return result
        End Function

        ''' <summary>
        ''' Inserts one AccountEntry with six VarChar parameters and returns True when the server
        ''' reports at least one affected row. entry must be an AccountEntry, or each CType throws.
        ''' </summary>
        Public Shared Function InsertAccount(ByVal entry As Object) As Boolean
            Dim sql As String
            Dim params() As MySqlParameter
            Dim conn As MySqlConnection
            Dim cmd As MySqlCommand
            Dim hasParams As Boolean

            sql = AppResources.GetString(13742)
            ' MySqlCommand binds by parameter name, so each name here must match a placeholder in
            ' the SQL text from resource 13742. The sixth name is built from a prefix plus
            ' ColumnNames(5) instead of being taken whole from a resource.
            params = {New MySqlParameter(AppResources.GetString(12586), MySqlDbType.VarChar), New MySqlParameter(AppResources.GetString(13878), MySqlDbType.VarChar), New MySqlParameter(AppResources.GetString(11084), MySqlDbType.VarChar), New MySqlParameter(AppResources.GetString(13892), MySqlDbType.VarChar), New MySqlParameter(AppResources.GetString(12600), MySqlDbType.VarChar), New MySqlParameter(AppResources.GetString(11596) & AccountEntry.ColumnNames(5), MySqlDbType.VarChar)}
            conn = AppConstants.DbConnection.GetMySqlConnection()
            cmd = New MySqlCommand(sql, conn)
            hasParams = (params IsNot Nothing)
            If hasParams = True Then
                cmd.Parameters.AddRange(params)
            End If
            ' Values are set after AddRange, which works because the array holds the same
            ' parameter objects that were added to the command. All six values, including the
            ' integer XuHao, are sent as VarChar.
            params(0).Value = CType(entry, AccountEntry).XuHao
            params(1).Value = CType(entry, AccountEntry).ZhuCeRiQi
            params(2).Value = CType(entry, AccountEntry).DaoQiRiQi
            params(3).Value = CType(entry, AccountEntry).ZhangHao
            params(4).Value = CType(entry, AccountEntry).MiMa
            params(5).Value = CType(entry, AccountEntry).YouXiang
            If cmd.ExecuteNonQuery() > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Uses the same parameter set and value mapping as InsertAccount but runs the statement
        ''' from resource 13902. No separate key parameter is bound beyond these six values.
        ''' </summary>
        Public Shared Function UpdateAccount(ByVal entry As Object) As Boolean
            Dim sql As String
            Dim params() As MySqlParameter
            Dim conn As MySqlConnection
            Dim cmd As MySqlCommand
            Dim hasParams As Boolean

            sql = AppResources.GetString(13902)
            params = {New MySqlParameter(AppResources.GetString(12586), MySqlDbType.VarChar), New MySqlParameter(AppResources.GetString(13878), MySqlDbType.VarChar), New MySqlParameter(AppResources.GetString(11084), MySqlDbType.VarChar), New MySqlParameter(AppResources.GetString(13892), MySqlDbType.VarChar), New MySqlParameter(AppResources.GetString(12600), MySqlDbType.VarChar), New MySqlParameter(AppResources.GetString(11596) & AccountEntry.ColumnNames(5), MySqlDbType.VarChar)}
            conn = AppConstants.DbConnection.GetMySqlConnection()
            cmd = New MySqlCommand(sql, conn)
            hasParams = (params IsNot Nothing)
            If hasParams = True Then
                cmd.Parameters.AddRange(params)
            End If
            params(0).Value = CType(entry, AccountEntry).XuHao
            params(1).Value = CType(entry, AccountEntry).ZhuCeRiQi
            params(2).Value = CType(entry, AccountEntry).DaoQiRiQi
            params(3).Value = CType(entry, AccountEntry).ZhangHao
            params(4).Value = CType(entry, AccountEntry).MiMa
            params(5).Value = CType(entry, AccountEntry).YouXiang
            ' Returns False when the statement affected no rows.
            If cmd.ExecuteNonQuery() > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Deletes by key and returns True if at least one row was removed, or False when the key
        ''' matched nothing.
        ''' </summary>
        Public Shared Function RemoveAccount(ByVal key As Object) As Boolean
            Dim sql As String
            Dim conn As MySqlConnection
            Dim cmd As MySqlCommand
            sql = AppResources.GetString(14046).TrimEnd("'"c) & "@Key" & AppResources.GetString(6854).TrimStart("'"c)
            conn = AppConstants.DbConnection.GetMySqlConnection()
            cmd = New MySqlCommand(sql, conn)
            cmd.Parameters.AddWithValue("@Key", DirectCast(key, String))
            If cmd.ExecuteNonQuery() > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Works like QueryByDateRange but selects an explicit column list and uses the caller's
        ''' connection.
        ''' </summary>
        Public Shared Function SearchAccounts(ByVal startPicker As Object, ByVal endPicker As Object, ByVal conn As Object) As DataTable
            Dim table As DataTable
            Dim tableName As String
            Dim sql As String
            Dim fields As String
            Dim last As Integer
            Dim i As Integer
            Dim notLast As Boolean

            tableName = ""
            sql = ""
            fields = ""
            ' The loop starts at 1, so column 0 is skipped. With six names, last is 5 and fields
            ' joins names 1 to 5 with four separators. With a single name, the loop does not run
            ' and the list is empty.
            last = AccountEntry.ColumnNames.Length - 1
            For i = 1 To last
                ' The separator follows every name except the last, so the list has no trailing
                ' separator.
                notLast = Not (i = last)
                If notLast Then
                    fields = fields & AccountEntry.ColumnNames(i) & AppResources.GetString(11396)
                Else
                    fields = fields & AccountEntry.ColumnNames(i)
                End If
            Next
            sql = AppResources.GetString(11402) & fields & AppResources.GetString(14100) & Format(CType(startPicker, DateTimePicker).Value, AppResources.GetString(3630)) & AppResources.GetString(10692) & Format(CType(endPicker, DateTimePicker).Value, AppResources.GetString(3630)) & AppResources.GetString(6854)
            tableName = AppResources.GetString(10710)
            table = FillTableFromQuery(sql, tableName, conn)
            Return table
        End Function

        ''' <summary>
        ''' Returns True when the lookup on condition finds a row. As in AccountExists, the reader
        ''' is closed before returning so the caller's connection can run further commands.
        ''' </summary>
        Public Shared Function CheckLogin(ByVal condition As Object, ByVal conn As Object) As Boolean
            Dim valid As Boolean
            Dim sql As String
            Dim cmd As MySqlCommand
            Dim reader As MySqlDataReader
            Dim found As Boolean
            sql = AppResources.GetString(14160).TrimEnd("'"c) & "@Key" & AppResources.GetString(6854).TrimStart("'"c)
            cmd = New MySqlCommand(sql, CType(conn, MySqlConnection))
            cmd.Parameters.AddWithValue("@Key", DirectCast(condition, String))
            reader = cmd.ExecuteReader()
            found = reader.Read
            reader.Close()
            If found = True Then
                valid = True
            Else
                valid = False
            End If
            Return valid
        End Function

        ''' <summary>
        ''' Loads every column, including column 0, into a new AccountEntry through reflection.
        ''' Unlike ReadAccount, the key is concatenated into the statement text instead of being
        ''' bound, so it must already be a valid literal for that statement.
        ''' </summary>
        Public Shared Function MapAccountFromReader(ByVal key As Object, ByVal conn As Object) As AccountEntry
            Dim result As AccountEntry
            Dim entry As AccountEntry
            Dim entryType As Type
            Dim fields As String
            Dim last As Integer
            Dim sql As String
            Dim cmd As MySqlCommand
            Dim reader As MySqlDataReader
            Dim i As Integer
            Dim notLast As Boolean
            Dim found As Boolean
            Dim j As Integer

            entry = New AccountEntry
            entryType = GetType(AccountEntry)
            fields = ""
            last = AccountEntry.ColumnNames.Length - 1
            ' Unlike SearchAccounts, this loop starts at 0, so with six names the select list
            ' holds all six, at indices 0 to 5.
            For i = 0 To last
                notLast = Not (i = last)
                If notLast Then
                    fields = fields & AccountEntry.ColumnNames(i) & AppResources.GetString(11396)
                Else
                    fields = fields & AccountEntry.ColumnNames(i)
                End If
            Next
            sql = AppResources.GetString(11402) & fields & AppResources.GetString(14220) & DirectCast(key, String) & AppResources.GetString(6854)
            cmd = New MySqlCommand(sql, CType(conn, MySqlConnection))
            reader = cmd.ExecuteReader()
            found = reader.Read
            If found Then
                For j = 0 To last
                    ' Reader column j feeds the property named PropertyNames(j), so PropertyNames
                    ' must follow ColumnNames' order and have at least as many entries. SetValue
                    ' throws ArgumentException when a value's type, including DBNull, does not fit
                    ' the property. An unknown name makes GetProperty return Nothing, and the call
                    ' then throws NullReferenceException.
                    entryType.GetProperty(AccountEntry.PropertyNames(j)).SetValue(entry, reader.GetValue(j), Nothing)
                Next
                reader.Close()
                result = entry
            Else
                reader.Close()
                ' When nothing matches, the default-constructed entry is returned, as in
                ' ReadAccount.
                result = entry
            End If
            Return result
        End Function

        ''' <summary>
        ''' Builds and runs an insert from the metadata arrays and returns True when a row was
        ''' affected. Column 0 is left out of both the column list and the parameters.
        ''' </summary>
        Public Shared Function BuildInsertParameters(ByVal entry As Object, ByVal conn As Object) As Boolean
            Dim fields As String
            Dim values As String
            Dim last As Integer
            Dim sql As String
            Dim params() As MySqlParameter
            Dim cmd As MySqlCommand
            Dim entryType As Type
            Dim i As Integer
            Dim j As Integer
            Dim k As Integer

            fields = ""
            values = ""
            last = AccountEntry.ColumnNames.Length - 1
            For i = 1 To last
                If i <> last Then
                    fields = fields & AccountEntry.ColumnNames(i) & AppResources.GetString(11396)
                    ' Each value placeholder is the prefix from resource 11596 plus the column
                    ' name. This matches the parameter names created below, which is how the
                    ' values get bound.
                    values = values & AppResources.GetString(11596) & AccountEntry.ColumnNames(i) & AppResources.GetString(11396)
                Else
                    fields = fields & AccountEntry.ColumnNames(i)
                    values = values & AppResources.GetString(11596) & AccountEntry.ColumnNames(i)
                End If
            Next
            sql = AppResources.GetString(14264) & fields & AppResources.GetString(11640) & values & AppResources.GetString(11662)
            ' last - 1 is the upper bound, so the array has last slots and column j goes to slot j
            ' - 1. With six names there are five slots, holding columns 1 to 5 in slots 0 to 4.
            params = New MySqlParameter(last - 1) {}
            For j = 1 To last
                ' The MySqlDbType is chosen by comparing ColumnTypes(j) with five resource
                ' strings. A type string that matches none leaves its slot Nothing, and the method
                ' then fails when that slot is added or given a value.
                If AccountEntry.ColumnTypes(j) = AppResources.GetString(11668) Then
                    params(j - 1) = New MySqlParameter(AppResources.GetString(11596) & AccountEntry.ColumnNames(j), MySqlDbType.DateTime)
                ElseIf AccountEntry.ColumnTypes(j) = AppResources.GetString(10438) Then
                    params(j - 1) = New MySqlParameter(AppResources.GetString(11596) & AccountEntry.ColumnNames(j), MySqlDbType.VarChar)
                ElseIf AccountEntry.ColumnTypes(j) = AppResources.GetString(11676) Then
                    params(j - 1) = New MySqlParameter(AppResources.GetString(11596) & AccountEntry.ColumnNames(j), MySqlDbType.Int32)
                ElseIf AccountEntry.ColumnTypes(j) = AppResources.GetString(11686) Then
                    params(j - 1) = New MySqlParameter(AppResources.GetString(11596) & AccountEntry.ColumnNames(j), MySqlDbType.Decimal)
                ElseIf AccountEntry.ColumnTypes(j) = AppResources.GetString(11696) Then
                    params(j - 1) = New MySqlParameter(AppResources.GetString(11596) & AccountEntry.ColumnNames(j), MySqlDbType.MediumBlob)
                End If
            Next
            cmd = New MySqlCommand(sql, CType(conn, MySqlConnection))
            If params IsNot Nothing Then
                cmd.Parameters.AddRange(params)
            End If
            entryType = GetType(AccountEntry)
            For k = 1 To last
                ' Each value comes from the property named PropertyNames(k) on entry, so
                ' PropertyNames must line up with ColumnNames index for index. GetValue throws
                ' TargetException when entry is not an AccountEntry.
                params(k - 1).Value = entryType.GetProperty(AccountEntry.PropertyNames(k)).GetValue(entry, Nothing)
            Next
            If cmd.ExecuteNonQuery() > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Updates the row identified by key, setting columns 1 through last from entry's
        ''' properties, and returns True when at least one row was affected.
        ''' </summary>
        Public Shared Function BuildUpdateParameters(ByVal entry As Object, ByVal key As Object, ByVal conn As Object) As Boolean
            Dim assignments As String
            Dim last As Integer
            Dim sql As String
            Dim params() As MySqlParameter
            Dim cmd As MySqlCommand
            Dim entryType As Type
            Dim i As Integer
            Dim j As Integer
            Dim k As Integer

            assignments = ""
            last = AccountEntry.ColumnNames.Length - 1
            For i = 1 To last
                If i <> last Then
                    ' Each assignment pairs a column with its placeholder, and the same prefixed
                    ' name is created as a parameter below. The separator is left off after the
                    ' last column.
                    assignments = assignments & AccountEntry.ColumnNames(i) & AppResources.GetString(11704) & AccountEntry.ColumnNames(i) & AppResources.GetString(11396)
                Else
                    assignments = assignments & AccountEntry.ColumnNames(i) & AppResources.GetString(11704) & AccountEntry.ColumnNames(i)
                End If
            Next
            ' The key is spliced in as "@Key" with the same quote trimming as the single-key
            ' lookups.
            sql = AppResources.GetString(14298) & assignments & AppResources.GetString(11754).TrimEnd("'"c) & "@Key" & AppResources.GetString(6854).TrimStart("'"c)
            params = New MySqlParameter(last - 1) {}
            For j = 1 To last
                If AccountEntry.ColumnTypes(j) = AppResources.GetString(11668) Then
                    params(j - 1) = New MySqlParameter(AppResources.GetString(11596) & AccountEntry.ColumnNames(j), MySqlDbType.DateTime)
                ElseIf AccountEntry.ColumnTypes(j) = AppResources.GetString(10438) Then
                    params(j - 1) = New MySqlParameter(AppResources.GetString(11596) & AccountEntry.ColumnNames(j), MySqlDbType.VarChar)
                ElseIf AccountEntry.ColumnTypes(j) = AppResources.GetString(11676) Then
                    params(j - 1) = New MySqlParameter(AppResources.GetString(11596) & AccountEntry.ColumnNames(j), MySqlDbType.Int32)
                ElseIf AccountEntry.ColumnTypes(j) = AppResources.GetString(11686) Then
                    params(j - 1) = New MySqlParameter(AppResources.GetString(11596) & AccountEntry.ColumnNames(j), MySqlDbType.Decimal)
                ElseIf AccountEntry.ColumnTypes(j) = AppResources.GetString(11696) Then
                    params(j - 1) = New MySqlParameter(AppResources.GetString(11596) & AccountEntry.ColumnNames(j), MySqlDbType.MediumBlob)
                End If
            Next
            cmd = New MySqlCommand(sql, CType(conn, MySqlConnection))
            ' "@Key" is added before the column parameters. Because binding is by name, no
            ' column's prefixed name may equal "@Key".
            cmd.Parameters.AddWithValue("@Key", DirectCast(key, String))
            If params IsNot Nothing Then
                cmd.Parameters.AddRange(params)
            End If
            entryType = GetType(AccountEntry)
            For k = 1 To last
                ' Uses the same reflection mapping as BuildInsertParameters: slot k - 1 receives
                ' property PropertyNames(k).
                params(k - 1).Value = entryType.GetProperty(AccountEntry.PropertyNames(k)).GetValue(entry, Nothing)
            Next
            If cmd.ExecuteNonQuery() > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Runs the lookup for key on the caller's connection and returns True only when
        ''' ExecuteNonQuery reports a positive count. The result therefore depends on the count the
        ''' server reports for that statement.
        ''' </summary>
        Public Shared Function AccountNameInUse(ByVal key As Object, ByVal conn As Object) As Boolean
            Dim sql As String
            Dim cmd As MySqlCommand
            sql = AppResources.GetString(14336).TrimEnd("'"c) & "@Key" & AppResources.GetString(6854).TrimStart("'"c)
            cmd = New MySqlCommand(sql, CType(conn, MySqlConnection))
            cmd.Parameters.AddWithValue("@Key", DirectCast(key, String))
            If cmd.ExecuteNonQuery() > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

    End Class
End Namespace
