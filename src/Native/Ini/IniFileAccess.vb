Namespace Native.Ini
    Partial Class IniFileAccess

#Region "注册表操作"
        Private Declare Function SCGetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Private Declare Function SCWritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
#End Region

        ''' <summary>
        ''' Runs the shared environment setup first and the per-instance hook second, so the hook
        ''' always runs after that setup is in place.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            InitializeEnvironment()
            InitializeInstance(Me)
        End Sub

        ''' <summary>
        ''' Shared so that callers can run it without an instance; its only step is the call to
        ''' AppServices.AppBootstrap.rdt.
        ''' </summary>
        Friend Shared Sub InitializeEnvironment()
            AppServices.AppBootstrap.rdt()
        End Sub

        ''' <summary>
        ''' Empty per-instance hook that the constructor calls last.
        ''' </summary>
        Private Shared Sub InitializeInstance(ByVal instance As IniFileAccess)
        End Sub

#Region "读写INI"
        ''' <summary>
        ''' The value of key in [section] of the INI file, trimmed; defaultValue when the file,
        ''' section or key is missing. Names match without regard to case.
        ''' </summary>
        Public Shared Function ReadValue(ByVal fileName As String, ByVal section As String, ByVal key As String, ByVal defaultValue As String) As String
            ' A missing file returns defaultValue before any read, so no exception is raised for
            ' it.
            If Not System.IO.File.Exists(fileName) Then
                Return defaultValue
            End If
            Dim inSection As Boolean = False
            ' Lines are read with Encoding.Default, the same encoding WriteValue uses, so text
            ' written there reads back the same.
            For Each line As String In System.IO.File.ReadAllLines(fileName, System.Text.Encoding.Default)
                Dim text As String = line.Trim()
                ' Every header line resets the state. A header naming the section turns matching
                ' on, and any other header turns it off, so only keys under that section can
                ' match; if the section appears twice, both copies are searched.
                If text.StartsWith("[") AndAlso text.EndsWith("]") Then
                    inSection = String.Equals(text.Substring(1, text.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase)
                ElseIf inSection AndAlso text.Contains("=") Then
                    ' The key is the text before the first "=". For "Path = C:\a=b" the key is
                    ' "Path" and the value is "C:\a=b". The first matching line wins.
                    If String.Equals(text.Substring(0, text.IndexOf("=")).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                        Return text.Substring(text.IndexOf("=") + 1).Trim()
                    End If
                End If
            Next
            ' Reached when the section is absent or holds no such key.
            Return defaultValue
        End Function

        ''' <summary>
        ''' Writes key=value into [section] of the INI file, creating the file, the section or the
        ''' key when missing. A file that cannot be written is left as it is, without an exception,
        ''' as with WritePrivateProfileString.
        ''' </summary>
        Public Shared Sub WriteValue(ByVal fileName As String, ByVal section As String, ByVal key As String, ByVal value As String)
            ' Only IOException and UnauthorizedAccessException are swallowed; other exceptions,
            ' such as ArgumentException for a bad path, still propagate.
            Try
                Dim lines As New List(Of String)
                If System.IO.File.Exists(fileName) Then
                    lines.AddRange(System.IO.File.ReadAllLines(fileName, System.Text.Encoding.Default))
                End If
                ' sectionAt is the index of the first matching header. insertAt is the index after
                ' that section's last non-blank line, so a new key follows the existing entries
                ' and not the trailing blank lines.
                Dim sectionAt As Integer = -1
                Dim insertAt As Integer = -1
                For i As Integer = 0 To lines.Count - 1
                    Dim text As String = lines(i).Trim()
                    If text.StartsWith("[") AndAlso text.EndsWith("]") Then
                        ' The scan stops at the next header after the matched section, so a later
                        ' duplicate section is never edited.
                        If sectionAt >= 0 Then
                            Exit For
                        End If
                        If String.Equals(text.Substring(1, text.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase) Then
                            sectionAt = i
                            insertAt = i + 1
                        End If
                    ElseIf sectionAt >= 0 AndAlso text <> "" Then
                        ' Example: [A] at 0, x=1 at 1, a blank line at 2 and [B] at 3 give
                        ' insertAt 2, so the new key goes in before the blank line.
                        insertAt = i + 1
                        If text.Contains("=") AndAlso String.Equals(text.Substring(0, text.IndexOf("=")).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                            ' The whole line is rewritten as key=value using the caller's casing,
                            ' and any original spacing around "=" is lost.
                            lines(i) = key & "=" & value
                            System.IO.File.WriteAllLines(fileName, lines, System.Text.Encoding.Default)
                            Return
                        End If
                    End If
                Next
                ' When no section matches, its header is appended at the end of the file and the
                ' key goes right after it.
                If sectionAt < 0 Then
                    lines.Add("[" & section & "]")
                    insertAt = lines.Count
                End If
                lines.Insert(insertAt, key & "=" & value)
                System.IO.File.WriteAllLines(fileName, lines, System.Text.Encoding.Default)
            Catch ex As Exception When TypeOf ex Is System.IO.IOException OrElse TypeOf ex Is UnauthorizedAccessException
            End Try
        End Sub
#End Region

#Region "万能函数"

        '设置字符串字符个数
        Friend Shared Function LeftSetString(ByVal p1 As Object, ByVal p2 As Integer) As Object
            ' LSet pads with spaces or truncates to p2 characters, so ("ab", 4) gives "ab  ". A
            ' non-String p1 makes DirectCast throw InvalidCastException.
            Return LSet(DirectCast(p1, String), p2)
        End Function
        '获取字符串长度
        Friend Shared Function GetStringLength(ByVal x As Object) As Integer
            ' A Nothing string gives 0 from Len.
            Return Len(DirectCast(x, String))
        End Function
        '除去首尾空白
        Friend Shared Function TrimString(ByVal x As Object) As Object
            Return DirectCast(x, String).Trim()
        End Function
        '截取字符串
        Friend Shared Function ExtractMiddle(ByVal x As Object, ByVal s As Integer, ByVal e As Integer) As Object
            ' Mid is 1-based and e is a length, not an end index, so ("abcdef", 2, 3) gives "bcd".
            Return Mid(DirectCast(x, String), s, e)
        End Function
#End Region

    End Class
End Namespace
