' Shows an HTML page in an embedded browser by serving it from an in-process HttpListener on a
' randomly chosen port. ShowPreview creates one PreviewServer the first time through EnsureServer,
' hands it the page text and folder through Configure, and then navigates to the address from
' GetUri. The server handles each request in a callback that re-arms the listener. The root path
' returns the configured HTML, other paths are read as files from the folder, and the server
' answers 404 for missing or out-of-folder files and 500 for files it cannot read.
Imports Localization

Namespace LocalWebServer

    ''' <summary>
    ''' 通过本地 HTTP 服务预览网页内容的浏览器
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class PreviewBrowser
        Inherits WebBrowser

        Private htmlContent As String = String.Empty

        Private rootPath As String = String.Empty

        Private sync As Object = Nothing

        Private serverCreated As Boolean = False

        ''' <summary>
        ''' Stays Nothing if the PreviewServer constructor threw, and in that case ShowPreview
        ''' returns without navigating on every later call.
        ''' </summary>
        Private previewServerInstance As PreviewServer = Nothing

        ''' <summary>
        ''' 初始化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()

            MyBase.New()

            sync = System.Threading.SynchronizationContext.Current

        End Sub

        ''' <summary>
        ''' 显示预览内容
        ''' </summary>
        ''' <param name="html">首页内容</param>
        ''' <param name="folder">其他文件所在目录</param>
        ''' <remarks></remarks>
        Public Sub ShowPreview(ByVal html As String, ByVal folder As String)

            ' Runs before the Nothing check, so if the port search fails on the first call, its
            ' ApplicationException reaches this method's caller.
            EnsureServer()

            htmlContent = html
            rootPath = folder

            If previewServerInstance Is Nothing Then
                Return
            End If

            ' Configure must run before Navigate so the browser's first request already sees the
            ' new page and folder. Each call replaces the previous pair.
            previewServerInstance.Configure(html, folder)
            Navigate(previewServerInstance.GetUri())

        End Sub

        ''' <summary>
        ''' 首次使用时创建本地服务
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub EnsureServer()

            ' The flag is set before the constructor runs, so a constructor that throws is never
            ' retried.
            If serverCreated Then
                Return
            End If

            serverCreated = True
            previewServerInstance = New PreviewServer()

        End Sub

        ''' <summary>
        ''' 本地 HTTP 服务
        ''' </summary>
        ''' <remarks></remarks>
        Friend Class PreviewServer

            ''' <summary>
            ''' Written by Configure and read by HandleRequest on listener callback threads. Each
            ''' request uses whatever value is current when it runs.
            ''' </summary>
            Private htmlContent As String = String.Empty

            Private rootPath As String = String.Empty

            Private listener As System.Net.HttpListener = Nothing

            ''' <summary>
            ''' Stays -1 until Start succeeds on a candidate port.
            ''' </summary>
            Private port As Integer = -1

            ''' <summary>
            ''' 设置首页内容与文件目录
            ''' </summary>
            ''' <remarks></remarks>
            Public Sub Configure(ByVal html As String, ByVal folder As String)

                htmlContent = html
                rootPath = folder

            End Sub

            ''' <summary>
            ''' 首页地址
            ''' </summary>
            ''' <remarks></remarks>
            Public Function GetUri() As Uri

                ' Built from the same resource strings as the listener prefix in the constructor,
                ' so the address matches the registered prefix. The trailing part is also the path
                ' that HandleRequest treats as the home page.
                Return New Uri(String.Concat(AppResources.rbj(47600), port.ToString(), AppResources.rbj(47638)))

            End Function

            ''' <summary>
            ''' 在随机端口上启动监听
            ''' </summary>
            ''' <remarks></remarks>
            Public Sub New()

                MyBase.New()

                Dim rnd As New Random()
                Dim candidate As Integer

                ' Makes up to 100 attempts. The upper bound of Random.Next is exclusive, so
                ' candidates range from 48888 to 65535.
                For attempt As Integer = 0 To 99
                    candidate = rnd.Next(48888, 65536)
                    Try
                        ' A new listener is made on each attempt because a failed one is closed in
                        ' the Catch.
                        listener = New System.Net.HttpListener()
                        listener.Prefixes.Add(String.Concat(AppResources.rbj(47600), candidate.ToString(), AppResources.rbj(47638)))
                        listener.Start()
                        ' The port is recorded only after Start succeeds, so GetUri never uses a
                        ' candidate that failed.
                        port = candidate
                        ' Starts the accept chain, and each HandleRequest call queues the next
                        ' accept.
                        listener.BeginGetContext(New AsyncCallback(AddressOf HandleRequest), Nothing)
                        Return
                    Catch ex As Exception
                        listener.Close()
                        Debug.WriteLine(AppResources.rbj(47644) & ex.ToString())
                    End Try
                Next

                ' Reached only when all 100 attempts threw.
                Throw New ApplicationException(AppResources.rbj(47688))

            End Sub

            ''' <summary>
            ''' 处理请求
            ''' </summary>
            ''' <param name="result"></param>
            ''' <remarks></remarks>
            Public Sub HandleRequest(ByVal result As IAsyncResult)

                Dim ctx As System.Net.HttpListenerContext
                Dim req As System.Net.HttpListenerRequest
                Dim resp As System.Net.HttpListenerResponse

                ' Re-arming before EndGetContext lets the listener accept the next request while
                ' this one is still being answered.
                listener.BeginGetContext(New AsyncCallback(AddressOf HandleRequest), Nothing)

                ctx = listener.EndGetContext(result)
                req = ctx.Request
                resp = ctx.Response

                Debug.WriteLine(Convert.ToString(AppResources.rbj(47748)) & rootPath.ToString() & AppResources.rbj(6860) & req.Url.ToString())

                ' Added before the Try, so this header is set on success and error responses
                ' alike.
                resp.AddHeader(AppResources.rbj(47768), AppResources.rbj(47798))

                Try

                    ' The home path is served from memory rather than from disk. Its UTF-8 byte
                    ' count is set as the Content-Length before the body is written.
                    If req.Url.AbsolutePath = AppResources.rbj(47638) Then
                        resp.ContentType = AppResources.rbj(47818)
                        resp.ContentEncoding = System.Text.Encoding.UTF8
                        Dim pageBytes() As Byte = System.Text.Encoding.UTF8.GetBytes(htmlContent)
                        resp.ContentLength64 = pageBytes.Length
                        Using output As System.IO.Stream = resp.OutputStream
                            output.Write(pageBytes, 0, pageBytes.Length)
                        End Using
                        Return
                    End If

                    ' The leading slash is dropped and the path is unescaped before joining. For
                    ' example, "/img/a%20b.png" becomes "img/a b.png" under rootPath.
                    Dim filePath As String = System.IO.Path.Combine(rootPath, Uri.UnescapeDataString(req.Url.AbsolutePath.Substring(1)))
                    Debug.WriteLine(AppResources.rbj(47840) & filePath)

                    ' A path that resolves outside the folder gets the same 404 as a file that
                    ' does not exist.
                    If Not IsUnderRoot(rootPath, filePath) OrElse Not System.IO.File.Exists(filePath) Then
                        resp.StatusCode = 404
                        resp.StatusDescription = resp.StatusCode & AppResources.rbj(47860)
                        resp.ContentType = AppResources.rbj(47818)
                        resp.ContentEncoding = System.Text.Encoding.UTF8
                        Dim notFoundBytes() As Byte = System.Text.Encoding.UTF8.GetBytes(AppResources.rbj(47884))
                        resp.ContentLength64 = notFoundBytes.Length
                        Using output As System.IO.Stream = resp.OutputStream
                            output.Write(notFoundBytes, 0, notFoundBytes.Length)
                        End Using
                        Return
                    End If

                    Dim fileBytes() As Byte = Nothing

                    ' Only the file read is guarded here, and a failure becomes a 500 response
                    ' with a short UTF-8 body.
                    Try
                        fileBytes = System.IO.File.ReadAllBytes(filePath)
                    Catch ex As Exception
                        Debug.WriteLine(AppResources.rbj(47966) & filePath & AppResources.rbj(24232) & ex.ToString())
                        resp.StatusCode = 500
                        resp.StatusDescription = resp.StatusCode & AppResources.rbj(48018)
                        resp.ContentType = AppResources.rbj(47818)
                        resp.ContentEncoding = System.Text.Encoding.UTF8
                        Dim errorBytes() As Byte = System.Text.Encoding.UTF8.GetBytes(AppResources.rbj(48066))
                        resp.ContentLength64 = errorBytes.Length
                        Using output As System.IO.Stream = resp.OutputStream
                            output.Write(errorBytes, 0, errorBytes.Length)
                        End Using
                        Return
                    End Try

                    ' The length is set before the output stream is opened.
                    resp.ContentLength64 = fileBytes.Length

                    ' The extension is taken from the URL path and lowercased, so ".PNG" and
                    ' ".png" pick the same type. An unknown or missing extension falls to Case
                    ' Else.
                    Dim ext As String = System.IO.Path.GetExtension(req.Url.AbsolutePath).ToLowerInvariant()

                    Select Case ext
                        Case AppResources.rbj(48172)
                            resp.ContentType = AppResources.rbj(48310)
                        Case AppResources.rbj(48184), AppResources.rbj(48196)
                            resp.ContentType = AppResources.rbj(48332)
                        Case AppResources.rbj(48210)
                            resp.ContentType = AppResources.rbj(48356)
                        Case AppResources.rbj(48224)
                            resp.ContentType = AppResources.rbj(48380)
                        Case AppResources.rbj(48236)
                            resp.ContentType = AppResources.rbj(48402)
                        Case AppResources.rbj(48248)
                            resp.ContentType = AppResources.rbj(48436)
                        Case AppResources.rbj(48260), AppResources.rbj(48272)
                            resp.ContentType = AppResources.rbj(47818)
                        Case AppResources.rbj(48286)
                            resp.ContentType = AppResources.rbj(48470)
                        Case AppResources.rbj(48298)
                            resp.ContentType = AppResources.rbj(48494)
                        Case Else
                            resp.ContentType = AppResources.rbj(48514)
                    End Select

                    Using output As System.IO.Stream = resp.OutputStream
                        output.Write(fileBytes, 0, fileBytes.Length)
                    End Using

                Catch ex As Exception
                    Debug.WriteLine(AppResources.rbj(48566) & ex.ToString())
                    ' Any other failure, such as the client closing the connection during a write,
                    ' drops the connection without sending a status code.
                    resp.Abort()
                End Try

            End Sub

            ''' <summary>
            ''' 判断文件路径是否位于文件目录之内
            ''' </summary>
            ''' <remarks></remarks>
            Private Shared Function IsUnderRoot(ByVal root As String, ByVal candidate As String) As Boolean

                Try
                    ' An empty root resolves to the process's current directory.
                    Dim basePath As String = System.IO.Path.GetFullPath(If(String.IsNullOrEmpty(root), ".", root))
                    ' The trailing separator stops a sibling folder from matching. For example,
                    ' with a root of C:\site, the path C:\site2\a.txt does not start with
                    ' "C:\site\".
                    If Not basePath.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) AndAlso Not basePath.EndsWith(System.IO.Path.AltDirectorySeparatorChar.ToString()) Then
                        basePath &= System.IO.Path.DirectorySeparatorChar
                    End If
                    Dim fullPath As String = System.IO.Path.GetFullPath(candidate)
                    ' The comparison is ordinal and ignores case. A path that makes GetFullPath
                    ' throw returns False, which produces a 404.
                    Return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
                Catch ex As Exception
                    Return False
                End Try

            End Function

        End Class

    End Class

End Namespace
