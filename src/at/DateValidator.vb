Imports MySql.Data.MySqlClient

Namespace at
    ''' <summary>
    ''' The activation rows (table jihuo, the fields of Licensing.ActivationInfo): per account the
    ''' machine that last logged in and when, by server time.
    ''' </summary>
    Friend Class DateValidator

        ''' <summary>
        ''' The account's activation row; a new empty record when it has none.
        ''' </summary>
        Public Shared Function SelectValue(ByVal account As String, ByVal conn As MySqlConnection) As Licensing.ActivationInfo
            Dim info As New Licensing.ActivationInfo()
            Dim command As New MySqlCommand("select fex,zhanghao,dnmac,dnriqi,appid,appriqi from jihuo where zhanghao=?zhanghao", conn)
            command.Parameters.AddWithValue("?zhanghao", account)
            Using reader As MySqlDataReader = command.ExecuteReader()
                If reader.Read() Then
                    info.SequenceNumber = CInt(reader.GetValue(0))
                    info.ZhangHao = CStr(reader.GetValue(1))
                    info.DianNaoShiBieMa = CStr(reader.GetValue(2))
                    info.DianNaoRiQi = CStr(reader.GetValue(3))
                    info.AppCode = CStr(reader.GetValue(4))
                    info.AppDate = CStr(reader.GetValue(5))
                End If
            End Using
            Return info
        End Function

        ''' <summary>
        ''' Whether the account has an activation row.
        ''' </summary>
        Public Shared Function fam(ByVal account As String, ByVal conn As MySqlConnection) As Boolean
            Dim command As New MySqlCommand("select fex from jihuo where zhanghao=?zhanghao", conn)
            command.Parameters.AddWithValue("?zhanghao", account)
            Using reader As MySqlDataReader = command.ExecuteReader()
                Return reader.Read()
            End Using
        End Function

        ''' <summary>
        ''' Records the machine that logs in to the account and the server time of the login.
        ''' </summary>
        Public Shared Sub far(ByVal account As String, ByVal machineCode As String, ByVal machineDate As Date, ByVal conn As MySqlConnection)
            Dim command As New MySqlCommand("update jihuo set dnmac=?dnmac,dnriqi=?dnriqi where zhanghao=?zhanghao", conn)
            command.Parameters.AddWithValue("?dnmac", machineCode)
            command.Parameters.AddWithValue("?dnriqi", machineDate)
            command.Parameters.AddWithValue("?zhanghao", account)
            command.ExecuteNonQuery()
        End Sub

        ''' <summary>
        ''' Moves the account's machine date to the given server time (the main window's watchdog).
        ''' </summary>
        Public Shared Sub CheckDateMatch(ByVal account As String, ByVal machineDate As Date, ByVal conn As MySqlConnection)
            Dim command As New MySqlCommand("update jihuo set dnriqi=?dnriqi where zhanghao=?zhanghao", conn)
            command.Parameters.AddWithValue("?dnriqi", machineDate)
            command.Parameters.AddWithValue("?zhanghao", account)
            command.ExecuteNonQuery()
        End Sub

        ''' <summary>
        ''' Inserts an account's first activation row.
        ''' </summary>
        Public Shared Sub fao(ByVal info As Licensing.ActivationInfo, ByVal conn As MySqlConnection)
            Dim command As New MySqlCommand("insert into jihuo(zhanghao,dnmac,dnriqi,appid,appriqi) values(?zhanghao,?dnmac,?dnriqi,?appid,?appriqi)", conn)
            command.Parameters.AddWithValue("?zhanghao", info.ZhangHao)
            command.Parameters.AddWithValue("?dnmac", info.DianNaoShiBieMa)
            command.Parameters.AddWithValue("?dnriqi", info.DianNaoRiQi)
            command.Parameters.AddWithValue("?appid", info.AppCode)
            command.Parameters.AddWithValue("?appriqi", info.AppDate)
            command.ExecuteNonQuery()
        End Sub

    End Class
End Namespace
