' Declares a nested delegate type for subs that take a sender and EditorKeyEventArgs.
Namespace RichTextEditor
    Partial Friend Class RichTextEditor2
        Inherits UserControl

        Friend Delegate Sub EditorState(sender As Object, e As EditorKeyEventArgs)
    End Class
End Namespace
