' Shows and edits general client and engine settings. LoadSettings copies values from
' ClientConfiguration and EngineConfiguration into the controls, and the save link writes them
' back before asking MainForm to refresh the weather. The realism slider works in tenths of the
' stored value, and its label text is rebuilt whenever the slider moves. Both the back and save
' links raise SettingsChanged, so the host is notified whether or not anything was saved.
Imports CalviTor.RealWeather.Library.Client.Environment
Imports CalviTor.RealWeather.Library.Common.Environment
Imports CalviTor.RealWeather.Client.WindowsUi.Ui.Forms

Namespace Controls.Panels

    Public Class GeneralSettingsPanel

        Sub New()

            InitializeComponent()

        End Sub

        Friend Sub LoadSettings()

            ' The slider holds a tenth of the stored value, and CInt rounds half to even, so a
            ' stored 25 loads as 2 and is saved back as 20.
            RealismSlider.Value = CInt(ClientConfiguration.RealismValue / 10)
            CheckForUpdatesCheckBox.Checked = ClientConfiguration.CheckForUpdatesOnStartup
            EnableDataExchangeCheckBox.Checked = EngineConfiguration.EnableDataExchange
            UpdateWeatherOnGroundCheckBox.Checked = EngineConfiguration.UpdateWeatherOnGround
            SetLabels()

        End Sub

        Private Sub SetLabels()

            ' Label text is only set at runtime. The minutes figure is the slider position times
            ' ten.
            If CommonConfiguration.IsRuntime Then
                Me.RealismLabel.Text = CommonConfiguration.Localize("The engine will update weather data every {0} minutes. Weather updates could seem static between updates, but for a good user experience, we recommended the highest value.", {CStr(RealismSlider.Value * 10)})
                Me.DataExchangeDescriptionLabel.Text = CommonConfiguration.Localize("You can download the latest engine version to have more detail in the weather updates. Here, the engine will look for {0} files in your ""My Documents"" folder. These files are used to download data from Internet in order to show interactive maps and obtain weather information.", {CommonConfiguration.DataPath & "\"})
            End If

        End Sub

        Private Sub GeneralSettingsPanel_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

            With Me.InnerPanel
                ' Centers InnerPanel in the client area: an 800-pixel-wide area and a 300-pixel
                ' panel give Left 250.
                .Left = CInt((Me.ClientRectangle.Width / 2) - (.Width / 2))
                .Top = CInt((Me.ClientRectangle.Height / 2) - (.Height / 2))
            End With

        End Sub

        Friend Event SettingsChanged As SettingsChangedHandler

        Private Sub BackLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles BackLink.LinkClicked

            ' Writes no setting, yet the host gets the same event it gets after a save.
            RaiseEvent SettingsChanged()

        End Sub

        Friend Delegate Sub SettingsChangedHandler()

        Private Sub SaveLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles SaveLink.LinkClicked

            MainForm.SetStatusWorking()

            ' Multiplying by ten reverses the division done in LoadSettings.
            Dim realism As Int16 = CShort((Me.RealismSlider.Value * 10))
            ClientConfiguration.RealismValue = realism
            Dim updates As Boolean = Me.CheckForUpdatesCheckBox.Checked
            ClientConfiguration.CheckForUpdatesOnStartup = updates
            Dim enableDataExchange As Boolean = Me.EnableDataExchangeCheckBox.Checked
            EngineConfiguration.EnableDataExchange = enableDataExchange
            EngineConfiguration.UpdateWeatherOnGround = Me.UpdateWeatherOnGroundCheckBox.Checked

            ' Called only after all four settings are written, so the refresh sees the new values.
            MainForm.UpdateGlobalWeather()

            MainForm.SetStatusReady()

            RaiseEvent SettingsChanged()

        End Sub

        Private Sub RealismSlider_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RealismSlider.ValueChanged

            ' Also runs when LoadSettings changes the slider value, which keeps the minutes text
            ' in step.
            SetLabels()

        End Sub

    End Class

End Namespace
