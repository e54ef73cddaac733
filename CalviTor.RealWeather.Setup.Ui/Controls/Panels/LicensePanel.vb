' Shows the setup wizard's license step, filling its labels with localized text and the license
' box with the resource for the current language. Initialize fills these texts, so call it before
' showing the panel; the host handles BackClicked and NextClicked, and Next follows the agree
' checkbox.
Imports CalviTor.RealWeather.Setup.Environment
Imports CalviTor.RealWeather.Setup.Ui.Forms

Namespace Controls.Panels
Public Class LicensePanel

    Public Event BackClicked()
    Public Event NextClicked()

    Friend Sub Initialize()
        Me.TitleLbl.Text = CommonConfiguration.Localize("|LicensePanel_Title|", Nothing)
        Me.DescriptionLbl.Text = CommonConfiguration.Localize("|LicensePanel_Description|", Nothing)
        Me.AgreeFld.Text = CommonConfiguration.Localize("|LicensePanel_Field_Agree|", Nothing)

        ' During an update installation, the back link reads Quit to match its click handler,
        ' which ends the application.
        If MainForm.IsUpdateInstallation Then
            Me.BackHlk.Text = CommonConfiguration.Localize("|Phrase_Quit|", Nothing)
        Else
            Me.BackHlk.Text = CommonConfiguration.Localize("<< |Phrase_Back|", Nothing)
        End If

        Me.NextHlk.Text = CommonConfiguration.Localize("|Phrase_Next| >>", Nothing)

        ' Load license.
        Me.LicenseFld.Text = System.Text.Encoding.UTF8.GetString(My.Resources.ResourceManager.GetObject("File_License_" & MainForm.LanguageKey))
    End Sub

    ''' <summary>
    ''' Center content panel on language panel resize.
    ''' </summary>
    Private Sub LanguagePanel_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        With Me.ContentPnl
            ' The Double result is converted to Integer on assignment, e.g. width 800 and panel
            ' 300 give 400 - 150 = 250.
            .Left = (Me.ClientRectangle.Width / 2) - (.Width / 2)
            .Top = (Me.ClientRectangle.Height / 2) - (.Height / 2)
        End With
    End Sub

    Private Sub BackHlk_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles BackHlk.LinkClicked
        ' End stops the process at once, so BackClicked is never raised during an update
        ' installation.
        If MainForm.IsUpdateInstallation Then
            ' Stop applicatin because installation will be canceled.
            End
        End If

        ' Raise back clicked event.
        RaiseEvent BackClicked()
    End Sub

    Private Sub NextHlk_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles NextHlk.LinkClicked
        ' Raise next clicked event.
        RaiseEvent NextClicked()
    End Sub

    Private Sub AgreeFld_CheckedChanged(sender As Object, e As EventArgs) Handles AgreeFld.CheckedChanged
        ' Next stays enabled only while the agreement is checked.
        Me.NextHlk.Enabled = Me.AgreeFld.Checked
    End Sub

End Class
End Namespace
