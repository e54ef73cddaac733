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
    End Module
End Namespace
