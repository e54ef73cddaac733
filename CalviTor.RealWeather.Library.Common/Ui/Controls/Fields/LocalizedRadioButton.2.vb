Imports CalviTor.RealWeather.Library.Common.Environment

Namespace Ui.Controls.Fields
''' <summary>
''' Lokalisierte Optionsschaltfläche.
''' </summary>
''' <remarks></remarks>
Public Class LocalizedRadioButton
    Inherits RadioButton


#Region "Pubic Methods"

    ''' <summary>
    ''' Gibt den Text zurück oder legt diesen fest.
    ''' </summary>
    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(value As String)
            ' Only at runtime is the value translated. The getter returns the translated text, so
            ' reading Text and assigning it again translates twice.
            If CommonConfiguration.IsRuntime = True Then
                MyBase.Text = CommonConfiguration.Localize(value, Nothing)
            Else
                MyBase.Text = value
            End If
        End Set
    End Property

#End Region

End Class
End Namespace
