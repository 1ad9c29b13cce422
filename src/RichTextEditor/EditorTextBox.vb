Namespace RichTextEditor
    ''' <summary>
    ''' The editing area of RichTextEditor2: a rich-text box.
    ''' </summary>
    Friend Class EditorTextBox
        Inherits RichTextBox

        ' RichTextBox.Find selects the text it finds, and the editor's find next searches on from
        ' that selection; Mono's RichTextBox finds without selecting, so the match is selected here.
        Public Overloads Function Find(ByVal str As String, ByVal start As Integer, ByVal [end] As Integer, ByVal options As RichTextBoxFinds) As Integer
            Dim position As Integer = MyBase.Find(str, start, [end], options)
            If position >= 0 AndAlso (options And RichTextBoxFinds.NoHighlight) = 0 Then [Select](position, str.Length)
            Return position
        End Function
    End Class
End Namespace
