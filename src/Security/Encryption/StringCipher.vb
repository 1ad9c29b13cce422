Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Web.Security

Namespace Security.Encryption
    Partial Class StringCipher

#Region "3DS"

        ''' <summary>
        ''' Keyed once in the constructor and shared by Encrypt and Decrypt, so text only decrypts
        ''' with an instance built from the same key string.
        ''' </summary>
        Private tripleDes As TripleDESCryptoServiceProvider

#End Region

        Public Sub New(ByVal key As String)
            ResetEnvironment()
            InitializeInstance(Me)
            ' Key and IV are sized from the provider's KeySize and BlockSize in bits. With the
            ' defaults of 192 and 64 bits, that is 24 and 8 bytes.
            tripleDes = New TripleDESCryptoServiceProvider()
            tripleDes.Key = func_GetKeyHash(key, tripleDes.KeySize \ 8)
            tripleDes.IV = func_GetKeyHash("", tripleDes.BlockSize \ 8)
        End Sub

        Friend Shared Sub ResetEnvironment()
            AppServices.AppBootstrap.rdt()
        End Sub

        Friend Shared Sub InitializeInstance(ByVal instance As StringCipher)
        End Sub

#Region "定制解密和加密函数"

        ''' <summary>
        ''' 获取密钥的SHA1哈希值
        ''' </summary>
        ''' <param name="strKey">密钥参数</param>
        ''' <param name="intLenth">密钥长度</param>
        ''' <returns>截取或补足到指定长度的哈希值</returns>
        Private Function func_GetKeyHash(ByVal strKey As String, ByVal intLenth As Integer) As Byte()
            ' The key string is hashed as its UTF-16 bytes.
            Dim hasher As New SHA1CryptoServiceProvider()
            Dim bytes As Byte() = Encoding.Unicode.GetBytes(strKey)
            Dim hash As Byte() = hasher.ComputeHash(bytes)
            ' SHA1 yields 20 bytes, and ReDim Preserve resizes the array. For 24 bytes the last 4
            ' are zero; for 8 bytes the first 8 digest bytes are kept.
            ReDim Preserve hash(intLenth - 1)
            Return hash
        End Function

        '通过3DS密钥加密传入的字符串
        Public Function Encrypt(ByVal Source As String) As String
            '将字符串读入字节型数组
            Dim bySource As Byte() = Encoding.Unicode.GetBytes(Source)
            ' The plaintext is UTF-16, so "ab" is 4 bytes. Padding brings it to one 8-byte block,
            ' which becomes 12 Base64 characters.
            Dim msDest As New MemoryStream()
            Dim csDest As New CryptoStream(msDest, tripleDes.CreateEncryptor(), CryptoStreamMode.Write)
            csDest.Write(bySource, 0, bySource.Length)
            ' FlushFinalBlock writes the padded last block; without this call the output would
            ' lack its final block.
            csDest.FlushFinalBlock()
            '将加密后的字节型数组写入到字符串（进行了BASE64转换）
            Return Convert.ToBase64String(msDest.ToArray())
        End Function

        '通过3DS密钥解密传入的字符串
        Public Function Decrypt(ByVal Source As String) As String
            '将Base64编码后的密文转换为字节数组
            Dim bySource As Byte() = Convert.FromBase64String(Source)
            Dim msDest As New MemoryStream()
            Dim csDest As New CryptoStream(msDest, tripleDes.CreateDecryptor(), CryptoStreamMode.Write)
            csDest.Write(bySource, 0, bySource.Length)
            ' Padding is checked and removed here, so a wrong key or altered text normally throws
            ' CryptographicException at this point.
            csDest.FlushFinalBlock()
            '读入解密后的字节型数组
            Return Encoding.Unicode.GetString(msDest.ToArray())
        End Function

#Region "敏感度加密"

        ''' <summary>
        ''' 加密
        ''' 使用DES加密指定字符
        ''' </summary>
        ''' <param name="sn加密前">加密前的字符</param>
        ''' <param name="KEY">密钥</param>
        ''' <returns>十六进制形式的密文</returns>
        Public Function EncryptToHex(ByVal sn加密前 As String, ByVal KEY As String) As String
            Dim des As New DESCryptoServiceProvider() '实例化des加密服务提供程序
            ' This pair of methods uses Encoding.Default, while Encrypt and Decrypt use UTF-16, so
            ' ciphertext from one pair cannot be decrypted by the other.
            Dim bArray As Byte() = Encoding.Default.GetBytes(sn加密前) '将加密的明文字符串缓存到byte数组
            ' The key and the IV are the same 8 ASCII characters. They are the first 8 characters
            ' of the hash string for KEY, from HashPasswordForStoringInConfigFile with an
            ' algorithm name taken from resources.
            des.Key = Encoding.ASCII.GetBytes(Left(FormsAuthentication.HashPasswordForStoringInConfigFile(KEY, Localization.AppResources.rbj(6404)), 8))
            des.IV = Encoding.ASCII.GetBytes(Left(FormsAuthentication.HashPasswordForStoringInConfigFile(KEY, Localization.AppResources.rbj(6404)), 8))
            Dim ms As New MemoryStream() '创建内存流对象
            Dim cs As New CryptoStream(ms, des.CreateEncryptor(), CryptoStreamMode.Write)
            cs.Write(bArray, 0, bArray.Length) '写入加密
            cs.FlushFinalBlock()
            Dim sb As New StringBuilder()
            For Each b As Byte In ms.ToArray()
                ' Each ciphertext byte is formatted with a format string from resources.
                ' DecryptFromHex reads exactly two hex digits per byte, so the two methods must
                ' agree on that width.
                sb.AppendFormat(Localization.AppResources.rbj(6414), b)
            Next
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' 解密
        ''' 使用DES解密指定字符
        ''' </summary>
        ''' <param name="sp加密后">加密后的字符</param>
        ''' <param name="KEY">密钥（密钥要与加密时使用的密钥相同）</param>
        ''' <returns>解密后的字符</returns>
        Public Function DecryptFromHex(ByVal sp加密后 As String, ByVal KEY As String) As String
            Dim des As New DESCryptoServiceProvider()
            ' For 16 hex characters, iUpper is 7, which gives 8 bytes, or one DES block.
            Dim iUpper As Integer = CInt(sp加密后.Length / 2 - 1)
            Dim bArray(iUpper) As Byte
            Dim hexbuf As Integer
            '将16进制密文字符串转化成byte数组
            For i As Integer = 0 To iUpper
                ' Each two-character slice is parsed as base 16, so "3F" gives 63.
                hexbuf = Convert.ToInt32(sp加密后.Substring(i * 2, 2), 16)
                bArray(i) = CByte(hexbuf)
            Next
            des.Key = Encoding.ASCII.GetBytes(Left(FormsAuthentication.HashPasswordForStoringInConfigFile(KEY, Localization.AppResources.rbj(6404)), 8))
            des.IV = Encoding.ASCII.GetBytes(Left(FormsAuthentication.HashPasswordForStoringInConfigFile(KEY, Localization.AppResources.rbj(6404)), 8))
            Dim ms As New MemoryStream() '创建内存流对象
            Dim cs As New CryptoStream(ms, des.CreateDecryptor(), CryptoStreamMode.Write)
            cs.Write(bArray, 0, bArray.Length)
            cs.FlushFinalBlock()
            ' Decoding with Encoding.Default mirrors the encoding EncryptToHex used for the
            ' plaintext.
            Return Encoding.Default.GetString(ms.ToArray())
        End Function

#End Region

#End Region

    End Class
End Namespace
