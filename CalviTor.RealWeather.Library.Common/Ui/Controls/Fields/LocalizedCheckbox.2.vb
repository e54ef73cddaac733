Imports CalviTor.RealWeather.Library.Common.Environment

Namespace Ui.Controls.Fields
''' <summary>
''' Lokalisierte Checkbox
''' </summary>
''' <remarks></remarks>
Public Class LocalizedCheckbox
    Inherits CheckBox


#Region "Pubic Methods"

    ''' <summary>
    ''' Gibt den Text zurück oder legt diesen fest.
    ''' </summary>
    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(value As String)
            ' The getter returns the translated text, so assigning Text back to itself localizes
            ' it a second time. Outside runtime the value is kept as given.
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
