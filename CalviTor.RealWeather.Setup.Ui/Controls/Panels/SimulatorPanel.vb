' A setup wizard panel that fills its labels and links with localized text for the simulator step,
' keeps its content block centered as it resizes, and reports back and install clicks to its host
' through two events. Before raising the install event it stores the chosen simulator targets on
' the main form, so the host's handler can read those flags when InstallClicked fires.
Imports System.IO

Namespace Controls.Panels
Public Class SimulatorPanel

    Public Event BackClicked()
    Public Event InstallClicked()

    Friend Sub Initialize()
        Dim tempFileName As String = Path.GetTempPath()

        TitleLbl.Text = Environment.CommonConfiguration.Localize("|SimulatorPanel_Title|", Nothing)
        FsuipcInstallationLbl.Text = Environment.CommonConfiguration.Localize("|SimulatorPanel_FsuipcTopic|", Nothing)
        FsuipcDescriptionLbl.Text = Environment.CommonConfiguration.Localize("|SimulatorPanel_FsuipcDescription|", Nothing)
        BackHlk.Text = Environment.CommonConfiguration.Localize("<< |Phrase_Back|", Nothing)
        InstallHlk.Text = Environment.CommonConfiguration.Localize("|Phrase_StartInstallation|!", Nothing)

    End Sub

    Private Sub SimulatorPanel_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        With ContentPnl
            ' Centers the block in the client area; for example, a client width of 800 and a block
            ' width of 300 give Left = 250, and a block wider than the client gets a negative
            ' offset.
            .Left = CInt(Me.ClientRectangle.Width / 2 - .Width / 2)
            .Top = CInt(Me.ClientRectangle.Height / 2 - .Height / 2)
        End With
    End Sub

    Private Sub BackHlk_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles BackHlk.LinkClicked
        RaiseEvent BackClicked()
    End Sub

    Private Sub WeatherStationDbHlk_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Process.Start("http://www.downloads.example/weather/files/FS9_wxstns.zip")
    End Sub

    Private Sub InstallHlk_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles InstallHlk.LinkClicked
        ' The FS9 flag is cleared on every click, so only the FSX/P3D checkbox decides the
        ' targets.
        Forms.MainForm.InstallForFsxP3d = FsxP3dFld.Checked
        Forms.MainForm.InstallForFs9 = False
        ' Raised last, so handlers see both flags already set.
        RaiseEvent InstallClicked()
    End Sub

End Class
End Namespace
