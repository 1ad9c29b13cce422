Imports MySql.Data.MySqlClient

''' <summary>
''' Shared test helper: the local MariaDB as the program's own settings object, an open
''' connection through the program's ConnectionManager, and plain SQL for checks and clean-up.
''' </summary>
Friend Module TestDatabase
    ''' <summary>
    ''' Connection settings for the local database (the port goes in ProviderName).
    ''' </summary>
    Function LocalSettings() As App.Settings.SettingsLoader
        Dim settings As New App.Settings.SettingsLoader()
        settings.ServerAddress = "127.0.0.1"
        settings.UserName = "counter"
        settings.Password = "counter"
        settings.DatabaseName = "counter"
        settings.ProviderName = "3306"
        Return settings
    End Function

    ''' <summary>
    ''' A new open connection, made the way the forms make theirs.
    ''' </summary>
    Function OpenConnection() As MySqlConnection
        Dim manager As New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
        manager.MySqlProvider.conect(LocalSettings())
        manager.TryOpen()
        Return manager.GetMySqlConnection()
    End Function

    ''' <summary>
    ''' Hands the local settings to Messages.AppConstants and opens its shared connection.
    ''' </summary>
    Sub UseLocalDatabase()
        Messages.AppConstants.ConnectionSettings = LocalSettings()
        Messages.AppConstants.DefaultSettings = LocalSettings()
        If Not Messages.AppConstants.DbConnection.IsConnected() Then
            Messages.AppConstants.DbConnection.MySqlProvider.conect(LocalSettings())
            Messages.AppConstants.DbConnection.TryOpen()
        End If
    End Sub

    ''' <summary>
    ''' Runs SQL with values bound as @p0, @p1, ... and returns the first column of the first row.
    ''' </summary>
    Function Scalar(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Using connection As MySqlConnection = OpenConnection()
            Dim command As New MySqlCommand(sql, connection)
            For i As Integer = 0 To values.Length - 1
                command.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return command.ExecuteScalar()
        End Using
    End Function
End Module
