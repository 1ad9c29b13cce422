' Wraps three database providers behind one object and sends each open, close, state check and
' connection lookup to one of them, chosen by the numeric connectionType fixed in the constructor.
' All three providers are created up front, but the dispatch methods only ever touch the one that
' connectionType selects. A type outside 1 to 3 makes every Boolean method return False and every
' connection getter return Nothing. LoadSettings passes details only to the MySQL provider, and
' the getters return the provider's own connection object rather than a new one.
Imports MySql.Data.MySqlClient
Imports System.Data

Namespace DataAccess
Partial Class ConnectionManager
    ''' <summary>
    ''' These fields have no declared type, so they hold Object. Every use casts them back to the
    ''' concrete class.
    ''' </summary>
    Public SqlProvider
    Public MySqlProvider
    Public OleDbProvider
    ''' <summary>
    ''' 合同编号
    ''' </summary>
    Dim contractNo
    ''' <summary>
    ''' 服务器IP
    ''' </summary>
    Dim serverIp
    ''' <summary>
    ''' 数据库名称
    ''' </summary>
    Dim databaseName
    ''' <summary>
    ''' 登录名
    ''' </summary>
    Dim loginName
    ''' <summary>
    ''' 登录密码
    ''' </summary>
    Dim loginPassword
    ''' <summary>
    ''' 数据库连接字符串
    ''' </summary>
    Dim connectionString
    ''' <summary>
    ''' 1 表示sqlserver；2表示mysql；3表示access
    ''' </summary>
    Dim connectionType As Long

    ''' <summary>
    ''' The enum argument is stored in the Long connectionType, so its numeric value must match the
    ''' 1, 2 or 3 tested by the Select Case arms below.
    ''' </summary>
    Sub New(Optional ByVal dbtype As dt.DataFactory.ItemKind = dt.DataFactory.ItemKind.sqlserver)
        AppServices.AppBootstrap.rdt()
        InitializeInstance(Me)
        ' These settings stay empty strings until LoadSettings runs.
        contractNo = ""
        serverIp = ""
        databaseName = ""
        loginName = ""
        loginPassword = ""
        SqlProvider = New dw.ReportSender
        MySqlProvider = New dv.DataBinder
        OleDbProvider = New OleDbAccess.OleDbConnector
        connectionType = dbtype
    End Sub

    Friend Shared Sub InitializeInstance(ByVal instance As ConnectionManager)
    End Sub

    ''' <summary>
    ''' 设置一些属性值
    ''' </summary>
    Sub LoadSettings()
        ' Only MySqlProvider receives these settings; the SQL Server and Access providers are not
        ' configured here. Each value is read first and then passed through DecryptValue with the
        ' same second argument, so conect gets the processed values.
        contractNo = Localization.AppResources.rbj(41576)
        serverIp = Localization.AppResources.rbj(41996)
        databaseName = Localization.AppResources.rbj(42128)
        loginName = Localization.AppResources.rbj(42292)
        loginPassword = Localization.AppResources.rbj(42488)
        contractNo = Messages.AppConstants.DecryptValue(contractNo, Localization.AppResources.rbj(14878))
        serverIp = Messages.AppConstants.DecryptValue(serverIp, Localization.AppResources.rbj(14878))
        databaseName = Messages.AppConstants.DecryptValue(databaseName, Localization.AppResources.rbj(14878))
        loginPassword = Messages.AppConstants.DecryptValue(loginPassword, Localization.AppResources.rbj(14878))
        loginName = Messages.AppConstants.DecryptValue(loginName, Localization.AppResources.rbj(14878))
        CType(MySqlProvider, dv.DataBinder).conect(CStr(contractNo), CStr(serverIp), CStr(databaseName), CStr(loginName), CStr(loginPassword))
    End Sub

    ''' <summary>
    ''' 连接数据库
    ''' </summary>
    Function TryOpenWithCredentials(ByVal dbName As String, ByVal password As String) As Boolean
        ' Only the Access arm uses dbName and password. With connectionType 2,
        ' TryOpenWithCredentials("x", "y") behaves exactly like TryOpen.
        Select Case connectionType
            Case 1
                Return CType(SqlProvider, dw.ReportSender).open()
            Case 2
                Return CType(MySqlProvider, dv.DataBinder).open()
            Case 3
                Return CType(OleDbProvider, OleDbAccess.OleDbConnector).TryOpenWith(dbName, password)
            Case Else
                Return False
        End Select
    End Function

    Function TryOpen() As Boolean
        Select Case connectionType
            Case 1
                Return CType(SqlProvider, dw.ReportSender).open()
            Case 2
                Return CType(MySqlProvider, dv.DataBinder).open()
            Case 3
                ' For Access, this opens with the path and password last stored through the
                ' connector's SetCredentials.
                Return CType(OleDbProvider, OleDbAccess.OleDbConnector).Open2()
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' 断开数据库
    ''' </summary>
    Function IsOpen() As Boolean
        ' This method closes the connection instead of testing it. Each arm calls the provider's
        ' close routine, and for Access the result is True only when an open connection was
        ' closed.
        Select Case connectionType
            Case 1
                Return CType(SqlProvider, dw.ReportSender).cerrar()
            Case 2
                Return CType(MySqlProvider, dv.DataBinder).cerrar()
            Case 3
                Return CType(OleDbProvider, OleDbAccess.OleDbConnector).IsOpen()
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' 判断是否已连接数据库
    ''' </summary>
    Function IsConnected() As Boolean
        ' This is the read-only state check; unlike IsOpen, it leaves the connection as it is.
        Select Case connectionType
            Case 1
                Return CType(SqlProvider, dw.ReportSender).isOpen()
            Case 2
                Return CType(MySqlProvider, dv.DataBinder).isOpen()
            Case 3
                Return CType(OleDbProvider, OleDbAccess.OleDbConnector).IsConnected()
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' 获取sql连接对象
    ''' </summary>
    Function GetSqlConnection() As SqlClient.SqlConnection
        ' A Select Case on a Boolean works like an If here. The connection is returned only when
        ' connectionType is 1, and Nothing otherwise, even if the provider holds one.
        Select Case connectionType = 1
            Case True
                Return CType(CType(SqlProvider, dw.ReportSender)._ocn, SqlClient.SqlConnection)
            Case Else
                Return Nothing
        End Select
    End Function
    ''' <summary>
    ''' mysql 连接
    ''' </summary>
    Function GetMySqlConnection() As MySqlConnection
        Select Case connectionType = 2
            Case True
                Return CType(CType(MySqlProvider, dv.DataBinder).mycnn, MySqlConnection)
            Case Else
                Return Nothing
        End Select
    End Function
    ''' <summary>
    ''' access 连接
    ''' </summary>
    Function GetOleDbConnection() As OleDb.OleDbConnection
        ' Open2 and TryOpenWith replace Connection on every call, so a reference taken from here
        ' earlier can point to a disposed object.
        Select Case connectionType = 3
            Case True
                Return CType(CType(OleDbProvider, OleDbAccess.OleDbConnector).Connection, OleDb.OleDbConnection)
            Case Else
                Return Nothing
        End Select
    End Function

End Class
End Namespace
