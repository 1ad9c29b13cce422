Namespace Native.Ini
    Partial Class IniFileAccess

#Region "注册表操作"
        Private Declare Function SCGetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Private Declare Function SCWritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
#End Region

        Public Sub New()
            MyBase.New()
            InitializeEnvironment()
            dkh(Me)
        End Sub

        Friend Shared Sub InitializeEnvironment()
            AppServices.AppBootstrap.rdt()
        End Sub

#Region "万能函数"

        '设置字符串字符个数
        Friend Shared Function LeftSetString(ByVal p1 As Object, ByVal p2 As Integer) As Object
            Return LSet(DirectCast(p1, String), p2)
        End Function
        '获取字符串长度
        Friend Shared Function GetStringLength(ByVal x As Object) As Integer
            Return Len(DirectCast(x, String))
        End Function
        '除去首尾空白
        Friend Shared Function TrimString(ByVal x As Object) As Object
            Return DirectCast(x, String).Trim()
        End Function
        '截取字符串
        Friend Shared Function ExtractMiddle(ByVal x As Object, ByVal s As Integer, ByVal e As Integer) As Object
            Return Mid(DirectCast(x, String), s, e)
        End Function
#End Region

    End Class
End Namespace
