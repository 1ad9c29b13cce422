Namespace Dialogs
''' <summary>
''' Borderless message box: the title in the drawn title strip, the message in Label1, and one
''' button that answers OK. The close button of the title strip closes it without OK.
''' </summary>
Friend Class AboutDialog

    Public Sub New(ByVal message As String, ByVal title As String)
        InitializeComponent()
        Label1.Text = message
        Me.Text = title
    End Sub

    Private Sub CommandLink1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CommandLink1.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub
End Class
End Namespace
