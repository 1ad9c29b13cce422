' Stand-in for the program's hidden string table (Localization.AppResources).
' The real table is not part of this source and is not rebuilt here: every lookup
' returns String.Empty, whatever the index. This class decodes nothing.
Namespace Localization
    Public Class AppResources
        Public Shared Function rbj(ByVal index As Integer) As String
            Return String.Empty
        End Function

        Public Shared Function GetString(ByVal index As Integer) As String
            Return String.Empty
        End Function

        Public Shared Function DecodeString(ByVal index As Integer) As String
            Return String.Empty
        End Function
    End Class
End Namespace
