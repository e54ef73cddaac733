Option Strict On
Option Explicit On


<Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Module MySettingsModule

    <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
    Friend ReadOnly Property MySettings() As Global.CalviTor.RealWeather.Client.WindowsUi.Ui.My.MySettings
        Get
            Return Global.CalviTor.RealWeather.Client.WindowsUi.Ui.My.MySettings.Default
        End Get
    End Property
End Module
