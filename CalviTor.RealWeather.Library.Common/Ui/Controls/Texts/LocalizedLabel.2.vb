' Label that stores Localize's result for each Text assigned while running, so reading Text back
' returns that stored string rather than what was assigned.
Imports System.Windows.Forms

Namespace Ui.Controls.Texts
Public Class LocalizedLabel
    Inherits Label

    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(value As String)
            If Environment.CommonConfiguration.IsRuntime Then
                MyBase.Text = Environment.CommonConfiguration.Localize(value, Nothing)
            Else
                MyBase.Text = value
            End If
        End Set
    End Property
End Class
End Namespace
