' Dialog whose two button handlers both close it, whose link handler opens a web address, and
' whose Label8 handler swaps that label's text for a fixed message.
Imports System.Windows.Forms

Namespace App.Dialogs
Friend Class AboutDialog
    Inherits Global.BorderlessWindow.TitleBarForm

    Private Sub 关闭_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PngButton1.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel1_Click(ByVal sender As System.Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' The address is passed straight to Process.Start, so the system's default handler opens
        ' it.
        Process.Start("http://www.courier-portal.example/login.aspx")
    End Sub

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click
        ' Each click sets the same text, so clicks after the first change nothing visible.
        Label8.Text = "请登陆网站下单"
    End Sub

    Private Sub CommandLink1_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles CommandLink1.Click
        Me.Close()
    End Sub
End Class

End Namespace
