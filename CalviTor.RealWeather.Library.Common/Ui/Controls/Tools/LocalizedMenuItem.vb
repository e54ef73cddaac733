' Menu item whose Text setter stores the localized form of each value at runtime and the raw value
' at any other time.
Imports CalviTor.RealWeather.Library.Common.Environment

Namespace Ui.Controls.Tools
Public Class LocalizedMenuItem
    Inherits ToolStripMenuItem

    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(Value As String)
            If CommonConfiguration.IsRuntime() Then
                MyBase.Text = CommonConfiguration.Localize(Value, Nothing)
                Return
            End If

            ' Reached only when IsRuntime is false.
            MyBase.Text = Value
        End Set
    End Property

End Class
End Namespace
