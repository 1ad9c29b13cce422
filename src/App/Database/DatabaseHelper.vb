Imports System.Data.SqlClient

Namespace App.Database
    Partial Friend Class DatabaseHelper
        ''' <summary>
        ''' Runs the shared environment setup before the per-instance hook. Every other member is
        ''' Shared, so callers never need an instance to use them.
        ''' </summary>
        Public Sub New()
            InitializeEnvironment()
            InitializeInstance(Me)
        End Sub

        ''' <summary>
        ''' Runs three commands in order on one opened connection: a stored procedure given the
        ''' database name, a second stored procedure given a fixed string, the database name and
        ''' value, then a text command built from the database name. Errors from the first two
        ''' commands are caught and ignored, and control moves on. Only the third command decides
        ''' the result: True if it runs, False if it throws, with the connection closed either way.
        ''' </summary>
        Public Shared Function ExecuteProcedure(ByVal value As Object) As Boolean
            Dim result As Boolean
            Dim databaseName As String, procedureName As String, commandText As String
            Dim connection As SqlConnection
            Dim firstCommand As SqlCommand
            Dim parameter As SqlParameter
            Dim secondCommand As SqlCommand, textCommand As SqlCommand

            ' The database name is read from the settings file beside the executable, using the
            ' same section and key as the last segment of BuildConnectionString. So the commands
            ' and the connection string always name the same database.
            databaseName = CStr(ReadSetting(ConcatenateText(GetStartupPath(), Localization.AppResources.rbj(31540)), Localization.AppResources.rbj(32096), Localization.AppResources.rbj(32152), ""))
            ' The connection string is rebuilt from the settings file on each call rather than
            ' cached.
            connection = New SqlConnection(CStr(GetConnectionString()))
            ' Opening happens outside any Try, so a failure to connect propagates to the caller
            ' instead of returning False.
            OpenConnection(connection)

            procedureName = Localization.AppResources.rbj(40724)
            firstCommand = New SqlCommand(procedureName, connection)
            SetCommandType(firstCommand, CommandType.StoredProcedure)
            ' The parameter is declared as VarChar of size 20, so at most 20 characters of the
            ' database name are sent.
            parameter = CType(AddParameter(GetParameters(firstCommand), Localization.AppResources.rbj(40754), SqlDbType.VarChar, 20), SqlParameter)
            SetDirection(parameter, ParameterDirection.Input)
            SetValue(parameter, databaseName)
            ' An exception from the first procedure is swallowed so the second procedure still
            ' runs.
            Try
                RunNonQuery(firstCommand)
            Catch ex As Exception
            End Try

            procedureName = Localization.AppResources.rbj(40782)
            secondCommand = New SqlCommand(procedureName, connection)
            SetCommandType(secondCommand, CommandType.StoredProcedure)
            ' The parameter name used for the database name in the first procedure is reused here.
            ' Both procedures therefore receive the database name under the same parameter.
            parameter = CType(AddParameter(GetParameters(secondCommand), Localization.AppResources.rbj(40816), SqlDbType.VarChar, 20), SqlParameter)
            SetDirection(parameter, ParameterDirection.Input)
            SetValue(parameter, Localization.AppResources.rbj(40836))
            parameter = CType(AddParameter(GetParameters(secondCommand), Localization.AppResources.rbj(40754), SqlDbType.VarChar, 20), SqlParameter)
            SetDirection(parameter, ParameterDirection.Input)
            SetValue(parameter, databaseName)
            parameter = CType(AddParameter(GetParameters(secondCommand), Localization.AppResources.rbj(40848), SqlDbType.NVarChar, 260), SqlParameter)
            SetDirection(parameter, ParameterDirection.Input)
            ' The caller's value is assigned unchanged as an NVarChar of up to 260 characters.
            SetValue(parameter, value)
            Try
                RunNonQuery(secondCommand)
            Catch ex As Exception
            End Try

            ' The command text is resource piece A, the database name, piece B, the database name,
            ' then piece C. For a name of Sales this gives A & "Sales" & B & "Sales" & C. The name
            ' goes directly into the text, not through a parameter.
            commandText = CStr(ConcatenateThree(ToText(ConcatenateThree(ToText(Localization.AppResources.rbj(40878)), databaseName, Localization.AppResources.rbj(40914))), databaseName, Localization.AppResources.rbj(40926)))
            textCommand = New SqlCommand(commandText, connection)
            SetCommandType(textCommand, CommandType.Text)
            Try
                RunNonQuery(textCommand)
            Catch ex As Exception
                ' The connection is closed before returning False, so both exits of this method
                ' release it.
                CloseConnection(connection)
                result = False
                Return result
            End Try
            CloseConnection(connection)
            result = True
            Return result
        End Function

        ''' <summary>
        ''' Runs one text command whose SQL comes from a format resource with the database name
        ''' filled in. It returns True on success and False if execution throws, closing the
        ''' connection on both paths.
        ''' </summary>
        Public Shared Function ExecuteCommand(ByVal value As Object) As Boolean
            Dim result As Boolean
            Dim databaseName As String
            Dim connection As SqlConnection
            Dim commandText As String
            Dim command As SqlCommand

            databaseName = CStr(ReadSetting(ConcatenateText(GetStartupPath(), Localization.AppResources.rbj(31540)), Localization.AppResources.rbj(32096), Localization.AppResources.rbj(32152), ""))
            connection = New SqlConnection(CStr(GetConnectionString()))
            ' Turning '{2}' into {2} removes the quotes around the third placeholder. After
            ' String.Format inserts @Key there, the SQL refers to the parameter rather than a
            ' quoted literal. Placeholders {0} and {1} both receive the database name.
            commandText = CStr(FormatText(CStr(Localization.AppResources.rbj(40950)).Replace("'{2}'", "{2}"), databaseName, databaseName, "@Key"))
            command = New SqlCommand(commandText, connection)
            SetCommandType(command, CommandType.Text)
            ' The name "@Key" must match the text inserted at {2} so the command binds value to
            ' it.
            SetValue(AddParameter(GetParameters(command), "@Key", SqlDbType.NVarChar, 260), value)
            ' The command is fully prepared before the connection opens. An Open failure is
            ' outside the Try and reaches the caller.
            OpenConnection(connection)
            Try
                RunNonQuery(command)
            Catch ex As Exception
                CloseConnection(connection)
                result = False
                Return result
            End Try
            CloseConnection(connection)
            result = True
            Return result
        End Function

        ''' <summary>
        ''' Builds the connection string from eight pieces, alternating fixed resource strings with
        ''' values from one settings file section. The third value is passed through GetResource
        ''' with a resource key before use. The last value is the same database-name setting that
        ''' ExecuteProcedure and ExecuteCommand read. A missing setting falls back to the empty
        ''' default, so its slot in the string is simply empty.
        ''' </summary>
        Private Shared Function BuildConnectionString() As String
            Return CStr(ConcatenateAll(New String() {Localization.AppResources.rbj(41506), CStr(ReadSetting(ConcatenateText(GetStartupPath(), Localization.AppResources.rbj(31540)), Localization.AppResources.rbj(32096), Localization.AppResources.rbj(32112), "")), Localization.AppResources.rbj(41524), CStr(ReadSetting(ConcatenateText(GetStartupPath(), Localization.AppResources.rbj(31540)), Localization.AppResources.rbj(32096), Localization.AppResources.rbj(32132), "")), Localization.AppResources.rbj(41538), CStr(GetResource(ReadSetting(ConcatenateText(GetStartupPath(), Localization.AppResources.rbj(31540)), Localization.AppResources.rbj(32096), Localization.AppResources.rbj(32172), ""), Localization.AppResources.rbj(32184))), Localization.AppResources.rbj(41552), CStr(ReadSetting(ConcatenateText(GetStartupPath(), Localization.AppResources.rbj(31540)), Localization.AppResources.rbj(32096), Localization.AppResources.rbj(32152), ""))}))
        End Function

        Friend Shared Sub InitializeEnvironment()
            AppServices.AppBootstrap.rdt()
        End Sub

        Friend Shared Sub InitializeInstance(ByVal instance As DatabaseHelper)
        End Sub

        ''' <summary>
        ''' The settings file name is appended by plain concatenation, so any path separator has to
        ''' come from the appended resource string.
        ''' </summary>
        Friend Shared Function GetStartupPath() As Object
            Return Application.StartupPath
        End Function

        ''' <summary>
        ''' Nothing arguments contribute no characters, since String.Concat treats a null string as
        ''' empty.
        ''' </summary>
        Friend Shared Function ConcatenateText(ByVal first As Object, ByVal second As Object) As Object
            Return String.Concat(CStr(first), CStr(second))
        End Function

        Friend Shared Function ReadSetting(ByVal fileName As Object, ByVal section As Object, ByVal key As Object, ByVal defaultValue As Object) As Object
            Return Native.Ini.IniFileAccess.ReadValue(fileName, section, key, defaultValue)
        End Function

        ''' <summary>
        ''' The string is built fresh on every call, so changes to the settings file apply to the
        ''' next connection.
        ''' </summary>
        Friend Shared Function GetConnectionString() As Object
            Return BuildConnectionString()
        End Function

        Friend Shared Sub OpenConnection(ByVal connection As Object)
            CType(connection, SqlConnection).Open()
        End Sub

        Friend Shared Sub SetCommandType(ByVal command As Object, ByVal type As CommandType)
            CType(command, SqlCommand).CommandType = type
        End Sub

        Friend Shared Function GetParameters(ByVal command As Object) As Object
            Return CType(command, SqlCommand).Parameters
        End Function

        ''' <summary>
        ''' The new SqlParameter is returned as Object, so callers cast it back or pass it to
        ''' SetDirection and SetValue.
        ''' </summary>
        Friend Shared Function AddParameter(ByVal parameters As Object, ByVal name As Object, ByVal dbType As SqlDbType, ByVal size As Integer) As Object
            Return CType(parameters, SqlParameterCollection).Add(CStr(name), dbType, size)
        End Function

        Friend Shared Sub SetDirection(ByVal parameter As Object, ByVal direction As ParameterDirection)
            CType(parameter, SqlParameter).Direction = direction
        End Sub

        Friend Shared Sub SetValue(ByVal parameter As Object, ByVal value As Object)
            CType(parameter, SqlParameter).Value = value
        End Sub

        ''' <summary>
        ''' The affected-row count is returned, but both callers discard it.
        ''' </summary>
        Friend Shared Function RunNonQuery(ByVal command As Object) As Integer
            Return CType(command, SqlCommand).ExecuteNonQuery()
        End Function

        Friend Shared Function ToText(ByVal value As Object) As Object
            Return Convert.ToString(CStr(value))
        End Function

        Friend Shared Function ConcatenateThree(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
            Return String.Concat(CStr(first), CStr(second), CStr(third))
        End Function

        Friend Shared Sub CloseConnection(ByVal connection As Object)
            CType(connection, SqlConnection).Close()
        End Sub

        ''' <summary>
        ''' Exactly three arguments are supplied, so a format string containing {3} or higher would
        ''' throw a FormatException.
        ''' </summary>
        Friend Shared Function FormatText(ByVal format As Object, ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
            Return String.Format(CStr(format), first, second, third)
        End Function

        ''' <summary>
        ''' Only BuildConnectionString uses this, to transform one setting before it goes into the
        ''' connection string.
        ''' </summary>
        Friend Shared Function GetResource(ByVal value As Object, ByVal key As Object) As Object
            Return Messages.AppConstants.DecryptValue(value, key)
        End Function

        ''' <summary>
        ''' The argument must be a String array; anything else fails the CType with an
        ''' InvalidCastException.
        ''' </summary>
        Friend Shared Function ConcatenateAll(ByVal parts As Object) As Object
            Return String.Concat(CType(parts, String()))
        End Function
    End Class
End Namespace
