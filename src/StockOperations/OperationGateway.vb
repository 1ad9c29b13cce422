Imports MySql.Data.MySqlClient

Namespace StockOperations
    ''' <summary>
    ''' The log of saved scans (TB_CaoZuo), one OperationRecord a save, written by the inbound and
    ''' outbound scan stations on their open connection.
    ''' </summary>
    Friend Class OperationGateway

        ''' <summary>
        ''' Inserts one row and returns True when the database reports at least one affected row.
        ''' The casts throw InvalidCastException unless record is an OperationRecord and CS a
        ''' MySqlConnection, and ExecuteNonQuery needs that connection already open.
        ''' </summary>
        Public Shared Function InsertRecord(ByVal record As Object, ByVal CS As Object) As Boolean
            Dim rec As OperationRecord = CType(record, OperationRecord)
            ' Every value is sent as a named parameter, so text such as a document number never
            ' becomes part of the SQL itself.
            Dim sql As String = "INSERT INTO TB_CaoZuo(CaoZuoRiQi,CaoZuoLeiXing,DanHao,ZhongLiang,CangWei,YeWuYuanXingMing,YeWuYuanGongHao,WenTiShuoMing)VALUES(@CaoZuoRiQi,@CaoZuoLeiXing,@DanHao,@ZhongLiang,@CangWei,@YeWuYuanXingMing,@YeWuYuanGongHao,@WenTiShuoMing)"
            Dim da As New MySqlCommand(sql, DirectCast(CS, MySqlConnection))
            da.Parameters.Add("@CaoZuoRiQi", MySqlDbType.DateTime).Value = rec.OperationDate
            da.Parameters.Add("@CaoZuoLeiXing", MySqlDbType.VarChar).Value = rec.CaoZuoLeiXing
            da.Parameters.Add("@DanHao", MySqlDbType.VarChar).Value = rec.DocumentNumber
            da.Parameters.Add("@ZhongLiang", MySqlDbType.Decimal).Value = rec.ZhongLiang
            da.Parameters.Add("@CangWei", MySqlDbType.VarChar).Value = rec.CangWei
            da.Parameters.Add("@YeWuYuanXingMing", MySqlDbType.VarChar).Value = rec.YeWuYuanXingMing
            da.Parameters.Add("@YeWuYuanGongHao", MySqlDbType.VarChar).Value = rec.YeWuYuanGongHao
            da.Parameters.Add("@WenTiShuoMing", MySqlDbType.VarChar).Value = rec.WenTiShuoMing
            ' Database errors are not caught here and reach the caller.
            Return da.ExecuteNonQuery > 0
        End Function

    End Class
End Namespace
