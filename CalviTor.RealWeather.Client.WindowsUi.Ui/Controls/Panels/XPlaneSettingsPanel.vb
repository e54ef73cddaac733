' Edits the X-Plane engine settings held in the shared XPlaneEngineConfiguration. LoadSettings
' copies the stored values into the text boxes and sliders. Edits stay in the controls until Save
' writes them back, persists them through MainForm and raises SettingsSaved.
Imports CalviTor.RealWeather.Client.WindowsUi.Ui.Forms
Imports CalviTor.RealWeather.Library.Client.Environment
Imports CalviTor.RealWeather.Library.Common.Environment

Namespace Controls.Panels
    Public Class XPlaneSettingsPanel

        Public Sub New()

            InitializeComponent()

        End Sub

        Friend Sub LoadSettings()
            PathTextBox.Text = XPlaneEngineConfiguration.Path
            UdpHostTextBox.Text = XPlaneEngineConfiguration.UdpHost
            UdpPortTextBox.Text = XPlaneEngineConfiguration.UdpPort.ToString
            UpdateCycleSlider.Value = XPlaneEngineConfiguration.UpdateCycleMinutes
            TurbulenceSlider.Value = XPlaneEngineConfiguration.TurbulenceStrength
        End Sub

#Region "Positioning"

        Private Sub XPlaneSettingsPanel_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize
            With ContentPanel
                ' Centres ContentPanel in the client area; for a width of 800 and a panel width of
                ' 400, Left becomes 200.
                .Left = (Me.ClientRectangle.Width / 2) - (.Width / 2)
                .Top = (Me.ClientRectangle.Height / 2) - (.Height / 2)
            End With
        End Sub

#End Region

#Region "Events"

        Friend Delegate Sub SettingsSavedHandler()

        Friend Event SettingsSaved As SettingsSavedHandler

#End Region

#Region "Element Events"

        Private Sub CancelLink_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles CancelLink.LinkClicked
            ' Cancel raises the same event as a save but stores nothing, so a listener gets one
            ' signal for both outcomes.
            RaiseEvent SettingsSaved()
        End Sub

        Private Sub SaveLink_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles SaveLink.LinkClicked

            Dim path As String = PathTextBox.Text
            Dim url As String = UdpHostTextBox.Text
            ' Convert.ToInt32 throws on empty, non-numeric or out-of-range port text. It runs
            ' before any assignment and before the status is set to working, so the stored
            ' configuration and the status stay unchanged then.
            Dim port As Int32 = Convert.ToInt32(UdpPortTextBox.Text)
            ' Status turns to working only after the port has parsed, and back to ready after
            ' SaveConfiguration returns.
            MainForm.SetStatusWorking()

            XPlaneEngineConfiguration.Path = path
            XPlaneEngineConfiguration.UdpHost = url
            XPlaneEngineConfiguration.UdpPort = port

            XPlaneEngineConfiguration.UpdateCycleMinutes = UpdateCycleSlider.Value
            XPlaneEngineConfiguration.TurbulenceStrength = TurbulenceSlider.Value

            MainForm.SaveConfiguration()
            MainForm.SetStatusReady()

            RaiseEvent SettingsSaved()

        End Sub

        Private Sub BrowseLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles BrowseLink.LinkClicked
            ' The path is replaced only when the dialog returns OK, so cancelling keeps any typed
            ' text.
            If (FolderDialog.ShowDialog() = DialogResult.OK) Then
                PathTextBox.Text = FolderDialog.SelectedPath
            End If
        End Sub

        Private Sub UpdateCycleSlider_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateCycleSlider.ValueChanged

            ' The label is rebuilt with the slider value at {0}. Setting Value in LoadSettings to
            ' the value it already holds raises no change event, so the label is not refreshed
            ' then.
            UpdateCycleValueLabel.Text = CommonConfiguration.Localize("The update cycle of {0} minutes is fine. Keep in mind to leave RealWeather some minutes to build the DB before the update cycle is over.", (New String() {UpdateCycleSlider.Value.ToString}))

        End Sub

#End Region

    End Class

End Namespace
