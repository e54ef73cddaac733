' Completes the installer's last screen. Initialize fills the captions with localized text, and
' the resize handler keeps the content panel centred. Clicking the finish link optionally creates
' a shortcut, optionally starts the installed executable from MainForm.InstallationPath, and then
' ends the program.
Imports CalviTor.RealWeather.Setup.Supporters
Imports CalviTor.RealWeather.Setup.Ui.Forms

Namespace Controls.Panels

Public Class FinishedPanel

    Friend Sub Initialize()
        TitleLbl.Text = Environment.CommonConfiguration.Localize("|FinishedPanel_Title|...", Nothing)
        DescriptionLbl.Text = Environment.CommonConfiguration.Localize("|FinishedPanel_Description|", Nothing)
        StartFld.Text = Environment.CommonConfiguration.Localize("|FinishedPanel_RunJalronia|", Nothing)
        CreateShortcutFld.Text = Environment.CommonConfiguration.Localize("|FinishedPanel_CreateShortcut|", Nothing)
        FinishHlk.Text = Environment.CommonConfiguration.Localize("|Phrase_Complete|!", Nothing)
    End Sub

    Private Sub FinishedPanel_Resize(sender As Object, e As EventArgs) _
        Handles Me.Resize
        With ContentPnl
            ' Half the client size minus half the panel size centres it: an 800-wide client and a
            ' 300-wide panel give Left = 250.
            .Left = CInt(ClientRectangle.Width / 2 - .Width / 2)
            .Top = CInt(ClientRectangle.Height / 2 - .Height / 2)
        End With
    End Sub

    Private Sub FinishHlk_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) _
        Handles FinishHlk.LinkClicked
        ' Both steps are optional, but the End below always terminates the installer.
        If CreateShortcutFld.Checked Then
            ' The executable in the install folder serves as both target and icon, and the folder
            ' is the shortcut's working directory.
            FileSystemSupporter.CreateShortCut(MainForm.InstallationPath + "\CalviTor Real Weather.exe",
                                               "CalviTor Real Weather (X-Plane 11 Edition)",
                                               MainForm.InstallationPath, MainForm.InstallationPath + "\CalviTor Real Weather.exe")
        End If
        If StartFld.Checked Then
            Dim startInformation As New ProcessStartInfo(IO.Path.Combine(MainForm.InstallationPath, "CalviTor Real Weather.exe"))
            ' The launched program then resolves relative paths against the install folder, not
            ' the installer's folder.
            startInformation.WorkingDirectory = MainForm.InstallationPath
            Process.Start(startInformation)
        End If
        End

    End Sub
End Class
End Namespace
