' Opens, closes and checks a single OleDb connection held in the public Connection field, which
' other code reads directly. The connection string places a path and password between three fixed
' values. Open2 takes them as stored by SetCredentials, while TryOpenWith takes them as arguments.
' Both open methods dispose the previous Connection before creating a new one.
Imports System.Data
Imports System.Data.OleDb

Namespace OleDbAccess
Partial Class OleDbConnector
    ''' <summary>
    ''' 数据库连接对象
    ''' </summary>
    Public Connection
    Dim databasePath 'access 数据库文件路径
    Dim databasePassword 'access 数据库密码
    Dim connectionString

    Sub New()
        AppServices.AppBootstrap.rdt()
        InitializeInstance(Me)
    End Sub

    Friend Shared Sub InitializeInstance(ByVal instance As OleDbConnector)
    End Sub

    Sub SetCredentials(ByVal dbPath As String, ByVal dbPwd As String)
        databasePath = dbPath
        databasePassword = dbPwd
        ' Nothing is opened here; the built string is only used by later Open2 calls.
        connectionString = Localization.AppResources.rbj(42684) & CStr(databasePath) & Localization.AppResources.rbj(42778) & CStr(databasePassword) & Localization.AppResources.rbj(6854)
    End Sub
    ''' <summary>
    ''' Call SetCredentials first. Every call closes the earlier Connection and replaces it with a new
    ''' object, and any failure to open is returned as False with the exception discarded.
    ''' </summary>
    Function Open2() As Boolean
        If Connection IsNot Nothing Then CType(Connection, OleDbConnection).Dispose()
        Connection = New OleDbConnection(CStr(connectionString))
        Try
            CType(Connection, OleDbConnection).Open()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 连接Access数据库
    ''' </summary>
    ''' <param name="path">数据库物理地址</param>
    ''' <param name="pwd">连接密码</param>
    Function TryOpenWith(ByVal path As String, ByVal pwd As String) As Boolean
        Dim connStr As String = ""
        ' This string is built the same way as in SetCredentials but kept local, so the stored
        ' credentials and connectionString stay unchanged for Open2.
        connStr = Localization.AppResources.rbj(42684) & path & Localization.AppResources.rbj(42778) & pwd & Localization.AppResources.rbj(6854)
        If Connection IsNot Nothing Then CType(Connection, OleDbConnection).Dispose()
        Connection = New OleDbConnection(connStr)
        Try
            CType(Connection, OleDbConnection).Open()
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' 断开连接
    ''' </summary>
    Function IsOpen() As Boolean
        ' This returns True only when an open connection was closed. When Connection is Nothing or
        ' not open, it returns False and changes nothing. The object is closed but not disposed,
        ' so the next open call disposes it.
        Dim ret As Boolean = False
        If Connection IsNot Nothing Then
            If CType(Connection, OleDbConnection).State = ConnectionState.Open Then
                CType(Connection, OleDbConnection).Close()
                ret = True
            Else
                ret = False
            End If
        Else
            ret = False
        End If
        Return ret

    End Function
    ''' <summary>
    ''' 判断是否已连接数据库
    ''' </summary>
    Function IsConnected() As Boolean
        ' Any state other than Open, such as Connecting or Broken, counts as not connected.
        Dim ret As Boolean = False
        If Connection IsNot Nothing Then
            If CType(Connection, OleDbConnection).State = ConnectionState.Open Then
                ret = True
            Else
                ret = False
            End If
        Else
            ret = False
        End If
        Return ret
    End Function
End Class
End Namespace
