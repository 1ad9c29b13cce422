' Runs a sign-up window that shows a four-character image captcha. After the form validator passes
' and the typed code matches, it checks a MySQL database and then sends the entered fields to a
' web service. CreateCaptchaText makes the code kept in CaptchaText, and DrawCaptchaImage paints
' it into pictureBox2. That pair runs on load, on a picture click and after each rejected or
' completed attempt.
Imports System.IO

Namespace RegistrationForms
Partial Class SignUpForm
	''' <summary>
	''' Being Shared, this value is one for all SignUpForm instances, so opening a second form
	''' replaces the code the first compares against.
	''' </summary>
	Public Shared CaptchaText As Object = ""

	Private Sub SignUpForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		WindowBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		CaptchaText = CreateCaptchaText(4)
		DrawCaptchaImage(CStr(CaptchaText))
	End Sub

	Private Sub CommandLink1_Click(sender As Object, e As EventArgs) Handles CommandLink1.Click
		If validator1.Validate() Then
			' Both sides are lowercased and only the typed entry is trimmed, so " AB3K " matches
			' "ab3k".
			If CStr(CaptchaText).ToLower = MyTextBox5.Text.Trim.ToLower Then
				Dim conn As New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
				conn.MySqlProvider.conect(Messages.AppConstants.DefaultSettings)
				' Finally closes the connection on every branch, also when a lookup throws.
				Try
					If conn.TryOpen() Then
						Dim count As Long = 0
						' The count check comes first; at 3 or more, neither lookup below runs.
						count = App.Accounts.AccountDatabase.GetRecordCount(Messages.AppConstants.RegisteredCode, conn.GetMySqlConnection())
						If count >= 3 Then
							Dim limitDialog As New Dialogs.AboutDialog("", "")
							limitDialog.TopMost = True
							limitDialog.ShowDialog()
							' Every rejection path draws a new code, so each retry needs the
							' captcha typed again.
							CaptchaText = CreateCaptchaText(4)
							DrawCaptchaImage(CStr(CaptchaText))
						ElseIf App.Accounts.AccountDatabase.ValidateLogin(Messages.AppConstants.ConcatenateValues(MyTextBox1.Text.Trim, MyTextBox1.Text.Trim), conn.GetMySqlConnection()) Then
							Dim userDialog As New Dialogs.AboutDialog("", "")
							userDialog.TopMost = True
							userDialog.ShowDialog()
							CaptchaText = CreateCaptchaText(4)
							DrawCaptchaImage(CStr(CaptchaText))
						ElseIf App.Accounts.AccountDatabase.CheckAccountStatus(Messages.AppConstants.ConcatenateValues(MyTextBox2.Text.Trim, MyTextBox2.Text.Trim), conn.GetMySqlConnection()) Then
							Dim emailDialog As New Dialogs.AboutDialog("", "")
							emailDialog.TopMost = True
							emailDialog.ShowDialog()
							CaptchaText = CreateCaptchaText(4)
							DrawCaptchaImage(CStr(CaptchaText))
						Else
							Try
								Dim userKey As String = CStr(aj.DataAccess2.edx(MyTextBox1.Text))
								userKey = userKey.Replace(Localization.AppResources.rbj(10184), "")
								' Only field 3 is trimmed in this payload.
								Dim result As String = CStr(Servicephp.BSService.Module1.ws.add(MyTextBox1.Text & "" & userKey & "" & CStr(Messages.AppConstants.ConcatenateValues(MyTextBox1.Text, MyTextBox1.Text)) & "" & CStr(Messages.AppConstants.ConcatenateValues(MyTextBox2.Text, MyTextBox2.Text)) & "" & MyTextBox3.Text.Trim & "" & CStr(Messages.AppConstants.ConcatenateValues(MyTextBox3.Text, MyTextBox3.Text)) & "" & CStr(Messages.AppConstants.RegisteredCode) & "" & CStr(Messages.AppConstants.ConcatenateValues(MyTextBox1.Text, "")), ""))
								Dim resultDialog As New Dialogs.AboutDialog(result, "")
								resultDialog.TopMost = True
								resultDialog.ShowDialog()
								CaptchaText = CreateCaptchaText(4)
								DrawCaptchaImage(CStr(CaptchaText))
								If result = "" Then
									Me.Close()
								End If
							Catch ex As Exception
								Dim errorDialog As New Dialogs.AboutDialog("", "")
								errorDialog.TopMost = True
								errorDialog.ShowDialog()
								Me.Close()
							End Try
						End If
					Else
						Dim connectDialog As New Dialogs.AboutDialog("", "")
						connectDialog.TopMost = True
						connectDialog.ShowDialog()
						CaptchaText = CreateCaptchaText(4)
						DrawCaptchaImage(CStr(CaptchaText))
					End If
				Finally
					conn.IsOpen()
				End Try
			Else
				Dim captchaDialog As New Dialogs.AboutDialog("验证码错误.. ", "")
				captchaDialog.TopMost = True
				captchaDialog.ShowDialog()
				CaptchaText = CreateCaptchaText(4)
				DrawCaptchaImage(CStr(CaptchaText))
			End If
		End If
	End Sub

	''' <summary>
	''' 验证码
	''' </summary>
	Private Function CreateCaptchaText(ByVal CodeType As Integer) As String
		Dim ValueStr As String = "2,3,4,5,6,7,8,9,a,b,c,d,e,f,g,h,i,j,k,m,n,p,q,r,s,t,u,v,w,x,y,z"		 '去除一些容易混淆的字符
		Dim ValueArr As String() = ValueStr.Split(New Char() {","c})
		Dim CodeStr As String = ""
		Dim LastIndex As Integer = -1
		Dim rnd1 As New Random()
		Dim i As Integer = 0
		' The loop bound fixes the length at four characters.
		While i < 4
			' Draws after the first come from a new generator seeded from the current tick count.
			If LastIndex <> -1 Then
				Dim NowTime As DateTime = DateTime.Now
				Dim Seed As Integer = CInt(NowTime.Ticks Mod 2147483647L)
				rnd1 = New Random(Seed)
			End If
			' Next(ValueArr.Length) yields 0 to 31, each of the 32 entries alike; the clamp below
			' never applies.
			Dim Index As Integer = rnd1.Next(ValueArr.Length)
			If Index > ValueArr.Length - 1 Then
				Index = ValueArr.Length - 1
			End If
			' A repeated index replaces the previous character: with "a" built and "a" drawn
			' again, i drops to 0, CodeStr becomes "", "a" is appended and i returns to 1. The
			' loop then draws again, so no two neighbouring characters are equal.
			If LastIndex = Index Then
				i -= 1
				CodeStr = Strings.Left(CodeStr, i)
			End If
			LastIndex = Index
			CodeStr &= ValueArr(Index)
			i += 1
		End While

		Return CodeStr
	End Function

	Private Sub DrawCaptchaImage(ByVal str As String)
		Dim iWidth As Integer
		Dim oBitmap As Bitmap
		Dim oGraphic As Graphics
		Dim oFont As Font
		Dim oBlack, oBrush As Brush
		Dim charry As Char()
		Dim m As IO.MemoryStream
		Dim i As Integer

		'生成位图
		iWidth = str.Length * 14
		' Each character gets 14 px, so four give a 56 by 21 bitmap; glyphs start at x = 3 + i*12,
		' that is 3, 15, 27 and 39.
		oBitmap = New Bitmap(iWidth, 21)
		oGraphic = Graphics.FromImage(oBitmap)
		oFont = New Font("Arial", 10)
		oBlack = New SolidBrush(Color.Black)
		oBrush = New SolidBrush(Color.FromArgb(166, 8, 8))
		oGraphic.Clear(ColorTranslator.FromHtml(""))

		charry = str.ToCharArray
		For i = 0 To charry.Length - 1
			' Digits use the dark red brush, letters the black one.
			If charry(i) >= "0"c AndAlso charry(i) <= "9"c Then
				oGraphic.DrawString(charry(i).ToString(), oFont, oBrush, 3 + i * 12, 3)
			Else
				oGraphic.DrawString(charry(i).ToString(), oFont, oBlack, 3 + i * 12, 3)
			End If
		Next

		'将条形码图片流传输到内存文件
		m = New IO.MemoryStream
		oBitmap.Save(m, System.Drawing.Imaging.ImageFormat.Jpeg)

		oGraphic.Dispose()
		oFont.Dispose()
		oBlack.Dispose()
		oBrush.Dispose()
		' The new bitmap stays undisposed because pictureBox2 now holds it.
		If pictureBox2.Image IsNot Nothing Then pictureBox2.Image.Dispose()
		pictureBox2.Image = oBitmap
	End Sub

	Private Sub pictureBox2_Click(sender As Object, e As EventArgs) Handles pictureBox2.Click
		CaptchaText = CreateCaptchaText(4)
		DrawCaptchaImage(CStr(CaptchaText))
	End Sub

End Class
End Namespace
