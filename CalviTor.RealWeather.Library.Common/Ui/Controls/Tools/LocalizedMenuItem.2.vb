' Menu item whose Text setter localizes each value through the common configuration, with Nothing
' as second argument, only when IsRuntime is true; otherwise stores it verbatim.
Imports System.Windows.Forms

Namespace Ui.Controls.Tools
Public Class LocalizedMenuItem
    Inherits ToolStripMenuItem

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
