' Link label whose Text setter runs each assigned value through the common configuration's
' Localize when IsRuntime is true, and otherwise stores it as given.
Imports System.Windows.Forms

Namespace Ui.Controls.Texts
Public Class LocalizedHyperlink
    Inherits LinkLabel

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
