Namespace Messages
    ''' <summary>
    ''' The program's shared state: server time, connection settings and connections, the signed-in
    ''' account, the machine code, the INI-backed settings of the scan stations and the text
    ''' helpers.
    ''' </summary>
    Friend NotInheritable Class AppConstants

#Region "Server time, settings and connections"
        ''' <summary>
        ''' Server date and time, read at login and advanced by the main window's clock.
        ''' </summary>
        Public Shared ServerTime As Date

        ''' <summary>
        ''' Per-account connection settings; the login fills them through ExpandPlaceholders.
        ''' </summary>
        Public Shared ConnectionSettings As New App.Settings.SettingsLoader()

        ''' <summary>
        ''' Connection settings before login (sign-up, login window, setup).
        ''' </summary>
        Public Shared DefaultSettings As New App.Settings.SettingsLoader()

        ''' <summary>
        ''' The shared MySQL connection of the data-access methods that take no connection.
        ''' </summary>
        Public Shared DbConnection As New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)

        ''' <summary>
        ''' The connection that the setup dialog configures and tests.
        ''' </summary>
        Public Shared SetupConnection As New DataAccess.ConnectionManager()
#End Region

#Region "Identity"
        ''' <summary>
        ''' The machine code, encrypted.
        ''' </summary>
        Public Shared RegisteredCode As String = ""
        ''' <summary>
        ''' The signed-in account name.
        ''' </summary>
        Public Shared CurrentUser As String = ""
        ''' <summary>
        ''' The signed-in account, encrypted.
        ''' </summary>
        Public Shared CurrentAccount As String = ""
        ''' <summary>
        ''' The signed-in password, encrypted.
        ''' </summary>
        Public Shared dmd As String = ""
        ''' <summary>
        ''' The signed-in account, hashed.
        ''' </summary>
        Public Shared CurrentUserKey As String = ""
        Public Shared ProductTitle As String = ""
        ''' <summary>
        ''' Set when the sound device started.
        ''' </summary>
        Public Shared IsOnline As Boolean
        ''' <summary>
        ''' The last scale reading.
        ''' </summary>
        Public Shared ScaleReading As String = ""
#End Region

#Region "INI-backed settings"
        Public Structure BarcodeType
            Public Name1 As String
            Public Name2 As String
            Public Name3 As String
            Public Name4 As String
            Public Name5 As String
            Public PrinterName As String
        End Structure

        ''' <summary>
        ''' The five custom label texts and the label printer, from Settings.ini [BarcodeType].
        ''' </summary>
        Public Shared BarcodeTypeNames As BarcodeType

        Public Shared OperatorCodeLength As Integer
        Public Shared LocationCodeLength As Integer
        Public Shared TextSetting As String = ""
        Public Shared EntryMode As String = ""
        Public Shared VerifyItemFlag As String = ""

        Public Shared Sub LoadBarcodeTypeNames()
            Dim file As String = Application.StartupPath & "\Settings.ini"
            BarcodeTypeNames.Name1 = Native.Ini.IniFileAccess.ReadValue(file, "BarcodeType", "Name1", "")
            BarcodeTypeNames.Name2 = Native.Ini.IniFileAccess.ReadValue(file, "BarcodeType", "Name2", "")
            BarcodeTypeNames.Name3 = Native.Ini.IniFileAccess.ReadValue(file, "BarcodeType", "Name3", "")
            BarcodeTypeNames.Name4 = Native.Ini.IniFileAccess.ReadValue(file, "BarcodeType", "Name4", "")
            BarcodeTypeNames.Name5 = Native.Ini.IniFileAccess.ReadValue(file, "BarcodeType", "Name5", "")
            BarcodeTypeNames.PrinterName = Native.Ini.IniFileAccess.ReadValue(file, "BarcodeType", "Printer", "")
        End Sub

        ''' <summary>
        ''' Reloads the settings that App.Configuration.SettingsForm writes.
        ''' </summary>
        Public Shared Sub LoadScanStationSettings()
            Dim file As String = Application.StartupPath & Localization.AppResources.GetString(3770)
            Dim section As String = Localization.AppResources.GetString(6430)
            OperatorCodeLength = CInt(Val(Native.Ini.IniFileAccess.ReadValue(file, section, Localization.AppResources.GetString(6446), "")))
            LocationCodeLength = CInt(Val(Native.Ini.IniFileAccess.ReadValue(file, section, Localization.AppResources.GetString(6478), "")))
            TextSetting = Native.Ini.IniFileAccess.ReadValue(file, section, Localization.AppResources.GetString(6512), "")
            EntryMode = Native.Ini.IniFileAccess.ReadValue(file, section, Localization.AppResources.GetString(6542), "")
            VerifyItemFlag = Native.Ini.IniFileAccess.ReadValue(file, section, Localization.AppResources.GetString(6578), "")
        End Sub

        ''' <summary>
        ''' Loads every INI-backed setting at start.
        ''' </summary>
        Public Shared Sub LoadIniSettings()
            LoadBarcodeTypeNames()
            LoadScanStationSettings()
        End Sub
#End Region

#Region "Label template"
        ''' <summary>
        ''' One element of a label template: the ten members the template reader's GetOneData
        ''' fills, in its order, then the picture.
        ''' </summary>
        Public Structure TemplateElement
            Public Location As Point
            Public Size As Size
            Public Font As Font
            Public Kind As String
            Public FieldName As String
            Public Text As String
            Public Name As String
            Public Tag As String
            Public StartPoint As Point
            Public EndPoint As Point
            Public Picture As Image
        End Structure

        ''' <summary>
        ''' A label template: the page size and its elements from index 1.
        ''' </summary>
        Public Structure LabelTemplate
            Public PageSize As Size
            Public Records() As TemplateElement
        End Structure
#End Region

#Region "Text helpers"
        ''' <summary>
        ''' Encrypts value with key (TripleDES, Base64 text).
        ''' </summary>
        Public Shared Function ConcatenateValues(ByVal value As String, ByVal key As String) As String
            Return New Global.Security.Encryption.StringCipher(key).Encrypt(value)
        End Function

        ''' <summary>
        ''' Decrypts what ConcatenateValues gave for the same key; an empty value stays empty.
        ''' </summary>
        Public Shared Function DecryptValue(ByVal value As String, ByVal key As String) As String
            If value = "" Then
                Return ""
            End If
            Return New Global.Security.Encryption.StringCipher(key).Decrypt(value)
        End Function

        Public Shared Function ResolveSetting(ByVal value As String) As String
            Return value
        End Function

        ''' <summary>
        ''' Reads the stored machine code.
        ''' </summary>
        Public Shared Function dni() As String
            Return Native.Ini.IniFileAccess.ReadValue(Application.StartupPath & "\Settings.ini", "Machine", "Code", "")
        End Function

        ''' <summary>
        ''' Stores the machine code.
        ''' </summary>
        Public Shared Sub dnj(ByVal code As String)
            Native.Ini.IniFileAccess.WriteValue(Application.StartupPath & "\Settings.ini", "Machine", "Code", code)
        End Sub

        Public Shared Sub WriteDebugMessage(ByVal message As String)
            Debug.WriteLine(message)
        End Sub
#End Region

    End Class
End Namespace
