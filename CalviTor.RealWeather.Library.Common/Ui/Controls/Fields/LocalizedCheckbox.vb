' A check box that, when CommonConfiguration.IsRuntime is true, passes each assigned Text through
' CommonConfiguration.Localize; otherwise the text is stored unchanged.
Imports CalviTor.RealWeather.Library.Common.Environment

Namespace Ui.Controls.Fields
Public Class LocalizedCheckbox
    Inherits System.Windows.Forms.CheckBox

    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            If CommonConfiguration.IsRuntime Then
                MyBase.Text = CommonConfiguration.Localize(value, Nothing)
            Else
                MyBase.Text = value
            End If
        End Set
    End Property
End Class
End Namespace
