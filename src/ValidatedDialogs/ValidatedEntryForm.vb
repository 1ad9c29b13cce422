' Shows a value read from a file under the startup folder, passed through ResolveSetting, in
' MyTextBox2 on load; confirming writes the trimmed text back to that file and closes, and
' cancelling just closes.
Imports Itboy.Components


Namespace ValidatedDialogs
Partial Friend Class ValidatedEntryForm
    '输入
    Private Sub ceshi_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WindowBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MyTextBox2.Text = Messages.AppConstants.ResolveSetting(Native.Ini.IniFileAccess.ReadValue(Application.StartupPath + "\图片\快件跟踪.jpg", "", "", ""))
    End Sub
#Region "下载"

    Private Sub 取消_Click(sender As System.Object, e As System.EventArgs) Handles CommandLink2.Click
        Me.Close()
    End Sub

    Private Sub 确认_Click(sender As Object, e As EventArgs) Handles CommandLink1.Click
        ' Saving needs validator1 to pass and text that is not blank after trimming; otherwise the
        ' form stays open and nothing is written.
        Dim SFVAR As Boolean = Me.validator1.Validate()
        Dim KKVAR As Boolean
        If SFVAR = True Then
            KKVAR = Me.MyTextBox2.Text.Trim <> ""
        Else
            Exit Sub
        End If
        If KKVAR = True Then
            Native.Ini.IniFileAccess.WriteValue(Application.StartupPath + "\图片\快件跟踪.jpg", "", "", Me.MyTextBox2.Text.Trim)
            Me.Close()
        Else
            Exit Sub
        End If
    End Sub

#End Region

End Class
End Namespace
