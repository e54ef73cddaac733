Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.ApplicationServices
Imports SetupMy = CalviTor.RealWeather.Setup.Ui.My
Imports SetupConfiguration = CalviTor.RealWeather.Setup.Environment.CommonConfiguration
Imports CalviTor.RealWeather.Setup.Ui.Forms
Imports CalviTor.RealWeather.Tests.Client

Namespace Setup

    ''' <summary>
    ''' The setup wizard driven as a user does: its MainForm is shown with the given command line and its links are
    ''' clicked. Each test installs into its own temp folder the files of the Files folder beside the setup.
    ''' </summary>
    Public Class SetupTests

        ' A child test run installs into its parent's folder.
        Private ReadOnly _Target As String = If(System.Environment.GetEnvironmentVariable("CRW_SETUP_TARGET"),
                                                Path.Combine(Path.GetTempPath(), "crw-setup-" & Guid.NewGuid().ToString("N")))
        Private ReadOnly _Desktop As String = _Target & "-desktop"

        Public Sub New()
            Dim lFiles As String = Path.Combine(SetupConfiguration.SetupPath, "Files")
            If Directory.Exists(lFiles) Then Directory.Delete(lFiles, True)
            Directory.CreateDirectory(Path.Combine(lFiles, "DataFiles"))
            File.WriteAllText(Path.Combine(lFiles, "Readme.txt"), "new")
            File.WriteAllText(Path.Combine(lFiles, "DataFiles", "Localization.xml"), "<texts/>")
            System.Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", _Desktop)
        End Sub

        ''' <summary>
        ''' Shows the setup's main form as its start does, with pArguments as the command line.
        ''' </summary>
        Private Shared Function StartSetup(ParamArray pArguments() As String) As MainForm
            GetType(ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance).
                SetValue(SetupMy.MyProject.Application, New ReadOnlyCollection(Of String)(pArguments))
            Dim lForm As MainForm = SetupMy.MyProject.Forms.MainForm
            lForm.Show()
            Return lForm
        End Function

        ''' <summary>
        ''' Clicks a link as the mouse does; the handler's exception comes out as it is.
        ''' </summary>
        Private Shared Sub Click(pLink As LinkLabel)
            Try
                GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).
                    Invoke(pLink, {New LinkLabelLinkClickedEventArgs(pLink.Links(0))})
            Catch ex As TargetInvocationException
                System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            End Try
        End Sub

        <Fact>
        Public Sub FreshInstallInEnglish()
            If ChildTestRun.Branch = "install" Then
                InstallTheClientInEnglish()
                Return
            End If

            ' The finish page ends the setup's process, so the install runs in a child test run.
            System.Environment.SetEnvironmentVariable("CRW_SETUP_TARGET", _Target)
            Try
                Using lChild As Process = ChildTestRun.Start(GetType(SetupTests), NameOf(FreshInstallInEnglish), "install")
                    Assert.True(lChild.WaitForExit(120000))
                    Assert.Equal(0, lChild.ExitCode)
                End Using
                Dim lShortcut As String = File.ReadAllText(Path.Combine(_Desktop, "CalviTor Real Weather (X-Plane 11 Edition).lnk"))
                Assert.Contains("Exec=" & _Target & "\CalviTor Real Weather.exe", lShortcut)
                Assert.Contains("Path=" & _Target & vbLf, lShortcut)
                ' The installed client runs from its folder: its start writes the licence file there.
                Assert.True(ClientHost.WaitUntil(Function() File.Exists(Path.Combine(_Target, "DataFiles", "License.xml"))))
                Assert.NotEmpty(InstalledClients())
            Finally
                System.Environment.SetEnvironmentVariable("CRW_SETUP_TARGET", Nothing)
                For Each lClient As Process In InstalledClients()
                    lClient.Kill()
                Next
            End Try
        End Sub

        ''' <summary>
        ''' The running processes of the installed client. Mono names the programs it starts "mono-sgen", so they are
        ''' known by the install folder on their command line.
        ''' </summary>
        Private Function InstalledClients() As List(Of Process)
            Dim lClients As New List(Of Process)
            For Each lProcess As Process In Process.GetProcesses()
                Try
                    If File.ReadAllText("/proc/" & lProcess.Id & "/cmdline").Contains(_Target) Then lClients.Add(lProcess)
                Catch ex As IOException
                End Try
            Next
            Return lClients
        End Function

        ''' <summary>
        ''' The child branch of FreshInstallInEnglish: installs the client's build output and ends at the finish page.
        ''' </summary>
        Private Sub InstallTheClientInEnglish()
            Dim lClient As String = Path.GetDirectoryName(StandInProgram.BuiltFile(Path.Combine("CalviTor.RealWeather.Client.WindowsUi.Ui", "bin", "Debug", "net48", "CalviTor Real Weather.exe")))
            For Each lFile As String In Directory.GetFiles(lClient, "*", SearchOption.AllDirectories)
                File.Copy(lFile, Path.Combine(SetupConfiguration.SetupPath, "Files", lFile.Substring(lClient.Length + 1)), True)
            Next
            File.Delete(Path.Combine(SetupConfiguration.SetupPath, "Files", "DataFiles", "License.xml"))
            Dim lForm As MainForm = StartSetup()
            Try
                Assert.True(lForm.LanguagePnl.Visible)
                Click(lForm.LanguagePnl.NextHlk)
                Assert.True(lForm.ChooseLocationPnl.Visible)
                lForm.ChooseLocationPnl.PathFld.Text = _Target
                Click(lForm.ChooseLocationPnl.NextHlk)

                ' Next is refused until the licence is accepted.
                Assert.True(lForm.LicensePnl.Visible)
                Assert.StartsWith("CalviTor Real Weather - Licence Agreement", lForm.LicensePnl.LicenseFld.Text)
                Assert.False(lForm.LicensePnl.NextHlk.Enabled)
                lForm.LicensePnl.AgreeFld.Checked = True
                Assert.True(lForm.LicensePnl.NextHlk.Enabled)
                Click(lForm.LicensePnl.NextHlk)

                Assert.True(lForm.ChangeLogPnl.Visible)
                Assert.Equal("Start installation!", lForm.ChangeLogPnl.InstallHlk.Text)
                Click(lForm.ChangeLogPnl.InstallHlk)
                Assert.True(lForm.FinishedPnl.Visible)
                Assert.Equal("new", File.ReadAllText(Path.Combine(_Target, "Readme.txt")))
                Assert.True(File.Exists(Path.Combine(_Target, "DataFiles", "Localization.xml")))
                Assert.Equal(Directory.GetFiles(Path.Combine(SetupConfiguration.SetupPath, "Files"), "*", SearchOption.AllDirectories).Length,
                             lForm.InstallPnl.InstallProgressBar.Value)

                ' The shortcut is made, the installed client started, and the setup ends.
                Click(lForm.FinishedPnl.FinishHlk)
            Finally
                lForm.Dispose()
            End Try
        End Sub

        <Fact>
        Public Sub UpdateInstallWithLanguageAndPath()
            Directory.CreateDirectory(_Target)
            File.WriteAllText(Path.Combine(_Target, "Readme.txt"), "old")
            ' French has no change log of its own.
            Dim lForm As MainForm = StartSetup("fr", _Target & "\")
            Try
                Assert.True(lForm.LicensePnl.Visible)
                Assert.Equal(_Target, MainForm.InstallationPath)
                Assert.Equal("Quitter", lForm.LicensePnl.BackHlk.Text)
                Assert.StartsWith("CalviTor Real Weather - Contrat de licence", lForm.LicensePnl.LicenseFld.Text)
                lForm.LicensePnl.AgreeFld.Checked = True
                Click(lForm.LicensePnl.NextHlk)

                Assert.Equal("Historique des modifications", lForm.ChangeLogPnl.TitleLbl.Text)
                Assert.StartsWith("Version 1.7 (Beta)" & vbCrLf & "- Download", lForm.ChangeLogPnl.ChangeLogFld.Text)
                Click(lForm.ChangeLogPnl.InstallHlk)
                Assert.True(lForm.FinishedPnl.Visible)
                Assert.Equal("new", File.ReadAllText(Path.Combine(_Target, "Readme.txt")))
            Finally
                lForm.Dispose()
            End Try
        End Sub

        <Fact>
        Public Sub QuitFromTheFirstPageEndsTheSetup()
            If ChildTestRun.Branch = "quit" Then
                ' In the child process: the click ends the process before the runner can report.
                Click(StartSetup().LanguagePnl.QuitHlk)
                Return
            End If

            Using lChild As Process = ChildTestRun.Start(GetType(SetupTests), NameOf(QuitFromTheFirstPageEndsTheSetup), "quit")
                Dim lOutput As String = lChild.StandardOutput.ReadToEnd()
                lChild.WaitForExit()
                Assert.Equal(0, lChild.ExitCode)
                Assert.DoesNotContain("Total:", lOutput)
            End Using
        End Sub

        <Fact>
        Public Sub LanguageChoosesTextsLicenceAndChangeLog()
            Dim lForm As MainForm = StartSetup()
            Try
                lForm.LanguagePnl.GermanFld.Checked = True
                Click(lForm.LanguagePnl.NextHlk)
                Assert.Equal("<< Zurück", lForm.ChooseLocationPnl.BackHlk.Text)
                Click(lForm.ChooseLocationPnl.NextHlk)
                Assert.StartsWith("CalviTor Real Weather - Lizenzvereinbarung", lForm.LicensePnl.LicenseFld.Text)
                lForm.LicensePnl.AgreeFld.Checked = True
                Click(lForm.LicensePnl.NextHlk)
                Assert.StartsWith("Version 1.7 (Beta)" & vbCrLf & "- Herunterladen", lForm.ChangeLogPnl.ChangeLogFld.Text)

                ' Back to the first page; French texts with the English change log.
                Click(lForm.ChangeLogPnl.BackHlk)
                Click(lForm.LicensePnl.BackHlk)
                Click(lForm.ChooseLocationPnl.BackHlk)
                Assert.True(lForm.LanguagePnl.Visible)
                lForm.LanguagePnl.FrenchFld.Checked = True
                Click(lForm.LanguagePnl.NextHlk)
                Assert.Equal("Parcourir...", lForm.ChooseLocationPnl.BrowseHlk.Text)
                Click(lForm.ChooseLocationPnl.NextHlk)
                Assert.StartsWith("CalviTor Real Weather - Contrat de licence", lForm.LicensePnl.LicenseFld.Text)
                Click(lForm.LicensePnl.NextHlk)
                Assert.StartsWith("Version 1.7 (Beta)" & vbCrLf & "- Download", lForm.ChangeLogPnl.ChangeLogFld.Text)
            Finally
                lForm.Dispose()
            End Try
        End Sub

        <Fact>
        Public Sub FailedCopyKeepsTheWizardOnTheInstallPage()
            ' The folder cannot be made below a file.
            File.WriteAllText(_Target, "")
            Dim lForm As MainForm = StartSetup("en", Path.Combine(_Target, "sub"))
            Try
                lForm.LicensePnl.AgreeFld.Checked = True
                Click(lForm.LicensePnl.NextHlk)
                Click(lForm.ChangeLogPnl.InstallHlk)
                Assert.True(lForm.InstallPnl.Visible)
                Assert.False(lForm.FinishedPnl.Visible)
                Assert.StartsWith("The installation failed: ", lForm.InstallPnl.DescriptionLbl.Text)
                Assert.Equal(Cursors.Default, lForm.Cursor)
            Finally
                lForm.Dispose()
            End Try
        End Sub

    End Class

End Namespace
