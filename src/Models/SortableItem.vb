' Holds two strings, a display text and a value, which SortComparer reads for sorting.
Namespace Models
Class SortableItem

    Private mText As Object
    Private mValue As Object

    Public Sub New()
    End Sub

    Public Sub New(s As String, s2 As String)
        mText = s
        mValue = s2
    End Sub

    Public Property Text As String
        Get
            ' DirectCast cannot fail here, because the fields are only ever assigned strings or
            ' Nothing.
            Return DirectCast(mText, String)
        End Get
        Set(ByVal newValue As String)
            mText = newValue
        End Set
    End Property

    Public Property Value As String
        Get
            Return DirectCast(mValue, String)
        End Get
        Set(ByVal newValue As String)
            mValue = newValue
        End Set
    End Property

End Class
End Namespace
