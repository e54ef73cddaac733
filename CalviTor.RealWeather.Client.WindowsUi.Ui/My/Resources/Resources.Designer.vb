Option Strict On
Option Explicit On


Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("CalviTor.RealWeather.Client.WindowsUi.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property Bitmap01() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Airplane", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap02() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AmbulanceVehicle", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap03() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Aquarium", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap04() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Aura", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap05() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Aurora", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap06() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AztecPyramid", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap07() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Balloon", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap08() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Bicycle", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap09() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Bird", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Bridge", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap11() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Bug", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap12() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cable", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap13() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Camera", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap14() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Castle", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Catterpillar", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Celebration", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap17() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cloud", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap18() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cloud2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap19() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Computer", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Computer2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap21() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Computer3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap22() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cow", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap23() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Crab", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Crystal", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap25() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Crystal2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Crystal3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap27() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dolphin", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap28() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dos", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap29() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dragonfly", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap30() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Egg", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap31() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Fence", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bitmap32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Fervor", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to https://www.sample-site.example/account/logout.
        '''</summary>
        Friend ReadOnly Property UrlApiLogout() As String
            Get
                Return ResourceManager.GetString("UrlApiLogout", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to The user name or the password is not valid..
        '''</summary>
        Friend ReadOnly Property MessageAccountInvalidBody() As String
            Get
                Return ResourceManager.GetString("MessageAccountInvalidBody", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Account.
        '''</summary>
        Friend ReadOnly Property MessageAccountInvalidSubject() As String
            Get
                Return ResourceManager.GetString("MessageAccountInvalidSubject", resourceCulture)
            End Get
        End Property

    End Module

End Namespace
