Imports System.IO
Imports CalviTor.RealWeather.Setup.Environment
Imports CalviTor.RealWeather.Setup.Ui.Forms

Namespace Controls.Panels

Public Class InstallPanel

    ''' <summary>
    ''' Replaces the designer texts with localized ones and empties the progress bar.
    ''' </summary>
    Friend Sub Initialize()
        TitleLbl.Text = CommonConfiguration.Localize("|InstallPanel_Title|...", Nothing)
        DescriptionLbl.Text = CommonConfiguration.Localize("|InstallPanel_Description|", Nothing)
        InstallProgressBar.MaximumValue = 0
        InstallProgressBar.Value = 0
    End Sub

    ''' <summary>
    ''' Copies every file of the Files folder beside the setup, with its subfolders, into
    ''' MainForm.InstallationPath. Files already there are replaced, so an update overwrites the
    ''' installed program. When a file cannot be copied, the error is shown on this page and False
    ''' keeps the wizard here.
    ''' </summary>
    Friend Function Install() As Boolean
        Dim sourcePath As String = Path.Combine(CommonConfiguration.SetupPath, "Files")

        MainForm.SetStatusWorking()
        Try
            Dim sourceFiles() As String = Directory.GetFiles(sourcePath, "*", SearchOption.AllDirectories)

            InstallProgressBar.MaximumValue = sourceFiles.Length
            For Each sourceFile As String In sourceFiles
                Dim targetFile As String = Path.Combine(MainForm.InstallationPath, sourceFile.Substring(sourcePath.Length + 1))

                Directory.CreateDirectory(Path.GetDirectoryName(targetFile))
                File.Copy(sourceFile, targetFile, True)
                InstallProgressBar.Value += 1
                ' Lets the bar repaint while the copying runs on the window's thread.
                Application.DoEvents()
            Next
            Return True
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
            DescriptionLbl.Text = CommonConfiguration.Localize("|InstallPanel_Failed|", Nothing) & " " & ex.Message
            Return False
        Finally
            MainForm.SetStatusReady()
        End Try
    End Function

    Private Sub InstallPanel_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        With ContentPnl
            ' Centers the content, so a 600x400 panel with 508x314 content gives Left 46 and Top 43.
            .Left = CInt(ClientRectangle.Width / 2 - .Width / 2)
            .Top = CInt(ClientRectangle.Height / 2 - .Height / 2)
        End With
    End Sub
End Class
End Namespace
