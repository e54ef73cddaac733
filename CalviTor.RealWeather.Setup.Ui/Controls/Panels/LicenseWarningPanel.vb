Imports CalviTor.RealWeather.Setup.Environment

Namespace Controls.Panels
''' <summary>
''' Licence Warning Panel
''' </summary>
Public Class LicenseWarningPanel

#Region "Events"
    ''' <summary>
    ''' The Back Clicked Event
    ''' </summary>
    Public Event BackClicked()
    ''' <summary>
    ''' The Next Clicked Event
    ''' </summary>
    Public Event NextClicked()
#End Region

#Region "Public sub-routines"
    ''' <summary>
    ''' Initializes this instance.
    ''' </summary>
    Friend Sub Initialize()
        'Localize
        TitleLbl.Text = CommonConfiguration.Localize("|LicenseWarningPanel_Title|", Nothing)
        ' These texts replace the designer placeholders, so Initialize must run before the panel
        ' is shown.
        WarningLbl.Text = CommonConfiguration.Localize("|LicenseWarningPanel_Warning|", Nothing)
        ' The arrows sit outside the |key| token and are passed to Localize with it.
        BackHlk.Text = CommonConfiguration.Localize("<< |Phrase_Back|", Nothing)
        NextHlk.Text = CommonConfiguration.Localize("|Phrase_Next| >>", Nothing)
    End Sub
#End Region

#Region "Eventhandlers"
    ''' <summary>
    ''' Handles the Resize event of this control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs" /> instance containing the event data.</param>
    Private Sub LanguagePanel_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        With ContentPnl
            ' Integer "/" yields a Double that is rounded into Left. Client width 600 and content
            ' width 508 give 300 - 254 = 46.
            .Left = (Me.ClientRectangle.Width / 2) - (.Width / 2)
            ' Keeps the content 20 px below the title, e.g. 79 + 32 + 20 = 131.
            .Top = TitleLbl.Top + TitleLbl.Height + 20
        End With
    End Sub

    ''' <summary>
    ''' Handles the LinkClicked event of the BackHlk control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.Windows.Forms.LinkLabelLinkClickedEventArgs" /> instance containing the event data.</param>
    Private Sub BackHlk_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles BackHlk.LinkClicked
        ' The host decides where the wizard moves.
        RaiseEvent BackClicked()
    End Sub

    ''' <summary>
    ''' Handles the LinkClicked event of the NextHlk control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.Windows.Forms.LinkLabelLinkClickedEventArgs" /> instance containing the event data.</param>
    Private Sub NextHlk_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles NextHlk.LinkClicked
        RaiseEvent NextClicked()
    End Sub
#End Region

End Class
End Namespace
