Imports System.ComponentModel
Imports System.Windows.Forms
Imports CalviTor.RealWeather.Library.Common.Ui.Controls.Texts

Namespace Forms
Public Class EspConnectionTestResultForm

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' ControlBox is False in the designer, so this link stands in for the title-bar close button.
    ''' </summary>
    Private Sub BackButtonHyperlink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles BackButtonHyperlink.LinkClicked
        Me.Close()
    End Sub
End Class
End Namespace
