Imports MySql.Data.MySqlClient

Namespace App.Database
    Friend Class RecordLookup
        ''' <summary>
        ''' Runs the query on the open connection; True when it returns a row.
        ''' </summary>
        Public Shared Function RecordExists(ByVal sql As String, ByVal connection As MySqlConnection) As Boolean
            Dim command As New MySqlCommand(sql, connection)
            Using reader As MySqlDataReader = command.ExecuteReader()
                Return reader.Read()
            End Using
        End Function
    End Class
End Namespace
