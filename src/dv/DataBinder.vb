' Wraps one MySQL connection. conect stores the login parts and builds a connection string, and
' open creates and opens a MySqlConnection from that string. isOpen and cerrar then check and
' close that connection through the public mycnn field. conect must run before open, because open
' only reads the string that conect leaves behind.
Imports MySql.Data.MySqlClient
Imports App.Settings
Namespace dv
Class DataBinder
    Public mycnn As MySqlConnection
    Private _mycnnstring As String
    Private _server As String
    Private _database As String
    Private _user As String
    Private _pass As String
    Private _serverport As String
    Public Sub New()
        _server = ""
        _database = ""
        _user = ""
        _pass = ""
        _serverport = ""
        _mycnnstring = ""
    End Sub
    Public Sub conect(ByVal ps As String, ByVal pu As String, ByVal ppw As String, ByVal pdb As String, ByVal papu As String)
        _server = ps
        _database = pdb
        _user = pu
        _pass = ppw
        _serverport = papu

        ' With ps "db1" and papu "3306", the string begins "server=db1;port=3306;user id=",
        ' followed by the user, password and database in that order.
        _mycnnstring = "server=" & _server & ";port=" & _serverport & ";user id=" & _user & ";password=" & _pass & ";" & ("database=" & _database)
    End Sub
    Public Sub conect(ByVal settings As SettingsLoader)
        _server = settings.ServerAddress
        _user = settings.UserName
        _pass = settings.Password
        _database = settings.DatabaseName
        _serverport = settings.ProviderName

        _mycnnstring = "server=" & _server & ";port=" & _serverport & ";user id=" & _user & ";password=" & _pass & ";" & ("database=" & _database)
    End Sub
    Public Function open() As Boolean
        ' Each call builds a new connection object in mycnn, so isOpen and cerrar always act on
        ' the most recent open attempt.
        mycnn = New MySqlConnection(_mycnnstring)
        Try
            mycnn.Open()
            Return True
        Catch ex As Exception
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Returns true if connected
    ''' </summary>
    Public Function isOpen() As Boolean
        Dim result As Boolean
        Dim opened As Boolean
        result = mycnn IsNot Nothing
        ' Before any open call mycnn is Nothing, so this returns False rather than throwing.
        If (result) Then
            opened = mycnn.State = ConnectionState.Open
            If (opened) Then
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Close db connection
    ''' </summary>
    Public Function cerrar() As Boolean
        Dim result As Boolean
        Dim isOpen As Boolean
        result = mycnn IsNot Nothing
        ' True means this call closed an open connection; a connection that was never opened, is
        ' already closed or is in any other non-Open state gives False.
        If (result = True) Then
            isOpen = mycnn.State = ConnectionState.Open
            If (isOpen = True) Then
                mycnn.Close()
                Return True
            Else

                Return False
            End If
        Else
            Return False
        End If
    End Function
End Class
End Namespace
