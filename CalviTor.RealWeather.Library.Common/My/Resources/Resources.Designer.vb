Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("CalviTor.RealWeather.Library.Common.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property daily() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("daily", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property daily_raw() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("daily_raw", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property daily_sql() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("daily_sql", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property hourly() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("hourly", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property hourly_raw() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("hourly_raw", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property illustration10days_fs10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("illustration10days_fs10", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property illustration10days_fs8() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("illustration10days_fs8", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property illustration1day_fs10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("illustration1day_fs10", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property illustration1day_fs8() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("illustration1day_fs8", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property illustration25day_fs10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("illustration25day_fs10", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Illustration25day_fs8() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Illustration25day_fs8", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Illustration5day_fs10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Illustration5day_fs10", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Illustration5day_fs8() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Illustration5day_fs8", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Illustration6day_fs10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Illustration6day_fs10", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Illustration6day_fs8() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Illustration6day_fs8", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Illustration2day_fs10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Illustration2day_fs10", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Illustration2day_fs8() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Illustration2day_fs8", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property illustration3day_fs10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("illustration3day_fs10", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Illustration3day_fs8() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Illustration3day_fs8", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Illustration4day_fs10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Illustration4day_fs10", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Illustration4day_fs8() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Illustration4day_fs8", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Moon_fs10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Moon_fs10", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Moon_fs38() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Moon_fs38", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sun_fs10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sun_fs10", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sun_fs38() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sun_fs38", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sun_fs8() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sun_fs8", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property Mapping() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Mapping", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string of the weather icon type mapping.
        '''</summary>
        Friend ReadOnly Property MapWeatherIconType() As String
            Get
                Return ResourceManager.GetString("MapWeatherIconType", resourceCulture)
            End Get
        End Property
    

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property xs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xs", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property xu() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xu", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property xt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property xr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xr", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property xx() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xx", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_in() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_in", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aDate() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aDate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aTitleSep() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aTitleSep", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_awayFrom() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_awayFrom", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_anAngle() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_anAngle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aHDash() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aHDash", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_atGusts() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_atGusts", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aS() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aS", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aVF() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aVF", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aVF4() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aVF4", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aSep() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aSep", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aV() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aV", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aM() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aM", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aKM() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aKM", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aLP() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aLP", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aCI() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aCI", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aRP() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aRP", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aFew() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aFew", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aScattered() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aScattered", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aBroken() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aBroken", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aOvercast() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aOvercast", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aUnknown() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aUnknown", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aFtAMSL() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aFtAMSL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aTemp() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aTemp", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aDSC() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aDSC", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aF() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aF", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aHpaS() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aHpaS", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_anINCHHG() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_anINCHHG", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aLayer() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aLayer", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aTxt1() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aTxt1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aAltitude() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aAltitude", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aFt() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aFt", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aLayerAngle() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aLayerAngle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aFors() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aFors", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aKT() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aKT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property weatherSituationCtrl_aLayerDSC() As String
            Get
                Return ResourceManager.GetString("weatherSituationCtrl_aLayerDSC", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
