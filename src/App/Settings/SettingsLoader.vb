Namespace App.Settings
    Partial Friend Class SettingsLoader
        ''' <summary>
        ''' All five fields start as empty strings in the constructor. They are then filled from
        ''' resources, and ExpandPlaceholders can later overwrite the last three.
        ''' </summary>
        Public ServerAddress As Object
        Public UserName As Object
        Public Password As Object
        Public DatabaseName As Object
        Public ProviderName As Object

        Public Sub New()
            InitializeEnvironment()
            InitializeInstance(Me)
            ServerAddress = ""
            UserName = ""
            Password = ""
            DatabaseName = ""
            ProviderName = ""
            ' Each field is looked up through GetResourceValue with its own resource key and a
            ' shared second argument taken from the same resource entry.
            ServerAddress = GetResourceValue(Localization.AppResources.rbj(39620), Localization.AppResources.rbj(14878))
            UserName = GetResourceValue(Localization.AppResources.rbj(40040), Localization.AppResources.rbj(14878))
            Password = GetResourceValue(Localization.AppResources.rbj(40172), Localization.AppResources.rbj(14878))
            DatabaseName = GetResourceValue(Localization.AppResources.rbj(40336), Localization.AppResources.rbj(14878))
            ProviderName = GetResourceValue(Localization.AppResources.rbj(40500), Localization.AppResources.rbj(14878))
        End Sub

        ''' <summary>
        ''' Sets Password, DatabaseName and ProviderName from text and prefix, leaving ServerAddress
        ''' and UserName as they were. The first step reverses text, so "abc" becomes "cba". An
        ''' empty text skips the loop and gives an empty result.
        ''' </summary>
        Public Sub ExpandPlaceholders(ByVal text As String, ByVal prefix As String)
            Dim result As String = ""
            Dim length As Integer = GetLength(text)
            ' Mid is 1-based, so counting from Length down to 1 visits each character exactly
            ' once, from last to first.
            For index As Integer = length To 1 Step -1
                result = CStr(Concatenate(result, Substring(text, index, 1)))
            Next
            ' Password becomes a fixed resource string followed by the reversed text.
            Password = Concatenate(Localization.AppResources.rbj(40696), result)
            ' The same resource string used for Password is appended here after the caller's
            ' prefix.
            DatabaseName = Concatenate(prefix, Localization.AppResources.rbj(40696))
            ' The reversed string is discarded at this point, and decoding is applied to the
            ' original text.
            result = CStr(DecodeValue(text))
            ' Every occurrence of this resource string is removed from the decoded value before it
            ' is used in ProviderName.
            result = CStr(ReplaceText(result, Localization.AppResources.rbj(10184), ""))
            ProviderName = Concatenate(Localization.AppResources.rbj(40704), result)
        End Sub

        Friend Shared Sub InitializeEnvironment()
            AppServices.AppBootstrap.rdt()
        End Sub

        Friend Shared Sub InitializeInstance(ByVal instance As SettingsLoader)
        End Sub

        Friend Shared Function GetResourceValue(ByVal key As Object, ByVal section As Object) As Object
            Return Messages.AppConstants.DecryptValue(key, section)
        End Function

        Friend Shared Function GetLength(ByVal value As Object) As Integer
            Return CStr(value).Length
        End Function

        ''' <summary>
        ''' Mid returns an empty string when start is past the end, and only one character is ever
        ''' requested here.
        ''' </summary>
        Friend Shared Function Substring(ByVal value As Object, ByVal start As Integer, ByVal length As Integer) As Object
            Return Mid(CStr(value), start, length)
        End Function

        Friend Shared Function Concatenate(ByVal first As Object, ByVal second As Object) As Object
            Return String.Concat(CStr(first), CStr(second))
        End Function

        Friend Shared Function DecodeValue(ByVal value As Object) As Object
            Return aj.DataAccess2.edx(value)
        End Function

        Friend Shared Function ReplaceText(ByVal value As Object, ByVal oldText As Object, ByVal newText As Object) As Object
            Return CStr(value).Replace(CStr(oldText), CStr(newText))
        End Function
    End Class
End Namespace
