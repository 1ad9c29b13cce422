' Stand-in for the label template designer WC_PrintTemplate.打印模板, not to be had here: a small
' form that opens a template file as text (the format read by stubs/SideSingleTemplate), lets it be
' edited and saves it back. The file is named in the path box, which starts at the program's folder.
Imports System.IO
Imports System.Text

Namespace WC_PrintTemplate

    Public Class 打印模板
        Inherits Form

        Friend ReadOnly PathBox As New TextBox()
        Friend ReadOnly OpenButton As New Button()
        Friend ReadOnly SaveButton As New Button()
        Friend ReadOnly Editor As New TextBox()

        Public Sub New()
            Dim top As New Panel() With {.Dock = DockStyle.Top, .Height = 30}
            OpenButton.Text = "Open"
            OpenButton.Dock = DockStyle.Right
            SaveButton.Text = "Save"
            SaveButton.Dock = DockStyle.Right
            PathBox.Dock = DockStyle.Fill
            PathBox.Text = Application.StartupPath & Path.DirectorySeparatorChar
            top.Controls.Add(PathBox)
            top.Controls.Add(OpenButton)
            top.Controls.Add(SaveButton)
            Editor.Multiline = True
            Editor.AcceptsReturn = True
            Editor.ScrollBars = ScrollBars.Both
            Editor.WordWrap = False
            Editor.Font = New Font(FontFamily.GenericMonospace, 10)
            Editor.Dock = DockStyle.Fill
            Controls.Add(Editor)
            Controls.Add(top)
            Size = New Size(700, 500)
            AddHandler OpenButton.Click, AddressOf OnOpen
            AddHandler SaveButton.Click, AddressOf OnSave
        End Sub

        Private Sub OnOpen(ByVal sender As Object, ByVal e As EventArgs)
            Try
                Editor.Text = File.ReadAllText(PathBox.Text, Encoding.UTF8)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Sub

        Private Sub OnSave(ByVal sender As Object, ByVal e As EventArgs)
            Try
                File.WriteAllText(PathBox.Text, Editor.Text, Encoding.UTF8)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Sub
    End Class
End Namespace
