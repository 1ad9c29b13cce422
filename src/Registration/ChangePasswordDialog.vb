' Shows a verification-code image and submits a password change to a web service once the form
' validates and the typed code matches. GetVerifyCode builds a four-entry code, GetImage draws it
' into pictureBox2, and the shared GeneratedCode holds the value that CommandLink1_Click compares
' against. The load handler, a click on the image and every outcome of a submit all regenerate the
' code, so each drawn code is checked at most once.
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Text
Imports System.Drawing.Imaging
Imports Servicephp.ServiceReference1
Imports Localization

Namespace Registration
Partial Class ChangePasswordDialog
    Inherits BorderlessWindow.TitleBarForm
    ''' <summary>
    ''' Shared across all instances of this dialog; holds the current code as a String, converted
    ''' with CStr wherever it is read.
    ''' </summary>
    Public Shared GeneratedCode As Object = ""

    Private Sub ChangePasswordDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WindowBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        GeneratedCode = GetVerifyCode(4)
        GetImage(CStr(GeneratedCode))
    End Sub

    ''' <summary>  
    ''' 获取验证码(4位)  
    ''' </summary>  
    ''' <returns>验证码字符串</returns>  
    ''' 特别说明:不区分大小写  
    Private Function GetVerifyCode(ByVal VcodeNum As Integer) As String
        Dim code As String
        Dim VcodeArr As String() = AppResources.GetString(9866).Split(New Char() {","c})
        code = ""
        ' lastValue keeps the index picked in the previous pass; -1 marks that no pick has
        ' happened yet.
        Dim lastValue As Integer = -1
        Dim ran As New Random()
        Dim i As Integer = 0
        Dim index As Integer
        While i < 4
            '如果不是第一次取(-1)，则重新设置随机数种子
            If lastValue <> -1 Then
                Dim dt As DateTime = DateTime.Now
                ' Ticks modulo Integer.MaxValue always fits an Integer seed; picks made within the
                ' same tick reuse the seed and can repeat the previous index, which sends the loop
                ' round again.
                Dim iRoot As Integer = CInt(dt.Ticks Mod CLng(Integer.MaxValue))
                ran = New Random(iRoot)
            End If
            ' Gives any list index alike, element 0 included.
            index = ran.Next(VcodeArr.Length)
            Dim LastIndex As Integer = VcodeArr.Length - 1
            If index > LastIndex Then
                index = LastIndex
            End If
            '与上一个相同时去掉上一个字符
            If lastValue = index Then
                i -= 1
                code = Strings.Left(code, i)
            End If
            lastValue = index
            code += VcodeArr(index)
            i += 1
        End While
        Return code
    End Function

    Private Sub GetImage(ByVal strs As String) '将传递的验证码产生为图片
        ' Width allows 14 pixels per character against a 12-pixel drawing step starting at x=3;
        ' for four characters the bitmap is 56 pixels wide and the last glyph starts at x=39.
        Dim intLen As Integer = strs.Length * 14 '默认图片宽度  
        Dim CodeImage As New Bitmap(intLen, 21) '实例化一个图片对象  
        Dim g As Graphics = Graphics.FromImage(CodeImage) '实例化画笔  
        Dim myfont As New Font(AppResources.GetString(9992), 10) '字体  
        Dim textBrush As Brush = New SolidBrush(Color.Black) '画笔(字母为黑色)  
        Dim digitBrush As Brush = New SolidBrush(Color.FromArgb(166, 8, 8)) '画笔(数字为红色)  
        g.Clear(ColorTranslator.FromHtml(AppResources.GetString(10008))) '清空画纸  
        Dim chars As Char() = strs.ToCharArray() '将字符串转换为字符数组  
        For i As Integer = 0 To chars.Length - 1
            ' Digits are drawn in dark red and every other character in black.
            If chars(i) >= "0"c AndAlso chars(i) <= "9"c Then
                g.DrawString(chars(i).ToString(), myfont, digitBrush, 3 + (i * 12), 3) '在画纸上画出单个字符  
            Else
                g.DrawString(chars(i).ToString(), myfont, textBrush, 3 + (i * 12), 3) '在画纸上画出单个字符  
            End If
        Next
        Dim stream As New MemoryStream()
        CodeImage.Save(stream, ImageFormat.Jpeg) '生成图片到内存中  
        g.Dispose()
        myfont.Dispose()
        textBrush.Dispose()
        digitBrush.Dispose()
        ' The old image is disposed before being replaced; the new bitmap then belongs to
        ' pictureBox2 and is not disposed here.
        If Me.pictureBox2.Image IsNot Nothing Then Me.pictureBox2.Image.Dispose()
        Me.pictureBox2.Image = CodeImage
        '将指定内容输出到Picturebox中 
    End Sub

    Private Sub pictureBox2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pictureBox2.Click
        '点击图片时重新生成验证码,进行画画操作  
        GeneratedCode = GetVerifyCode(4)
        GetImage(CStr(GeneratedCode)) '产生与文字相对应的验证码图片  
    End Sub

    '提交修改
    Private Sub CommandLink1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CommandLink1.Click
        '验证填写
        If Me.validator1.Validate() Then

            ' Both sides are lowercased and the input is trimmed, so the check ignores case and
            ' surrounding spaces.
            If CStr(GeneratedCode).ToLower() = Me.MyTextBox5.Text.Trim().ToLower() Then
                Dim ret As String = ""
                Try
                    ' The request is one string: user, key, both text box values and their
                    ' ConcatenateValues results joined by one separator resource, then the
                    ' registered code after a second separator.
                    ret = Servicephp.BSService.Module1.ws.add(CStr(Messages.AppConstants.CurrentUser) & AppResources.GetString(14872) & CStr(Messages.AppConstants.CurrentUserKey) & AppResources.GetString(14872) & Me.MyTextBox1.Text.Trim() & AppResources.GetString(14872) & Me.MyTextBox3.Text.Trim() & AppResources.GetString(14872) & CStr(Messages.AppConstants.ConcatenateValues(Me.MyTextBox1.Text.Trim(), Me.MyTextBox1.Text.Trim())) & AppResources.GetString(14872) & CStr(Messages.AppConstants.ConcatenateValues(Me.MyTextBox3.Text.Trim(), Me.MyTextBox3.Text.Trim())) & AppResources.GetString(43116) & CStr(Messages.AppConstants.RegisteredCode), AppResources.GetString(43138))
                Catch ex As Exception
                    ' Any failure of the call becomes a fixed message, so the result dialog below
                    ' is still shown.
                    ret = AppResources.GetString(43166)
                End Try

                Dim save As New Dialogs.AboutDialog(ret, AppResources.GetString(3734))
                save.ShowDialog()

                ' Only a reply exactly equal to this resource counts as success and leads to
                ' saving the setting and closing the dialog.
                If ret = AppResources.GetString(43178) Then
                    '保存
                    Messages.AppConstants.ConnectionSettings.ExpandPlaceholders(CStr(Messages.AppConstants.ResolveSetting(Messages.AppConstants.CurrentUser)), CStr(Messages.AppConstants.ResolveSetting(Me.MyTextBox3.Text.Trim())))
                    Me.Close()
                End If

                ' Regenerated after every submit, including a successful one, so the same code is
                ' never accepted twice.
                GeneratedCode = GetVerifyCode(4)
                GetImage(CStr(GeneratedCode))
            Else
                Dim tip As New Dialogs.AboutDialog(AppResources.GetString(43190), AppResources.GetString(3734))
                tip.ShowDialog()
                GeneratedCode = GetVerifyCode(4)
                GetImage(CStr(GeneratedCode))
            End If

        Else
            ' A failed form validation also regenerates the code, as a wrong code does above.
            Dim tip As New Dialogs.AboutDialog(AppResources.GetString(43204), AppResources.GetString(3734))
            tip.ShowDialog()
            GeneratedCode = GetVerifyCode(4)
            GetImage(CStr(GeneratedCode))
        End If
    End Sub

End Class
End Namespace
