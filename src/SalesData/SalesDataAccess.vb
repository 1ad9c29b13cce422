Imports MySql.Data.MySqlClient
Imports DataAccess
Imports Messages
Imports Localization

Namespace SalesData
    ''' <summary>
    ''' Static helpers that build MySQL commands from resource-string fragments and the
    ''' OperatorRecord column lists (Struc, Field, FieldType), run them and return rows, records or
    ''' success flags. Some methods fetch their own connection from AppConstants.DbConnection, while
    ''' others use the connection the caller passes in.
    ''' </summary>
    Friend Class SalesDataAccess

        ''' <summary>
        ''' Both arguments must be DateTimePicker controls, or the CType casts throw. Each date is
        ''' formatted with the format string from resource 3630 and spliced straight into the SQL
        ''' text rather than passed as a parameter. The result table uses the same resource-10710
        ''' name that BuildReportTable uses.
        ''' </summary>
        Public Shared Function QueryTableByDateRange(ByVal startPicker As Object, ByVal endPicker As Object) As DataTable
            Dim conn As MySqlConnection = CType(AppConstants.DbConnection, ConnectionManager).GetMySqlConnection()
            Dim sqlstr As String = AppResources.GetString(45038) & Format(CType(startPicker, DateTimePicker).Value, AppResources.GetString(3630)) & AppResources.GetString(10692) & Format(CType(endPicker, DateTimePicker).Value, AppResources.GetString(3630)) & AppResources.GetString(6854)
            Dim tablename As String = AppResources.GetString(10710)
            Dim dt As DataTable = FillTableFromCommand(sqlstr, tablename, conn)
            Return dt
        End Function

        ''' <summary>
        ''' Shared by the date-range and report queries: runs the SELECT through a data adapter and
        ''' returns the named table from the filled DataSet.
        ''' </summary>
        Public Shared Function FillTableFromCommand(ByVal sql As Object, ByVal tablename As Object, ByVal conn As Object) As DataTable
            Dim da As New MySqlDataAdapter
            Dim ds As New DataSet
            Dim retTable As New DataTable
            Dim sqlstr As String = CStr(sql)
            Dim cmd As New MySqlCommand(sqlstr, CType(conn, MySqlConnection))

            ' If the query or the fill throws, the empty DataTable created above is returned, so
            ' the caller sees a failed query and a query with no rows the same way.
            Try
                With da
                    .SelectCommand = cmd
                    .Fill(ds, CStr(tablename))
                    retTable = ds.Tables.Item(CStr(tablename))
                End With
            Catch ex As Exception
                Return retTable

            End Try
            Return retTable
        End Function

        Public Shared Function CheckRecordExists(ByVal code As Object) As Boolean
            Dim conn As MySqlConnection = CType(AppConstants.DbConnection, ConnectionManager).GetMySqlConnection()
            ' Strips any trailing single quote from the opening fragment and any leading quote
            ' from the closing fragment, then puts the @Key placeholder between them. The key
            ' travels as a parameter instead of a quoted literal. The same pattern is used in
            ' every keyed lookup, update and delete below.
            Dim sqlstr As String = AppResources.GetString(45144).TrimEnd("'"c) & "@Key" & AppResources.GetString(6854).TrimStart("'"c)

            Dim cmd As MySqlCommand = New MySqlCommand(sqlstr, conn)
            cmd.Parameters.AddWithValue("@Key", CStr(code))
            Dim reader As MySqlDataReader = cmd.ExecuteReader
            ' Only the first row matters: one or more matches give True, and further rows are
            ' never read. The reader is closed on both branches before returning.
            Dim value As Boolean = reader.Read
            If value Then
                reader.Close()
                Return True
            Else
                reader.Close()
                Return False
            End If
        End Function

        ''' <summary>
        ''' Reads the first matching row by column position: column 0 goes to XuHao as an Integer,
        ''' and columns 1 and 2 go to the two strings. With no match, a fresh OperatorRecord with
        ''' default values is returned, so callers cannot tell "not found" from an empty record.
        ''' </summary>
        Public Shared Function LoadBusinessRecord(ByVal key As Object) As OperatorRecord
            Dim value As New OperatorRecord
            Dim conn As MySqlConnection = CType(AppConstants.DbConnection, ConnectionManager).GetMySqlConnection()
            Dim sqlstr As String = AppResources.GetString(45210).TrimEnd("'"c) & "@Key" & AppResources.GetString(6854).TrimStart("'"c)

            Dim cmd As MySqlCommand = New MySqlCommand(sqlstr, conn)
            cmd.Parameters.AddWithValue("@Key", CStr(key))
            Dim reader As MySqlDataReader = cmd.ExecuteReader

            If reader.Read Then
                value.XuHao = CInt(reader.GetValue(0))
                value.YeWuYuanXingMing = CStr(reader.GetValue(1))
                value.YeWuYuanGongHao = CStr(reader.GetValue(2))
            End If
            reader.Close()
            Return value
        End Function

        Public Shared Function InsertRecord(ByVal record As Object) As Boolean
            Dim sql As String = AppResources.GetString(45300)
            ' Three VarChar parameters, in fixed order: two named by resources 19164 and 19180,
            ' and the third named by the prefix from resource 11596 joined to column name
            ' Struc(2). Their names must match the placeholders in the resource-45300 SQL.
            Dim pamrs() As MySqlParameter = {New MySqlParameter(AppResources.GetString(19164), MySqlDbType.VarChar), New MySqlParameter(AppResources.GetString(19180), MySqlDbType.VarChar), New MySqlParameter(AppResources.GetString(11596) & OperatorRecord.Struc(2), MySqlDbType.VarChar)}
            Dim conn As MySqlConnection = CType(AppConstants.DbConnection, ConnectionManager).GetMySqlConnection()
            Dim cmd As MySqlCommand = New MySqlCommand(sql, conn)

            If pamrs IsNot Nothing Then
                cmd.Parameters.AddRange(pamrs)
            End If
            ' Values are assigned after the parameters are added to the command; each array
            ' element is the same object held by cmd.Parameters, so the command sees them. The
            ' record argument must be an OperatorRecord, or the casts throw.
            pamrs(0).Value = CType(record, OperatorRecord).XuHao
            pamrs(1).Value = CType(record, OperatorRecord).YeWuYuanXingMing
            pamrs(2).Value = CType(record, OperatorRecord).YeWuYuanGongHao

            ' True only when the statement changed at least one row.
            Return cmd.ExecuteNonQuery > 0
        End Function

        ''' <summary>
        ''' Builds the same three parameters as InsertRecord and fills them the same way; only the
        ''' SQL text, from resource 45408, differs. Its WHERE condition therefore depends on
        ''' whichever of these three parameters that statement references.
        ''' </summary>
        Public Shared Function UpdateRecord(ByVal record As Object) As Boolean
            Dim sql As String = AppResources.GetString(45408)
            Dim pamrs() As MySqlParameter = {New MySqlParameter(AppResources.GetString(19164), MySqlDbType.VarChar), New MySqlParameter(AppResources.GetString(19180), MySqlDbType.VarChar), New MySqlParameter(AppResources.GetString(11596) & OperatorRecord.Struc(2), MySqlDbType.VarChar)}
            Dim conn As MySqlConnection = CType(AppConstants.DbConnection, ConnectionManager).GetMySqlConnection()
            Dim cmd As MySqlCommand = New MySqlCommand(sql, conn)

            If pamrs IsNot Nothing Then
                cmd.Parameters.AddRange(pamrs)
            End If
            pamrs(0).Value = CType(record, OperatorRecord).XuHao
            pamrs(1).Value = CType(record, OperatorRecord).YeWuYuanXingMing
            pamrs(2).Value = CType(record, OperatorRecord).YeWuYuanGongHao

            Return cmd.ExecuteNonQuery > 0
        End Function

        Public Shared Function DeleteRecord(ByVal key As Object) As Boolean
            Dim val As String = AppResources.GetString(45524).TrimEnd("'"c) & "@Key" & AppResources.GetString(6854).TrimStart("'"c)
            Dim conn As MySqlConnection = CType(AppConstants.DbConnection, ConnectionManager).GetMySqlConnection()
            Dim cmd As MySqlCommand = New MySqlCommand(val, conn)
            cmd.Parameters.AddWithValue("@Key", CStr(key))

            Dim cc As Integer = cmd.ExecuteNonQuery
            Return cc > 0
        End Function

        ''' <summary>
        ''' rarray is replaced, not appended to. It starts as a one-element array, and each row
        ''' grows it by one with ReDim Preserve.
        ''' </summary>
        Public Shared Function ReadColumnIntoArray(ByRef rarray() As String, ByVal conn As Object) As Boolean
            Dim sqlstr As String = AppResources.GetString(45584)
            Dim cmd As MySqlCommand = New MySqlCommand(sqlstr, CType(conn, MySqlConnection))
            Dim reader As MySqlDataReader = cmd.ExecuteReader
            ' Starting at -1 makes the first row land at index 0. For example, three rows take
            ' count to 0, 1 and 2, and rarray ends with three elements.
            Dim count As Long = -1
            ReDim rarray(0)

            Dim sj As Boolean = reader.HasRows
            If sj Then
                Do While reader.Read
                    count += 1
                    ReDim Preserve rarray(count)
                    rarray(count) = CStr(reader.GetValue(0))
                Loop
                reader.Close()
                Return True
            Else
                reader.Close()
                Return False
            End If
        End Function

        ''' <summary>
        ''' Builds the SELECT list from Struc starting at index 1, so Struc(0) is left out. For
        ''' example, if Struc has 4 names, last is 3 and the list is Struc(1), Struc(2), Struc(3),
        ''' with the resource-11396 separator between them but not after the last one.
        ''' </summary>
        Public Shared Function BuildReportTable(ByVal conn As Object) As DataTable
            Dim tablename As String = ""
            Dim sqlstr As String = ""
            Dim tdbmc As String = ""
            Dim last As Integer = OperatorRecord.Struc.Length - 1

            Dim kk As Boolean
            For xuhao As Integer = 1 To last
                kk = xuhao <> last

                If kk Then
                    tdbmc = tdbmc & OperatorRecord.Struc(xuhao) & AppResources.GetString(11396)
                Else
                    tdbmc = tdbmc & OperatorRecord.Struc(xuhao)
                End If
            Next

            sqlstr = AppResources.GetString(11402) & tdbmc & AppResources.GetString(45652)
            tablename = AppResources.GetString(10710)
            Dim retView As DataTable = FillTableFromCommand(sqlstr, tablename, conn)

            Return retView
        End Function

        Public Shared Function HasMatchingRow(ByVal key As Object, ByVal conn As Object) As Boolean
            Dim sqlstr As String = AppResources.GetString(45682).TrimEnd("'"c) & "@Key" & AppResources.GetString(6854).TrimStart("'"c)

            Dim cmd As MySqlCommand = New MySqlCommand(sqlstr, CType(conn, MySqlConnection))
            cmd.Parameters.AddWithValue("@Key", CStr(key))
            Dim reader As MySqlDataReader = cmd.ExecuteReader
            If reader.Read Then
                reader.Close()
                Return True
            Else
                reader.Close()
                Return False
            End If
        End Function

        ''' <summary>
        ''' Unlike BuildReportTable, this column loop starts at 0, so every Struc name is selected.
        ''' Position ck in the result set then matches Field(ck) in the copy loop below.
        ''' </summary>
        Public Shared Function MapReaderToRecord(ByVal key As Object, ByVal conn As Object) As OperatorRecord
            Dim val As New OperatorRecord
            Dim tp As Type = GetType(OperatorRecord)
            Dim sql As String = ""
            Dim last As Integer = OperatorRecord.Struc.Length - 1
            Dim kk As Boolean

            For ck As Integer = 0 To last
                kk = ck <> last
                If kk Then
                    sql = sql & OperatorRecord.Struc(ck) & AppResources.GetString(11396)
                Else
                    sql = sql & OperatorRecord.Struc(ck)
                End If
            Next

            Dim sqlstr As String = AppResources.GetString(11402) & sql & AppResources.GetString(45754).TrimEnd("'"c) & "@Key" & AppResources.GetString(6854).TrimStart("'"c)

            Dim cmd As MySqlCommand = New MySqlCommand(sqlstr, CType(conn, MySqlConnection))
            cmd.Parameters.AddWithValue("@Key", CStr(key))
            Dim reader As MySqlDataReader = cmd.ExecuteReader
            If reader.Read Then
                For ck As Integer = 0 To last
                    ' Copies each column into the property named Field(ck) through reflection.
                    ' Field must name an existing OperatorRecord property for every index from 0
                    ' to last, and each column value must be assignable to that property's type,
                    ' or GetProperty/SetValue fails. Without a matching row, the default record is
                    ' returned.
                    tp.GetProperty(OperatorRecord.Field(ck)).SetValue(val, reader.GetValue(ck), Nothing)
                Next
            End If
            reader.Close()

            Return val
        End Function

        ''' <summary>
        ''' Works the same way as MapReaderToRecord, selecting every Struc column and mapping it by
        ''' position through Field. Only the WHERE fragment differs, coming from resource 45810
        ''' instead of 45754.
        ''' </summary>
        Public Shared Function MapCommandToRecord(ByVal key As Object, ByVal conn As Object) As OperatorRecord
            Dim val As New OperatorRecord
            Dim tp As Type = GetType(OperatorRecord)
            Dim sql As String = ""
            Dim last As Integer = OperatorRecord.Struc.Length - 1
            Dim kk As Boolean

            For ck As Integer = 0 To last
                kk = ck <> last
                If kk Then
                    sql = sql & OperatorRecord.Struc(ck) & AppResources.GetString(11396)
                Else
                    sql = sql & OperatorRecord.Struc(ck)
                End If
            Next

            Dim sqlstr As String = AppResources.GetString(11402) & sql & AppResources.GetString(45810).TrimEnd("'"c) & "@Key" & AppResources.GetString(6854).TrimStart("'"c)

            Dim cmd As MySqlCommand = New MySqlCommand(sqlstr, CType(conn, MySqlConnection))
            cmd.Parameters.AddWithValue("@Key", CStr(key))
            Dim reader As MySqlDataReader = cmd.ExecuteReader
            If reader.Read Then
                For ck As Integer = 0 To last
                    tp.GetProperty(OperatorRecord.Field(ck)).SetValue(val, reader.GetValue(ck), Nothing)
                Next
            End If
            reader.Close()

            Return val
        End Function

        ''' <summary>
        ''' Builds an INSERT from columns 1..last and the matching named placeholders, and skips
        ''' index 0. Each placeholder is the resource-11596 prefix plus the column name, so it lines
        ''' up with the parameter names created below.
        ''' </summary>
        Public Shared Function SaveNewRecord(ByVal record As Object, ByVal dest As Object) As Boolean
            Dim rkeys As String = ""
            Dim rvalues As String = ""
            Dim last As Integer = OperatorRecord.Struc.Length - 1
            Dim kk As Boolean

            For i As Integer = 1 To last
                kk = i <> last

                If kk Then
                    rkeys = rkeys & OperatorRecord.Struc(i) & AppResources.GetString(11396)
                    rvalues = rvalues & AppResources.GetString(11596) & OperatorRecord.Struc(i) & AppResources.GetString(11396)
                Else
                    rkeys = rkeys & OperatorRecord.Struc(i)
                    rvalues = rvalues & AppResources.GetString(11596) & OperatorRecord.Struc(i)
                End If
            Next

            Dim sql As String = AppResources.GetString(45866) & rkeys & AppResources.GetString(11640) & rvalues & AppResources.GetString(11662)

            ' The array holds last elements, one per column from 1 to last, and field R goes into
            ' slot R-1. For example, last = 3 gives slots 0 to 2 for fields 1 to 3.
            Dim pamrs(last - 1) As MySqlParameter
            For R As Integer = 1 To last
                ' The MySqlDbType is chosen by comparing FieldType(R) with five resource strings.
                ' A type string that matches none of them leaves that slot Nothing, and the later
                ' Value assignment then fails. So every FieldType entry from 1 to last must be one
                ' of those five.
                If OperatorRecord.FieldType(R) = AppResources.GetString(11668) Then
                    pamrs(R - 1) = New MySqlParameter(AppResources.GetString(11596) & OperatorRecord.Struc(R), MySqlDbType.DateTime)
                ElseIf OperatorRecord.FieldType(R) = AppResources.GetString(10438) Then
                    pamrs(R - 1) = New MySqlParameter(AppResources.GetString(11596) & OperatorRecord.Struc(R), MySqlDbType.VarChar)
                ElseIf OperatorRecord.FieldType(R) = AppResources.GetString(11676) Then
                    pamrs(R - 1) = New MySqlParameter(AppResources.GetString(11596) & OperatorRecord.Struc(R), MySqlDbType.Int32)
                ElseIf OperatorRecord.FieldType(R) = AppResources.GetString(11686) Then
                    pamrs(R - 1) = New MySqlParameter(AppResources.GetString(11596) & OperatorRecord.Struc(R), MySqlDbType.Decimal)
                ElseIf OperatorRecord.FieldType(R) = AppResources.GetString(11696) Then
                    pamrs(R - 1) = New MySqlParameter(AppResources.GetString(11596) & OperatorRecord.Struc(R), MySqlDbType.MediumBlob)
                End If
            Next

            Dim cmd As MySqlCommand = New MySqlCommand(sql, CType(dest, MySqlConnection))
            If pamrs IsNot Nothing Then
                cmd.Parameters.AddRange(pamrs)
            End If

            Dim tp As Type = GetType(OperatorRecord)
            For f As Integer = 1 To last
                ' Reads each value from record through reflection, using the property named
                ' Field(f). record must be an OperatorRecord, or at least expose those properties.
                pamrs(f - 1).Value = tp.GetProperty(OperatorRecord.Field(f)).GetValue(record, Nothing)
            Next

            Dim cc As Integer = cmd.ExecuteNonQuery
            Return cc > 0
        End Function

        Public Shared Function SaveExistingRecord(ByVal record As Object, ByVal key As Object, ByVal dest As Object) As Boolean
            Dim dbmc As String = ""
            Dim last As Integer = OperatorRecord.Struc.Length - 1
            Dim kk As Boolean

            For Fld As Integer = 1 To last
                kk = Fld <> last

                If kk Then
                    dbmc = dbmc & OperatorRecord.Struc(Fld) & AppResources.GetString(11704) & OperatorRecord.Struc(Fld) & AppResources.GetString(11396)
                Else
                    dbmc = dbmc & OperatorRecord.Struc(Fld) & AppResources.GetString(11704) & OperatorRecord.Struc(Fld)
                End If
            Next

            Dim rsql As String = AppResources.GetString(45906) & dbmc & AppResources.GetString(45950).TrimEnd("'"c) & "@Key" & AppResources.GetString(6854).TrimStart("'"c)

            Dim pamrs(last - 1) As MySqlParameter
            For R As Integer = 1 To last
                If OperatorRecord.FieldType(R) = AppResources.GetString(11668) Then
                    pamrs(R - 1) = New MySqlParameter(AppResources.GetString(11596) & OperatorRecord.Struc(R), MySqlDbType.DateTime)
                ElseIf OperatorRecord.FieldType(R) = AppResources.GetString(10438) Then
                    pamrs(R - 1) = New MySqlParameter(AppResources.GetString(11596) & OperatorRecord.Struc(R), MySqlDbType.VarChar)
                ElseIf OperatorRecord.FieldType(R) = AppResources.GetString(11676) Then
                    pamrs(R - 1) = New MySqlParameter(AppResources.GetString(11596) & OperatorRecord.Struc(R), MySqlDbType.Int32)
                ElseIf OperatorRecord.FieldType(R) = AppResources.GetString(11686) Then
                    pamrs(R - 1) = New MySqlParameter(AppResources.GetString(11596) & OperatorRecord.Struc(R), MySqlDbType.Decimal)
                ElseIf OperatorRecord.FieldType(R) = AppResources.GetString(11696) Then
                    pamrs(R - 1) = New MySqlParameter(AppResources.GetString(11596) & OperatorRecord.Struc(R), MySqlDbType.MediumBlob)
                End If
            Next

            Dim cmd As MySqlCommand = New MySqlCommand(rsql, CType(dest, MySqlConnection))
            ' @Key is added before the field parameters. Parameters are matched by name, so this
            ' order does not affect which value each placeholder receives.
            cmd.Parameters.AddWithValue("@Key", CStr(key))
            If pamrs IsNot Nothing Then
                cmd.Parameters.AddRange(pamrs)
            End If

            Dim tp As Type = GetType(OperatorRecord)
            For f As Integer = 1 To last
                pamrs(f - 1).Value = tp.GetProperty(OperatorRecord.Field(f)).GetValue(record, Nothing)
            Next

            ' Returns True if at least one row matched the key and was updated. A missing key
            ' gives False.
            Dim e As Integer = cmd.ExecuteNonQuery
            Return e > 0
        End Function

        ''' <summary>
        ''' Runs the resource-45982 statement for a single key on the caller's connection. It
        ''' returns True when one or more rows are affected and False when none are.
        ''' </summary>
        Public Shared Function ExecuteAndCheckAffected(ByVal key As Object, ByVal conn As Object) As Boolean
            Dim val As String = AppResources.GetString(45982).TrimEnd("'"c) & "@Key" & AppResources.GetString(6854).TrimStart("'"c)
            Dim cmd As MySqlCommand = New MySqlCommand(val, CType(conn, MySqlConnection))
            cmd.Parameters.AddWithValue("@Key", CStr(key))

            Dim cc As Integer = cmd.ExecuteNonQuery
            Return cc > 0
        End Function
    End Class
End Namespace
