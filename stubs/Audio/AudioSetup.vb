' Stand-in for the audio library wrappers ah.AudioSetup and ak.LicenseChecker (a Windows DLL that
' is not to be had here). Opening the output device answers failure (0, as the callers read it:
' non-zero means the device opened), so the callers take their own no-sound branch; playing and
' stopping the sounds do nothing.

Namespace ah
    Public Class AudioSetup
        Public Enum AudioDevice
            [Default]
        End Enum

        ''' <summary>Opens the output device; there is none here, so it answers 0 (failure).</summary>
        Public Shared Function dvc(ByVal frequency As Integer, ByVal flags As Integer, ByVal device As AudioDevice) As Integer
            Return 0
        End Function
    End Class
End Namespace

Namespace ak
    ''' <summary>Plays and stops the program's sounds; with no device all of it does nothing.</summary>
    Public Class LicenseChecker
        Public Shared Sub een()
        End Sub

        Public Shared Sub ValidateEntry()
        End Sub

        Public Shared Sub ValidateCredentials()
        End Sub

        Public Shared Sub ValidateLicense()
        End Sub

        Public Shared Sub ValidateNetwork()
        End Sub
    End Class
End Namespace
