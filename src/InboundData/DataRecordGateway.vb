Imports MySql.Data.MySqlClient

Namespace InboundData
    ''' <summary>
    ''' The inbound records (TB_RuKu), keyed by waybill number. Every method runs on a connection
    ''' passed in as Object, which must already be open.
    ''' </summary>
    Friend Class DataRecordGateway

        ''' <summary>
        ''' 查寻是否有该快件
        ''' </summary>
        Public Shared Function HasMatchingRow(ByVal DanHao As Object, ByVal CS As Object) As Boolean
            ' The result is True as soon as one row has this waybill number; only the ID column is
            ' fetched.
            Dim re As Boolean
            Dim da As New MySqlCommand("SELECT ID FROM TB_RuKu WHERE DanHao=@DanHao", DirectCast(CS, MySqlConnection))
            da.Parameters.AddWithValue("@DanHao", CStr(DanHao))
            Dim dr As MySqlDataReader = da.ExecuteReader
            re = dr.Read
            ' The reader is closed before returning because a MySqlConnection allows only one open
            ' reader at a time, and the next call on the same connection would fail otherwise.
            dr.Close()
            Return re
        End Function

        ''' <summary>
        ''' 添加入库快件
        ''' </summary>
        Public Shared Function InsertRecord(ByVal record As Object, ByVal CS As Object) As Boolean
            ' The placeholder names here must match the parameters that SetValues adds.
            Dim sql As String = "INSERT INTO TB_RuKu(RuKuRiQi,DanHao,ZhongLiang,CangWei,YeWuYuanXingMing,YeWuYuanGongHao,WenTiShuoMing)VALUES(@RuKuRiQi,@DanHao,@ZhongLiang,@CangWei,@YeWuYuanXingMing,@YeWuYuanGongHao,@WenTiShuoMing)"
            Dim da As New MySqlCommand(sql, DirectCast(CS, MySqlConnection))
            SetValues(da, CType(record, DataRecord))
            ' The result is True when the row was inserted.
            Return da.ExecuteNonQuery > 0
        End Function

        ''' <summary>
        ''' Overwrites the row of waybill DanHao with the record, the waybill number included.
        ''' </summary>
        Public Shared Function UpdateRecord(ByVal record As Object, ByVal DanHao As Object, ByVal CS As Object) As Boolean
            ' @DanHao takes the new number from the record, and @Key selects the row by the old
            ' number, so the waybill number can be changed. Every row with the old number is
            ' overwritten, and no match returns False.
            Dim sql As String = "UPDATE TB_RuKu SET RuKuRiQi=@RuKuRiQi,DanHao=@DanHao,ZhongLiang=@ZhongLiang,CangWei=@CangWei,YeWuYuanXingMing=@YeWuYuanXingMing,YeWuYuanGongHao=@YeWuYuanGongHao,WenTiShuoMing=@WenTiShuoMing WHERE DanHao=@Key"
            Dim da As New MySqlCommand(sql, DirectCast(CS, MySqlConnection))
            SetValues(da, CType(record, DataRecord))
            ' Parameters bind by name, so adding @Key after SetValues does not matter.
            da.Parameters.AddWithValue("@Key", CStr(DanHao))
            Return da.ExecuteNonQuery > 0
        End Function

        ''' <summary>
        ''' The record of waybill DanHao; an empty record (no waybill number) when there is none.
        ''' </summary>
        Public Shared Function MapDataRecord(ByVal DanHao As Object, ByVal CS As Object) As DataRecord
            ' A fresh record has DocumentNumber "", and that empty value is how callers tell "not
            ' found" apart.
            Dim re As New DataRecord
            Dim sql As String = "SELECT RuKuRiQi,DanHao,ZhongLiang,CangWei,YeWuYuanXingMing,YeWuYuanGongHao,WenTiShuoMing FROM TB_RuKu WHERE DanHao=@DanHao"
            Dim da As New MySqlCommand(sql, DirectCast(CS, MySqlConnection))
            da.Parameters.AddWithValue("@DanHao", CStr(DanHao))
            Dim dr As MySqlDataReader = da.ExecuteReader
            If dr.Read = True Then
                ' Columns are read by position in the SELECT order, and only the first matching
                ' row is used. Each conversion expects a non-NULL value, because a DBNull makes it
                ' throw InvalidCastException.
                re.EntryDate = CDate(dr.GetValue(0))
                re.DocumentNumber = CStr(dr.GetValue(1))
                re.Weight = CDec(dr.GetValue(2))
                re.Location = CStr(dr.GetValue(3))
                re.OperatorName = CStr(dr.GetValue(4))
                re.OperatorId = CStr(dr.GetValue(5))
                re.IssueDescription = CStr(dr.GetValue(6))
            End If
            dr.Close()
            Return re
        End Function

        ''' <summary>
        ''' Explicit MySqlDbType values fix the column types for both the insert and the update,
        ''' which share this method.
        ''' </summary>
        Private Shared Sub SetValues(ByVal da As MySqlCommand, ByVal rec As DataRecord)
            da.Parameters.Add("@RuKuRiQi", MySqlDbType.DateTime).Value = rec.EntryDate
            da.Parameters.Add("@DanHao", MySqlDbType.VarChar).Value = rec.DocumentNumber
            da.Parameters.Add("@ZhongLiang", MySqlDbType.Decimal).Value = rec.Weight
            da.Parameters.Add("@CangWei", MySqlDbType.VarChar).Value = rec.Location
            da.Parameters.Add("@YeWuYuanXingMing", MySqlDbType.VarChar).Value = rec.OperatorName
            da.Parameters.Add("@YeWuYuanGongHao", MySqlDbType.VarChar).Value = rec.OperatorId
            da.Parameters.Add("@WenTiShuoMing", MySqlDbType.VarChar).Value = rec.IssueDescription
        End Sub

    End Class
End Namespace
