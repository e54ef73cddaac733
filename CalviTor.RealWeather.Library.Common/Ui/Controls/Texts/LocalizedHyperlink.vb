' Link label that localizes text assigned to Text when CommonConfiguration reports runtime, and
' otherwise stores it as given.
Imports CalviTor.RealWeather.Library.Common.Environment

Namespace Ui.Controls.Texts
Public Class LocalizedHyperlink
    Inherits LinkLabel

    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(Value As String)
            If CommonConfiguration.IsRuntime() Then
                MyBase.Text = CommonConfiguration.Localize(Value, Nothing)
                ' Returning here keeps the raw value from overwriting the localized one.
                Return
            End If

            MyBase.Text = Value
        End Set
    End Property

End Class
End Namespace
