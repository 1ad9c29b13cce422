' Reads and writes rows of the TB_KuaiJian table through MySql.Data commands, returning
' DataTables, Booleans, counts, string arrays, BillCount or OutboundRecord objects. One group of
' methods writes fixed column lists into its SQL and gets its connection from
' AppConstants.DbConnection. Another group builds column lists, placeholders and parameters from
' the parallel OutboundRecord arrays ColumnNames, ColumnTypes and PropertyNames, and uses
' reflection to move values between a record and a command. Date filters take DateTimePicker
' values formatted as yyyy-MM-dd and compare them inclusively against ChuKuRiQi. Values placed
' directly into SQL text pass through EscapeValue, while the insert and update methods bind record
' values through MySqlParameter objects.
Imports MySql.Data.MySqlClient
Imports Localization
Imports Messages
Imports OutboundData

Namespace Warehouse
    ''' <summary>
    ''' Some methods open their connection through AppConstants.DbConnection, and others take a connection
    ''' passed in as Object. ExecuteReader and ExecuteNonQuery need that connection already open.
    ''' </summary>
    Friend Class DatabaseGateway

        ''' <summary>
        ''' 根据时间区间取快件列表
        ''' </summary>
        Public Shared Function QueryTableByDateRange(ByVal StartDate As Object, ByVal EndDate As Object) As DataTable
            ' Returns each row's DanHao with two joined names, filtered on ChuKuRiQi between the
            ' two pickers' dates, both ends included.
            Dim DT As DataTable
            Dim TableName As String
            Dim sql As String
            Dim cs As MySqlConnection
            cs = AppConstants.DbConnection.GetMySqlConnection()
            ' Only the date part of each picker value goes into the text, so the time shown is
            ' ignored. The left joins keep rows with no matching TB_ChuZhan or TB_GaoXiao entry,
            ' and their name columns come back as DBNull.
            sql = "SELECT a.DanHao,b.Name as ShouJianRen,c.Name as LingQuRen from TB_KuaiJian a left join TB_ChuZhan b ON a.ShouJianRenID=b.ID left join TB_GaoXiao c ON a.LingQuRenID=c.ID WHERE a.ChuKuRiQi>='" & Format(CType(StartDate, DateTimePicker).Value, "yyyy-MM-dd") & "' and ChuKuRiQi<='" & Format(CType(EndDate, DateTimePicker).Value, "yyyy-MM-dd") & "'"
            ' SearchTable uses this same resource 10710 for the table name, so both methods return
            ' tables with the same name.
            TableName = AppResources.GetString(10710)
            ' The connection from AppConstants.DbConnection is passed on, so errors in the query
            ' are handled the way FillDataTableFromQuery handles them.
            DT = FillDataTableFromQuery(sql, TableName, cs)
            Return DT
        End Function

        ''' <summary>
        ''' The parameter named ConnectionString must hold a MySqlConnection object, because the
        ''' DirectCast below throws for any other type, a string included.
        ''' </summary>
        Public Shared Function FillDataTableFromQuery(ByVal strSql As Object, ByVal tableName As Object, ByVal ConnectionString As Object) As DataTable
            Dim mda As MySqlDataAdapter
            Dim ds As DataSet
            Dim dt As DataTable
            Dim sql As String
            Dim cmd As MySqlCommand
            mda = New MySqlDataAdapter()
            ds = New DataSet()
            dt = New DataTable()
            sql = CStr(strSql)
            cmd = New MySqlCommand(sql, DirectCast(ConnectionString, MySqlConnection))
            Try
                mda.SelectCommand = cmd
                ' Fill adds a table with the given name to ds and loads every row returned by the
                ' query.
                mda.Fill(ds, CStr(tableName))
                dt = ds.Tables(CStr(tableName))
                Return dt
            Catch ex As Exception
                ' On any failure, the caller gets the empty table created before the Try, with no
                ' columns, and no exception reaches it.
                Return dt
            End Try
        End Function

        ''' <summary>
        ''' Reports whether at least one TB_KuaiJian row has this DanHao. No row data is read.
        ''' </summary>
        Public Shared Function RecordExists(ByVal DanHao As Object) As Boolean
            Dim re As Boolean
            Dim sql As String
            Dim da As MySqlCommand
            Dim dr As MySqlDataReader
            Dim cs As MySqlConnection
            cs = AppConstants.DbConnection.GetMySqlConnection()
            ' The value is escaped and then written between single quotes in the SQL text. A
            ' Nothing value becomes an empty string.
            sql = "SELECT * FROM TB_KuaiJian WHERE DanHao='" & EscapeValue(DanHao) & "'"
            da = New MySqlCommand(sql, cs)
            dr = da.ExecuteReader
            ' A single successful Read decides the result. Duplicate DanHao rows give the same
            ' True as one row.
            If dr.Read = True Then
                dr.Close()
                re = True
            Else
                dr.Close()
                re = False
            End If
            Return re
        End Function

        ''' <summary>
        ''' Fills an OutboundRecord from the first row found for the DanHao. When no row matches,
        ''' the returned record keeps the default values from New.
        ''' </summary>
        Public Shared Function ReadOutboundRecord(ByVal DanHao As Object) As OutboundRecord
            Dim re As OutboundRecord
            Dim sql As String
            Dim da As MySqlCommand
            Dim dr As MySqlDataReader
            Dim cs As MySqlConnection
            re = New OutboundRecord
            cs = AppConstants.DbConnection.GetMySqlConnection()
            ' The SQL text starts with resource 18802. The quote appended after the escaped value
            ' must close a literal that this resource text opens.
            sql = AppResources.GetString(18802) & EscapeValue(DanHao) & "'"
            da = New MySqlCommand(sql, cs)
            dr = da.ExecuteReader
            If dr.Read = True Then
                ' Columns are read by position 0 to 7, so the select list in resource 18802 must
                ' return them in this order. A DBNull in any of them makes its conversion throw,
                ' and the exception leaves the method.
                re.SequenceNumber = CInt(dr.GetValue(0))
                re.ShipmentDate = CDate(dr.GetValue(1))
                re.BillNumber = CStr(dr.GetValue(2))
                re.ZhongLiang = CDec(dr.GetValue(3))
                re.CangWei = CStr(dr.GetValue(4))
                re.YeWuYuanXingMing = CStr(dr.GetValue(5))
                re.YeWuYuanGongHao = CStr(dr.GetValue(6))
                re.WenTiShuoMing = CStr(dr.GetValue(7))
                dr.Close()
            Else
                dr.Close()
            End If
            Return re
        End Function

        ''' <summary>
        ''' 添加当个快件
        ''' </summary>
        Public Shared Function InsertRecord(ByVal KuaiJian As Object) As Boolean
            ' Inserts one record with named parameters. SiXuHao is taken from the record, so the
            ' caller supplies the sequence number.
            Dim re As Boolean
            Dim sql As String
            Dim da As MySqlCommand
            Dim cs As MySqlConnection
            Dim rec As OutboundRecord = CType(KuaiJian, OutboundRecord)
            sql = "INSERT INTO TB_KuaiJian(SiXuHao,ChuKuRiQi,CangWei,DanHao,YeWuYuanXingMing,YeWuYuanGongHao,ZhongLiang,WenTiShuoMing)VALUES(@XuHao,@ChuKuRiQi,@CangWei,@DanHao,@YeWuYuanXingMing,@YeWuYuanGongHao,@ZhongLiang,@WenTiShuoMing)"
            ' The parameters are listed in a different order from the placeholders in the SQL.
            ' Binding is by name, so the order only matters for the index assignments below, where
            ' CAN(2) is @DanHao and CAN(3) is @ZhongLiang.
            Dim CAN() As MySqlParameter = {New MySqlParameter("@XuHao", MySqlDbType.Int32),
                                           New MySqlParameter("@ChuKuRiQi", MySqlDbType.DateTime),
                                           New MySqlParameter("@DanHao", MySqlDbType.VarChar),
                                           New MySqlParameter("@ZhongLiang", MySqlDbType.Decimal),
                                           New MySqlParameter("@CangWei", MySqlDbType.VarChar),
                                           New MySqlParameter("@YeWuYuanXingMing", MySqlDbType.VarChar),
                                           New MySqlParameter("@YeWuYuanGongHao", MySqlDbType.VarChar),
                                           New MySqlParameter("@WenTiShuoMing", MySqlDbType.VarChar)}
            cs = AppConstants.DbConnection.GetMySqlConnection()
            da = New MySqlCommand(sql, cs)
            If CAN IsNot Nothing Then
                da.Parameters.AddRange(CAN)
            End If
            ' Values are assigned after AddRange. This works because the command holds these same
            ' parameter objects.
            CAN(0).Value = rec.SequenceNumber
            CAN(1).Value = rec.ShipmentDate
            CAN(2).Value = rec.BillNumber
            CAN(3).Value = rec.ZhongLiang
            CAN(4).Value = rec.CangWei
            CAN(5).Value = rec.YeWuYuanXingMing
            CAN(6).Value = rec.YeWuYuanGongHao
            CAN(7).Value = rec.WenTiShuoMing
            ' True when the insert reports at least one affected row.
            re = da.ExecuteNonQuery > 0
            Return re
        End Function

        ''' <summary>
        ''' Overwrites every stored column except SiXuHao on the row whose SiXuHao equals the
        ''' record's SequenceNumber.
        ''' </summary>
        Public Shared Function UpdateRecord(ByVal KuaiJian As Object) As Boolean
            Dim re As Boolean
            Dim da As MySqlCommand
            Dim cs As MySqlConnection
            Dim rec As OutboundRecord = CType(KuaiJian, OutboundRecord)
            Dim sql As String = "UPDATE TB_KuaiJian SET ChuKuRiQi=@ChuKuRiQi,DanHao=@DanHao,CangWei=@CangWei,ZhongLiang=@ZhongLiang,YeWuYuanXingMing=@YeWuYuanXingMing,YeWuYuanGongHao=@YeWuYuanGongHao,WenTiShuoMing=@WenTiShuoMing WHERE SiXuHao=@XuHao;"
            Dim CAN() As MySqlParameter = {New MySqlParameter("@XuHao", MySqlDbType.Int32),
                                           New MySqlParameter("@ChuKuRiQi", MySqlDbType.DateTime),
                                           New MySqlParameter("@DanHao", MySqlDbType.VarChar),
                                           New MySqlParameter("@ZhongLiang", MySqlDbType.Decimal),
                                           New MySqlParameter("@CangWei", MySqlDbType.VarChar),
                                           New MySqlParameter("@YeWuYuanXingMing", MySqlDbType.VarChar),
                                           New MySqlParameter("@YeWuYuanGongHao", MySqlDbType.VarChar),
                                           New MySqlParameter("@WenTiShuoMing", MySqlDbType.VarChar)}
            cs = AppConstants.DbConnection.GetMySqlConnection()
            da = New MySqlCommand(sql, cs)
            If CAN IsNot Nothing Then
                da.Parameters.AddRange(CAN)
            End If
            ' CAN(0) goes into the WHERE clause through @XuHao. The other seven values replace the
            ' stored columns.
            CAN(0).Value = rec.SequenceNumber
            CAN(1).Value = rec.ShipmentDate
            CAN(2).Value = rec.BillNumber
            CAN(3).Value = rec.ZhongLiang
            CAN(4).Value = rec.CangWei
            CAN(5).Value = rec.YeWuYuanXingMing
            CAN(6).Value = rec.YeWuYuanGongHao
            CAN(7).Value = rec.WenTiShuoMing
            Dim jg As Integer
            jg = da.ExecuteNonQuery()
            ' False when no row has that SiXuHao, and also when ExecuteNonQuery reports zero
            ' affected rows.
            re = jg > 0
            Return re
        End Function

        ''' <summary>
        ''' Runs the statement made from resource 19410 followed by the escaped value and a closing
        ''' quote. The result is True when at least one row is affected.
        ''' </summary>
        Public Shared Function ExecuteStatement(ByVal Value As Object) As Boolean
            Dim sql As String
            Dim cs As MySqlConnection
            Dim da As MySqlCommand
            sql = AppResources.GetString(19410) & EscapeValue(Value) & "'"
            cs = AppConstants.DbConnection.GetMySqlConnection()
            da = New MySqlCommand(sql, cs)
            Return da.ExecuteNonQuery() > 0
        End Function

        ''' <summary>
        ''' 按条件取快件单号
        ''' </summary>
        Public Shared Function ReadFirstColumn(ByRef DanHaoArray() As String, ByVal str_sj_rq_b As Object,
                                               ByVal str_sj_rq_e As Object, ByVal CS As Object) As Boolean
            ' DanHaoArray is ByRef, so the caller's variable is replaced. With rows found, it ends
            ' with exactly one element per row. With none, it stays a single element holding
            ' Nothing and the method returns False.
            Dim re As Boolean
            Dim sql As String
            Dim da As MySqlCommand
            Dim dr As MySqlDataReader
            Dim i As Long
            sql = "SELECT DanHao from TB_KuaiJian  WHERE ChuKuRiQi>='" & Format(CType(str_sj_rq_b, DateTimePicker).Value, "yyyy-MM-dd") & "' and ChuKuRiQi<='" & Format(CType(str_sj_rq_e, DateTimePicker).Value, "yyyy-MM-dd") & "'"
            da = New MySqlCommand(sql, DirectCast(CS, MySqlConnection))
            dr = da.ExecuteReader
            ' i starts at -1 so that the first row increments it to index 0. For example, three
            ' rows move i through 0, 1 and 2, and the array ends with length 3.
            i = -1
            ' This one-element array is what the caller keeps when no rows come back. With rows,
            ' ReDim Preserve resizes it on every row.
            ReDim DanHaoArray(0)
            ' HasRows decides the result before any row is read, so True means at least one DanHao
            ' was stored.
            If dr.HasRows Then
                While dr.Read = True
                    i = i + 1
                    ReDim Preserve DanHaoArray(i)
                    DanHaoArray(i) = CStr(dr.GetValue(0))
                End While
                dr.Close()
                re = True
            Else
                dr.Close()
                re = False
            End If
            Return re
        End Function

        ''' <summary>
        ''' Counts through a query made from resource 19576, the escaped DanHao, resource 19674 and
        ''' the inclusive date range. The count is returned in a new BillCount.
        ''' </summary>
        Public Shared Function FindEntity(ByVal DanHao As Object, ByVal str_sj_rq_b As Object,
                                          ByVal str_sj_rq_e As Object, ByVal CS As Object) As BillCount
            Dim dr As MySqlDataReader
            Dim re As New BillCount
            Try
                Dim sql As String = AppResources.GetString(19576) & EscapeValue(DanHao) & AppResources.GetString(19674) & Format(CType(str_sj_rq_b, DateTimePicker).Value, "yyyy-MM-dd") & "' and ChuKuRiQi<='" & Format(CType(str_sj_rq_e, DateTimePicker).Value, "yyyy-MM-dd") & "'"
                Dim da As New MySqlCommand(sql, DirectCast(CS, MySqlConnection))
                dr = da.ExecuteReader
                ' Only the first matching row is read, and only its first column goes into Quantity.
                If dr.Read = True Then
                    ' GetInt32 throws on DBNull or a non-integer value. The reader is still open
                    ' then, and the Catch below closes it.
                    re.Quantity = dr.GetInt32(0)
                    dr.Close()
                    Return re
                End If
                dr.Close()
                Return re
            Catch ex As Exception
                ' If ExecuteReader threw, dr is still Nothing. The inner Try absorbs the failure
                ' from closing it, so the method still returns the record with its default Quantity.
                Try
                    dr.Close()
                Catch ex2 As Exception
                End Try
                Return re
            End Try
        End Function

        ''' <summary>
        ''' Returns every OutboundRecord column except column 0 for rows whose ChuKuRiQi falls in
        ''' the inclusive date range.
        ''' </summary>
        Public Shared Function SearchTable(ByVal StartDate As Object, ByVal EndDate As Object, ByVal CS As Object) As DataTable
            Dim DT As DataTable
            Dim TableName As String
            Dim sql As String
            Dim Fields As String
            Dim Count As Integer
            TableName = ""
            sql = ""
            Fields = ""
            ' Count is the last valid index of ColumnNames. An array with a single name makes
            ' Count 0, so the loop never runs and Fields stays empty.
            Count = OutboundRecord.ColumnNames.Length - 1
            ' Column 0 is skipped. The separator goes between fields and never after the last.
            ' With 4 column names, fields 1, 2 and 3 are joined by two separators.
            For i As Integer = 1 To Count
                If i <> Count Then
                    Fields = Fields & OutboundRecord.ColumnNames(i) & AppResources.GetString(11396)
                Else
                    Fields = Fields & OutboundRecord.ColumnNames(i)
                End If
            Next
            ' Resource 11402 comes before the field list, and resource 19718 comes between the
            ' field list and the start date.
            sql = AppResources.GetString(11402) & Fields & AppResources.GetString(19718) & Format(CType(StartDate, DateTimePicker).Value, "yyyy-MM-dd") & "' and ChuKuRiQi<='" & Format(CType(EndDate, DateTimePicker).Value, "yyyy-MM-dd") & "'"
            TableName = AppResources.GetString(10710)
            ' Failures come back as the empty table from FillDataTableFromQuery, not as an
            ' exception.
            DT = FillDataTableFromQuery(sql, TableName, CS)
            Return DT
        End Function

        ''' <summary>
        ''' 查寻是否有该快件
        ''' </summary>
        Public Shared Function HasMatchingRow(ByVal strDanHao As Object, ByVal CS As Object) As Boolean
            ' Same check as RecordExists, but it selects only SiXuHao and uses the connection the
            ' caller passes in, which must already be open.
            Dim re As Boolean
            Dim sql As String
            Dim da As MySqlCommand
            Dim dr As MySqlDataReader
            sql = "SELECT SiXuHao FROM TB_KuaiJian WHERE DanHao='" & EscapeValue(strDanHao) & "'"
            da = New MySqlCommand(sql, DirectCast(CS, MySqlConnection))
            dr = da.ExecuteReader
            If dr.Read = True Then
                dr.Close()
                re = True
            Else
                dr.Close()
                re = False
            End If
            Return re
        End Function

        ''' <summary>
        ''' Loads the row matching the escaped value into a new OutboundRecord by reflection. Column
        ''' j is mapped to the property named by PropertyNames(j).
        ''' </summary>
        Public Shared Function MapOutboundRecord(ByVal Value As Object, ByVal CS As Object) As OutboundRecord
            Dim re As OutboundRecord
            Dim tp As Type
            Dim Fields As String
            Dim Count As Integer
            Dim sql As String
            Dim da As MySqlCommand
            Dim dr As MySqlDataReader
            re = New OutboundRecord
            tp = GetType(OutboundRecord)
            Fields = ""
            Count = OutboundRecord.ColumnNames.Length - 1
            ' Unlike SearchTable and the insert and update builders, this loop starts at 0, so
            ' column 0 is both selected and mapped.
            For i As Integer = 0 To Count
                If i <> Count Then
                    Fields = Fields & OutboundRecord.ColumnNames(i) & AppResources.GetString(11396)
                Else
                    Fields = Fields & OutboundRecord.ColumnNames(i)
                End If
            Next
            ' Resource 19850 comes between the field list and the key value, and the appended
            ' quote closes that value's literal.
            sql = AppResources.GetString(11402) & Fields & AppResources.GetString(19850) & EscapeValue(Value) & "'"
            da = New MySqlCommand(sql, DirectCast(CS, MySqlConnection))
            dr = da.ExecuteReader
            If dr.Read = True Then
                For j As Integer = 0 To Count
                    ' SetValue does no type conversion, so each column's runtime type must match
                    ' its property type. A DBNull or a mismatched type makes the call throw.
                    tp.GetProperty(CStr(OutboundRecord.PropertyNames(j))).SetValue(re, dr.GetValue(j), Nothing)
                Next
                dr.Close()
            Else
                dr.Close()
            End If
            ' When no row matches, the record keeps the defaults from New.
            Return re
        End Function

        ''' <summary>
        ''' Runs an insert built from the column metadata. It covers columns 1 to Count only, so
        ''' column 0 is never written.
        ''' </summary>
        Public Shared Function InsertObject(ByVal KuaiJian As Object, ByVal CS As Object) As Boolean
            Dim Fields As String
            Dim Values As String
            Dim Count As Integer
            Dim sql As String
            Dim da As MySqlCommand
            Dim tp As Type
            Fields = ""
            Values = ""
            ' Count is the last valid index of ColumnNames, and the loops below run from 1 up to
            ' it.
            Count = OutboundRecord.ColumnNames.Length - 1
            For i As Integer = 1 To Count
                If i <> Count Then
                    Fields = Fields & OutboundRecord.ColumnNames(i) & AppResources.GetString(11396)
                    ' Placeholder names are built from the resource 11596 prefix plus the column name,
                    ' so they match the parameter names created below.
                    Values = Values & AppResources.GetString(11596) & OutboundRecord.ColumnNames(i) & AppResources.GetString(11396)
                Else
                    Fields = Fields & OutboundRecord.ColumnNames(i)
                    Values = Values & AppResources.GetString(11596) & OutboundRecord.ColumnNames(i)
                End If
            Next
            ' The final text is resource 19898, the column list, resource 11640, the placeholder
            ' list, then resource 11662.
            sql = AppResources.GetString(19898) & Fields & AppResources.GetString(11640) & Values & AppResources.GetString(11662)
            ' The array holds Count slots, one per column from 1 to Count, at index i - 1. With 5
            ' column names, Count is 4 and CAN(3) has 4 elements.
            Dim CAN(Count - 1) As MySqlParameter
            For i As Integer = 1 To Count
                ' Each column type from 1 to Count has to equal one of these five type strings. If it
                ' matches none, its slot stays Nothing and setting its value below fails.
                If CStr(OutboundRecord.ColumnTypes(i)) = AppResources.GetString(11668) Then
                    CAN(i - 1) = New MySqlParameter(AppResources.GetString(11596) & OutboundRecord.ColumnNames(i), MySqlDbType.DateTime)
                ElseIf CStr(OutboundRecord.ColumnTypes(i)) = AppResources.GetString(10438) Then
                    CAN(i - 1) = New MySqlParameter(AppResources.GetString(11596) & OutboundRecord.ColumnNames(i), MySqlDbType.VarChar)
                ElseIf CStr(OutboundRecord.ColumnTypes(i)) = AppResources.GetString(11676) Then
                    CAN(i - 1) = New MySqlParameter(AppResources.GetString(11596) & OutboundRecord.ColumnNames(i), MySqlDbType.Int32)
                ElseIf CStr(OutboundRecord.ColumnTypes(i)) = AppResources.GetString(11686) Then
                    CAN(i - 1) = New MySqlParameter(AppResources.GetString(11596) & OutboundRecord.ColumnNames(i), MySqlDbType.Decimal)
                ElseIf CStr(OutboundRecord.ColumnTypes(i)) = AppResources.GetString(11696) Then
                    CAN(i - 1) = New MySqlParameter(AppResources.GetString(11596) & OutboundRecord.ColumnNames(i), MySqlDbType.MediumBlob)
                End If
            Next
            ' CS must be an open MySqlConnection, because ExecuteNonQuery below does not open it.
            da = New MySqlCommand(sql, DirectCast(CS, MySqlConnection))
            If CAN IsNot Nothing Then
                da.Parameters.AddRange(CAN)
            End If
            tp = GetType(OutboundRecord)
            For i As Integer = 1 To Count
                ' PropertyNames(i) must name a property of OutboundRecord, and its position must
                ' match ColumnNames(i). Otherwise GetProperty returns Nothing and the call
                ' fails.
                CAN(i - 1).Value = tp.GetProperty(CStr(OutboundRecord.PropertyNames(i))).GetValue(KuaiJian, Nothing)
            Next
            ' True when the insert reports at least one affected row.
            Return da.ExecuteNonQuery() > 0
        End Function

        ''' <summary>
        ''' Updates columns 1 to Count from the record's properties on the row selected by the
        ''' escaped Value. Column 0 is neither set nor used as the key.
        ''' </summary>
        Public Shared Function UpdateObject(ByVal KuaiJian As Object, ByVal Value As Object, ByVal CS As Object) As Boolean
            Dim Fields As String
            Dim Count As Integer
            Dim sql As String
            Dim da As MySqlCommand
            Dim tp As Type
            Fields = ""
            Count = OutboundRecord.ColumnNames.Length - 1
            For i As Integer = 1 To Count
                If i <> Count Then
                    ' Each column name appears twice with resource 11704 between the two. The
                    ' second occurrence must line up with the parameter names built below from
                    ' resource 11596 and the column name.
                    Fields = Fields & OutboundRecord.ColumnNames(i) & AppResources.GetString(11704) & OutboundRecord.ColumnNames(i) & AppResources.GetString(11396)
                Else
                    Fields = Fields & OutboundRecord.ColumnNames(i) & AppResources.GetString(11704) & OutboundRecord.ColumnNames(i)
                End If
            Next
            ' Resource 19936 starts the statement and resource 19978 comes before the quoted key
            ' value. The key is written into the SQL text, not bound as a parameter.
            sql = AppResources.GetString(19936) & Fields & AppResources.GetString(19978) & EscapeValue(Value) & "'"
            ' The sizing and type matching are the same as in InsertObject. A column type that
            ' matches none of the five type strings leaves a Nothing slot, and the value
            ' assignment below then fails.
            Dim CAN(Count - 1) As MySqlParameter
            For i As Integer = 1 To Count
                If CStr(OutboundRecord.ColumnTypes(i)) = AppResources.GetString(11668) Then
                    CAN(i - 1) = New MySqlParameter(AppResources.GetString(11596) & OutboundRecord.ColumnNames(i), MySqlDbType.DateTime)
                ElseIf CStr(OutboundRecord.ColumnTypes(i)) = AppResources.GetString(10438) Then
                    CAN(i - 1) = New MySqlParameter(AppResources.GetString(11596) & OutboundRecord.ColumnNames(i), MySqlDbType.VarChar)
                ElseIf CStr(OutboundRecord.ColumnTypes(i)) = AppResources.GetString(11676) Then
                    CAN(i - 1) = New MySqlParameter(AppResources.GetString(11596) & OutboundRecord.ColumnNames(i), MySqlDbType.Int32)
                ElseIf CStr(OutboundRecord.ColumnTypes(i)) = AppResources.GetString(11686) Then
                    CAN(i - 1) = New MySqlParameter(AppResources.GetString(11596) & OutboundRecord.ColumnNames(i), MySqlDbType.Decimal)
                ElseIf CStr(OutboundRecord.ColumnTypes(i)) = AppResources.GetString(11696) Then
                    CAN(i - 1) = New MySqlParameter(AppResources.GetString(11596) & OutboundRecord.ColumnNames(i), MySqlDbType.MediumBlob)
                End If
            Next
            da = New MySqlCommand(sql, DirectCast(CS, MySqlConnection))
            If CAN IsNot Nothing Then
                da.Parameters.AddRange(CAN)
            End If
            tp = GetType(OutboundRecord)
            For i As Integer = 1 To Count
                ' GetValue needs KuaiJian to be an instance of OutboundRecord. Any other object
                ' makes reflection throw before the command runs.
                CAN(i - 1).Value = tp.GetProperty(CStr(OutboundRecord.PropertyNames(i))).GetValue(KuaiJian, Nothing)
            Next
            ' True when at least one row is changed.
            Return da.ExecuteNonQuery() > 0
        End Function

        ''' <summary>
        ''' Runs the statement from resource 20004 with the escaped value as its quoted key. The
        ''' result is True when at least one row is removed.
        ''' </summary>
        Public Shared Function DeleteObject(ByVal Value As Object, ByVal CS As Object) As Boolean
            Dim sql As String
            Dim da As MySqlCommand
            sql = AppResources.GetString(20004) & EscapeValue(Value) & "'"
            da = New MySqlCommand(sql, DirectCast(CS, MySqlConnection))
            Return da.ExecuteNonQuery() > 0
        End Function

        ''' <summary>
        ''' Takes Date values directly instead of pickers, and formats only their date parts for the
        ''' inclusive ChuKuRiQi range.
        ''' </summary>
        Public Shared Function CountRecordsBetween(ByVal StartDate As Date, ByVal EndDate As Date, ByVal cs As Object) As Long
            Dim dr As MySqlDataReader
            Dim result As Long = 0
            Try
                Dim sql As String = "SELECT count(ID)  FROM TB_KuaiJian WHERE ChuKuRiQi>='" & Format(StartDate, "yyyy-MM-dd") & "' and ChuKuRiQi<='" & Format(EndDate, "yyyy-MM-dd") & "';"
                Dim da As New MySqlCommand(sql, DirectCast(cs, MySqlConnection))
                dr = da.ExecuteReader
                If dr.Read = True Then
                    ' The Int32 read is widened into the Long result. If the read throws, result
                    ' stays 0.
                    result = dr.GetInt32(0)
                    dr.Close()
                    Return result
                End If
                dr.Close()
                Return result
            Catch ex As Exception
                Try
                    ' If ExecuteReader threw, dr is still Nothing. The inner Try absorbs the
                    ' failure from closing it.
                    dr.Close()
                Catch ex2 As Exception
                End Try
                Return result
            End Try
        End Function

        ''' <summary>
        ''' Used for every value written between quotes in SQL text. Nothing becomes an empty
        ''' string, and any other value is converted with CStr first, which throws for DBNull.
        ''' </summary>
        Private Shared Function EscapeValue(ByVal Value As Object) As String
            If Value Is Nothing Then
                Return ""
            End If
            ' MySqlHelper.EscapeString escapes characters such as quotes and backslashes. The
            ' callers add the surrounding single quotes themselves.
            Return MySqlHelper.EscapeString(CStr(Value))
        End Function

    End Class
End Namespace
