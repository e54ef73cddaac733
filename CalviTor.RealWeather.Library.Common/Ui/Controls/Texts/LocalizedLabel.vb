' Label that passes text assigned to Text through CommonConfiguration.Localize at runtime, and
' otherwise keeps it unchanged.
Imports CalviTor.RealWeather.Library.Common.Environment

Namespace Ui.Controls.Texts
Public Class LocalizedLabel
    Inherits Label

    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(Value As String)
            If CommonConfiguration.IsRuntime() Then
                ' The getter therefore returns the localized string, not the value originally
                ' assigned.
                MyBase.Text = CommonConfiguration.Localize(Value, Nothing)
                Return
            End If

            MyBase.Text = Value
        End Set
    End Property

End Class
End Namespace
