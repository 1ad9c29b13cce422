Namespace Problems
    ''' <summary>
    ''' A problem description.
    ''' </summary>
    Friend Class ProblemRecord
        Public Property WenTiShuoMing As String = ""
    End Class
End Namespace
