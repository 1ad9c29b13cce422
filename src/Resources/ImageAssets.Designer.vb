Option Strict On
Option Explicit On


Namespace Resources
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module ImageAssets

    Private resourceMan As Object

    Private resourceCulture As Object

    '<summary>
    '  Returns the cached ResourceManager instance used by this class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(Global.Localization.AppResources.DecodeString(0), GetType(ImageAssets).Assembly)
                resourceMan = temp
            End If
            Return CType(resourceMan, Global.System.Resources.ResourceManager)
        End Get
    End Property

    '<summary>
    '  Overrides the current thread's CurrentUICulture property for all
    '  resource lookups using this strongly typed resource class.
    '</summary>
    Friend Function GetResourceCulture() As Global.System.Globalization.CultureInfo
        Return CType(resourceCulture, Global.System.Globalization.CultureInfo)
    End Function

    Friend Sub SetResourceCulture(ByVal value As Object)
        resourceCulture = value
    End Sub

    Private Function LookupBitmap(ByVal key As String) As System.Drawing.Bitmap
        Dim obj As Object = ResourceManager.GetObject(key, CType(resourceCulture, Global.System.Globalization.CultureInfo))
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    Friend Function GetBitmap01() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(38))
    End Function

    Friend Function GetBitmap02() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(52))
    End Function

    Friend Function GetBitmap03() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(70))
    End Function

    Friend Function GetBitmap04() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(92))
    End Function

    Friend Function GetBitmap05() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(122))
    End Function

    Friend Function GetBitmap06() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(150))
    End Function

    Friend Function GetBitmap07() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(178))
    End Function

    Friend Function GetBitmap08() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(222))
    End Function

    Friend Function GetBitmap09() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(264))
    End Function

    Friend Function GetBitmap10() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(292))
    End Function

    Friend Function GetBitmap11() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(322))
    End Function

    Friend Function GetBitmap12() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(348))
    End Function

    Friend Function GetBitmap13() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(376))
    End Function

    Friend Function GetBitmap14() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(400))
    End Function

    Friend Function GetBitmap15() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(434))
    End Function

    Friend Function GetBitmap16() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(470))
    End Function

    Friend Function GetBitmap17() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(498))
    End Function

    Friend Function GetBitmap18() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(522))
    End Function

    Friend Function GetBitmap19() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(546))
    End Function

    Friend Function GetBitmap20() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(568))
    End Function

    Friend Function GetBitmap21() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(590))
    End Function

    Friend Function GetBitmap22() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(618))
    End Function

    Friend Function GetBitmap23() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(642))
    End Function

    Friend Function GetBitmap24() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(674))
    End Function

    Friend Function GetBitmap25() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(706))
    End Function

    Friend Function GetBitmap26() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(734))
    End Function

    Friend Function GetBitmap27() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(758))
    End Function

    Friend Function GetBitmap28() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(782))
    End Function

    Friend Function GetBitmap29() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(818))
    End Function

    Friend Function GetBitmap30() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(854))
    End Function

    Friend Function GetBitmap31() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(884))
    End Function

    Friend Function GetBitmap32() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(908))
    End Function

    Friend Function GetBitmap33() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(936))
    End Function

    Friend Function GetBitmap34() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(968))
    End Function

    Friend Function GetBitmap35() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1000))
    End Function

    Friend Function GetBitmap36() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1028))
    End Function

    Friend Function GetBitmap37() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1056))
    End Function

    Friend Function GetBitmap38() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1092))
    End Function

    Friend Function GetBitmap39() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1124))
    End Function

    Friend Function GetBitmap40() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1156))
    End Function

    Friend Function GetBitmap41() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1184))
    End Function

    Friend Function GetBitmap42() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1220))
    End Function

    Friend Function GetBitmap43() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1256))
    End Function

    Friend Function GetBitmap44() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1292))
    End Function

    Friend Function GetBitmap45() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1328))
    End Function

    Friend Function GetBitmap46() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1368))
    End Function

    Friend Function GetBitmap47() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1384))
    End Function

    Friend Function GetBitmap48() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1412))
    End Function

    Friend Function GetBitmap49() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1440))
    End Function

    Friend Function GetBitmap50() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1468))
    End Function

    Friend Function GetBitmap51() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1502))
    End Function

    Friend Function GetBitmap52() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1536))
    End Function

    Friend Function GetStringResource() As String
        Return ResourceManager.GetString(Global.Localization.AppResources.DecodeString(1570), CType(resourceCulture, Global.System.Globalization.CultureInfo))
    End Function

    Friend Function GetBitmap53() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1584))
    End Function

    Friend Function GetBitmap54() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1604))
    End Function

    Friend Function GetBitmap55() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1624))
    End Function

    Friend Function GetBitmap56() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1644))
    End Function

    Friend Function GetBitmap57() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1664))
    End Function

    Friend Function GetBitmap58() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1684))
    End Function

    Friend Function GetBitmap59() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1696))
    End Function

    Friend Function GetBitmap60() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1714))
    End Function

    Friend Function GetBitmap61() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1740))
    End Function

    Friend Function GetBitmap62() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1772))
    End Function

    Friend Function GetBitmap63() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1824))
    End Function

    Friend Function GetBitmap64() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1862))
    End Function

    Friend Function GetBitmap65() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1890))
    End Function

    Friend Function GetBitmap66() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1918))
    End Function

    Friend Function GetBitmap67() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(1962))
    End Function

    Friend Function GetBitmap68() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(2012))
    End Function

    Friend Function GetBitmap69() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(2030))
    End Function

    Friend Function GetBitmap70() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(2042))
    End Function

    Friend Function GetBitmap71() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(2060))
    End Function

    Friend Function GetBitmap72() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(2078))
    End Function

    Friend Function GetBitmap73() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(2096))
    End Function

    Friend Function GetBitmap74() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(2118))
    End Function

    Friend Function GetBitmap75() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(2128))
    End Function

    Friend Function GetBitmap76() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(2150))
    End Function

    Friend Function GetBitmap77() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(2166))
    End Function

    Friend Function GetBitmap78() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(2178))
    End Function

    Friend Function GetBitmap79() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(2190))
    End Function

    Friend Function GetBitmap80() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(2208))
    End Function

    Friend Function GetBitmap81() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(2220))
    End Function

    Friend Function GetBitmap82() As System.Drawing.Bitmap
        Return LookupBitmap(Global.Localization.AppResources.DecodeString(2246))
    End Function

End Module
End Namespace
