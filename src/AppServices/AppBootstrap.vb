Namespace AppServices
    ''' <summary>
    ''' The start-up hook that every class calls before it builds itself. The program needs
    ''' nothing prepared beyond what the classes do on their own, so it does nothing.
    ''' </summary>
    Friend NotInheritable Class AppBootstrap
        Friend Shared Sub rdt()
        End Sub
    End Class
End Namespace
