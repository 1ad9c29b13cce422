' Stand-in for the account web service client Servicephp (the service reference
' Servicephp.ServiceReference1 and its shared client Servicephp.BSService.Module1.ws). The server
' cannot be had here: the client reaches no server, and every call answers that the service is
' unavailable by throwing the WebException a client gets when it cannot connect, so the callers'
' own failure paths run. It never answers success.
Imports System.Net

Namespace Servicephp.ServiceReference1
    Public Class BSServiceClient
        ''' <summary>Sends an account request (data, key); always fails: the service is unavailable.</summary>
        Public Function add(ByVal data As String, ByVal key As String) As String
            Throw New WebException("The account service is unavailable.", WebExceptionStatus.ConnectFailure)
        End Function
    End Class
End Namespace

Namespace Servicephp.BSService
    Public Module Module1
        Public ws As New ServiceReference1.BSServiceClient()
    End Module
End Namespace
