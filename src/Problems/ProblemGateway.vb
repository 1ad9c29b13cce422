Namespace Problems
''' <summary>
''' Problem descriptions (sys_data_wenti) on a connection the caller opens; the description is
''' the key.
''' </summary>
Class ProblemGateway
    ''' <summary>
    ''' All descriptions; column 0 is the description.
    ''' </summary>
    Public Shared Function LoadDescriptions(ByVal SqlConn As Object) As DataTable
        ' The query and the table name are passed to the shared fill helper, which builds the
        ' table on the caller's connection.
        Return ShelfPositions.DbQueryHelper.FillTableByCommand("select wentishuoming from sys_data_wenti;", "sys_data_wenti", SqlConn)
    End Function

    Public Shared Function Exists(ByVal WenTiShuoMing As Object, ByVal SqlConn As Object) As Boolean
        Dim SqlCmd As MySql.Data.MySqlClient.MySqlCommand
        Dim SqlReader As MySql.Data.MySqlClient.MySqlDataReader
        Dim IsReadSth As Boolean

        ' The description is bound as a parameter, so quotes or other special characters in the
        ' text need no escaping.
        SqlCmd = New MySql.Data.MySqlClient.MySqlCommand("select wentishuoming from sys_data_wenti where wentishuoming=@Key;", CType(SqlConn, MySql.Data.MySqlClient.MySqlConnection))
        SqlCmd.Parameters.AddWithValue("@Key", CStr(WenTiShuoMing))
        SqlReader = SqlCmd.ExecuteReader
        IsReadSth = SqlReader.Read()
        ' The reader is closed before returning, because a MySQL connection carries only one open
        ' reader at a time and the caller's next command needs it.
        SqlReader.Close()
        Return IsReadSth
    End Function

    ''' <summary>
    ''' Returns a new, empty record when no row matches, never Nothing.
    ''' </summary>
    Public Shared Function GetRecord(ByVal WenTiShuoMing As Object, ByVal SqlConn As Object) As ProblemRecord
        Dim wt As New ProblemRecord
        Dim SqlCmd As MySql.Data.MySqlClient.MySqlCommand
        Dim SqlReader As MySql.Data.MySqlClient.MySqlDataReader

        SqlCmd = New MySql.Data.MySqlClient.MySqlCommand("select wentishuoming from sys_data_wenti where wentishuoming=@Key;", CType(SqlConn, MySql.Data.MySqlClient.MySqlConnection))
        SqlCmd.Parameters.AddWithValue("@Key", CStr(WenTiShuoMing))
        SqlReader = SqlCmd.ExecuteReader
        ' Only the first match is read, since the description acts as the key; with no match the
        ' empty record from above is returned.
        If SqlReader.Read() Then
            wt.WenTiShuoMing = CStr(SqlReader.GetValue(0))
        End If
        SqlReader.Close()
        Return wt
    End Function

    Public Shared Function InsertRecord(ByVal wt As ProblemRecord, ByVal SqlConn As Object) As Boolean
        Dim SqlCmd As MySql.Data.MySqlClient.MySqlCommand

        SqlCmd = New MySql.Data.MySqlClient.MySqlCommand("insert into sys_data_wenti (wentishuoming) values(@WenTiShuoMing);", CType(SqlConn, MySql.Data.MySqlClient.MySqlConnection))
        SqlCmd.Parameters.AddWithValue("@WenTiShuoMing", wt.WenTiShuoMing)
        ' True when the insert affected at least one row.
        Return SqlCmd.ExecuteNonQuery > 0
    End Function

    ''' <summary>
    ''' Rewrites the description of the row whose description was OldWenTiShuoMing.
    ''' </summary>
    Public Shared Function UpdateRecord(ByVal wt As ProblemRecord, ByVal OldWenTiShuoMing As Object, ByVal SqlConn As Object) As Boolean
        Dim SqlCmd As MySql.Data.MySqlClient.MySqlCommand

        ' Renaming "A" to "B" binds @Key to "A" and @WenTiShuoMing to "B"; if no row holds "A",
        ' nothing changes and False is returned.
        SqlCmd = New MySql.Data.MySqlClient.MySqlCommand("update sys_data_wenti set wentishuoming=@WenTiShuoMing where wentishuoming=@Key;", CType(SqlConn, MySql.Data.MySqlClient.MySqlConnection))
        SqlCmd.Parameters.AddWithValue("@WenTiShuoMing", wt.WenTiShuoMing)
        SqlCmd.Parameters.AddWithValue("@Key", CStr(OldWenTiShuoMing))
        Return SqlCmd.ExecuteNonQuery > 0
    End Function

    Public Shared Function DeleteRecord(ByVal WenTiShuoMing As Object, ByVal SqlConn As Object) As Boolean
        Dim SqlCmd As MySql.Data.MySqlClient.MySqlCommand

        SqlCmd = New MySql.Data.MySqlClient.MySqlCommand("delete from sys_data_wenti where wentishuoming=@Key;", CType(SqlConn, MySql.Data.MySqlClient.MySqlConnection))
        SqlCmd.Parameters.AddWithValue("@Key", CStr(WenTiShuoMing))
        ' False when no row had that description.
        Return SqlCmd.ExecuteNonQuery > 0
    End Function
End Class
End Namespace
