Namespace TabHosts
    ''' <summary>
    ''' One tab page of a TabHosts.FormTabHost: holds one form, without its border, filling the
    ''' page. The page's Text is the form's caption and follows it.
    ''' </summary>
    Public Class FormTabPage
        Inherits Panel

        Public Sub New(ByVal form As Form)
            Me.Form = form
            Text = form.Text
            form.TopLevel = False
            form.FormBorderStyle = FormBorderStyle.None
            form.Dock = DockStyle.Fill
            Controls.Add(form)
            AddHandler form.TextChanged, Sub(sender, e) Text = form.Text
        End Sub

        ''' <summary>
        ''' The hosted form.
        ''' </summary>
        Public ReadOnly Property Form As Form

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            If Parent IsNot Nothing Then Parent.Invalidate()
        End Sub
    End Class
End Namespace
