Namespace RichTextEditor
    ''' <summary>
    ''' The argument of RichTextEditor2's CurrentBinding event: the key pressed in the editor, and
    ''' the text a handler supplies to be inserted at the caret in its place.
    ''' </summary>
    Friend Class EditorKeyEventArgs
        Inherits EventArgs

        Public ReadOnly KeyArgs As KeyEventArgs
        Public Text As String

        Public Sub New(ByVal e As KeyEventArgs)
            KeyArgs = e
        End Sub
    End Class
End Namespace
