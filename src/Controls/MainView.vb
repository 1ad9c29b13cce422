' Wraps a text box and a button so that pressing Enter in the box or clicking the button raises
' the same clickevent, letting a host handle both with one handler.
Namespace Controls
Class MainView

    Event clickevent As ChangeCallback
    Private objsender As Object = ""
    Private objvalue As Object = ""

    Public Property MainText() As String
        Get
            Return MyTextBox1.ComputeDisplayText()
        End Get
        Set(ByVal value As String)
            MyTextBox1.Text = value
        End Set
    End Property

    Public Property FieldText() As String
        Get
            Return MyTextBox1.HintText
        End Get
        Set(ByVal value As String)
            MyTextBox1.HintText = value
        End Set
    End Property

    Public Sub FocusInput()
        MyTextBox1.Focus()
    End Sub

    Private Sub MyTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyTextBox1.KeyPress
        If e.KeyChar = ChrW(13) Then
            ' Marking the key handled stops the Enter character from being added to the text box
            ' before the event is raised.
            e.Handled = True
            RaiseEvent clickevent()
        End If
    End Sub

    Private Sub PngButton1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PngButton1.MouseClick
        RaiseEvent clickevent()
    End Sub

    ''' <summary>
    ''' Takes no arguments, so handlers must read MainText themselves.
    ''' </summary>
    Friend Delegate Sub ChangeCallback()

End Class
End Namespace
