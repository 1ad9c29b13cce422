Imports MySql.Data.MySqlClient

Namespace InboundData
    ''' <summary>
    ''' Counts, lists and deletes the inbound records (TB_RuKu, by entry date RuKuRiQi and bill
    ''' number DanHao): the dashboard's inbound count beside the outbound count of
    ''' Warehouse.DatabaseGateway.CountRecordsBetween, and the side list and delete of the inbound
    ''' record browsers. The connection passed in must be open.
    ''' </summary>
    Friend Class DateRangeCounter

        ''' <summary>
        ''' 时间区间内的入库数量. Both bounds are inclusive and keep their time of day.
        ''' </summary>
        Public Shared Function CountRecordsBetween(ByVal StartDate As Date, ByVal EndDate As Date, ByVal cs As Object) As Long
            Dim da As New MySqlCommand("SELECT count(ID) FROM TB_RuKu WHERE RuKuRiQi>=@Start and RuKuRiQi<=@End", DirectCast(cs, MySqlConnection))
            da.Parameters.AddWithValue("@Start", StartDate)
            da.Parameters.AddWithValue("@End", EndDate)
            Try
                Return CLng(da.ExecuteScalar())
            Catch ex As Exception
                ' As with Warehouse.DatabaseGateway.CountRecordsBetween, a failed query counts 0.
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' 按时间区间取入库单号, each once. With no rows the array holds one Nothing and the result
        ''' is False, as DatabaseGateway.ReadFirstColumn does.
        ''' </summary>
        Public Shared Function ReadFirstColumn(ByRef DanHaoArray() As String, ByVal str_sj_rq_b As Object,
                                               ByVal str_sj_rq_e As Object, ByVal CS As Object) As Boolean
            Dim da As New MySqlCommand("SELECT DISTINCT DanHao FROM TB_RuKu WHERE RuKuRiQi>=@Start and RuKuRiQi<=@End", DirectCast(CS, MySqlConnection))
            da.Parameters.AddWithValue("@Start", CType(str_sj_rq_b, DateTimePicker).Value)
            da.Parameters.AddWithValue("@End", CType(str_sj_rq_e, DateTimePicker).Value)
            Dim found As New List(Of String)
            Using dr As MySqlDataReader = da.ExecuteReader()
                While dr.Read()
                    found.Add(CStr(dr.GetValue(0)))
                End While
            End Using
            DanHaoArray = If(found.Count = 0, New String(0) {}, found.ToArray())
            Return found.Count > 0
        End Function

        ''' <summary>
        ''' The number of inbound records of one bill number between the two pickers' values.
        ''' </summary>
        Public Shared Function LookupRecord(ByVal DanHao As Object, ByVal str_sj_rq_b As Object,
                                            ByVal str_sj_rq_e As Object, ByVal CS As Object) As Warehouse.BillCount
            Return QueryRecord(DanHao, str_sj_rq_b, str_sj_rq_e, "", CS)
        End Function

        ''' <summary>
        ''' As LookupRecord, with the browser's extra condition text appended to the WHERE clause.
        ''' A failed query gives the record with its default Quantity of 0, as FindEntity does.
        ''' </summary>
        Public Shared Function QueryRecord(ByVal DanHao As Object, ByVal str_sj_rq_b As Object,
                                           ByVal str_sj_rq_e As Object, ByVal timeList As String, ByVal CS As Object) As Warehouse.BillCount
            Dim re As New Warehouse.BillCount
            Try
                Dim da As New MySqlCommand("SELECT count(ID) FROM TB_RuKu WHERE DanHao=@DanHao and RuKuRiQi>=@Start and RuKuRiQi<=@End" & timeList, DirectCast(CS, MySqlConnection))
                da.Parameters.AddWithValue("@DanHao", CStr(DanHao))
                da.Parameters.AddWithValue("@Start", CType(str_sj_rq_b, DateTimePicker).Value)
                da.Parameters.AddWithValue("@End", CType(str_sj_rq_e, DateTimePicker).Value)
                re.Quantity = CInt(da.ExecuteScalar())
            Catch ex As Exception
            End Try
            Return re
        End Function

        ''' <summary>
        ''' Deletes every inbound record of the bill number; True when at least one row went.
        ''' </summary>
        Public Shared Function DeleteRecord(ByVal DanHao As Object, ByVal CS As Object) As Boolean
            Dim da As New MySqlCommand("DELETE FROM TB_RuKu WHERE DanHao=@DanHao", DirectCast(CS, MySqlConnection))
            da.Parameters.AddWithValue("@DanHao", CStr(DanHao))
            Return da.ExecuteNonQuery() > 0
        End Function

    End Class
End Namespace
