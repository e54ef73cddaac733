Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml
Imports ClientProgram = CalviTor.RealWeather.Client.WindowsUi.Ui.My.MyProject
Imports CalviTor.RealWeather.Client.WindowsUi.Ui.Forms
Imports CalviTor.RealWeather.Library.Client.Environment
Imports CalviTor.RealWeather.Library.Client.Supporters
Imports CalviTor.RealWeather.Library.Common.Data.Weather
Imports CalviTor.RealWeather.Library.Common.Environment
Imports CalviTor.RealWeather.Library.Common.Supporters
Imports CalviTor.RealWeather.Tests.Bridges
Imports CalviTor.RealWeather.Tests.Common
Imports CalviTor.RealWeather.Tests.WebServices
Imports FSUIPC
Imports SimConnectStandIn

Namespace Client

    ''' <summary>
    ''' The jobs of the client program, each from its main window as a user runs it: the menu, the
    ''' panels it hosts and their links, against the stand-ins.
    ''' </summary>
    Public Class ClientTests

        ''' <summary>
        ''' The attribute of the saved configuration file, as the next start reads it.
        ''' </summary>
        Private Shared Function Saved(pElement As String, pAttribute As String) As String
            Dim lDocument As New XmlDocument
            lDocument.Load(ClientHost.ConfigurationFile)
            Return lDocument.DocumentElement.Item(pElement).GetAttribute(pAttribute)
        End Function

        ''' <summary>
        ''' The last downloaded collection on disk, where the program looks for it: LSZH 3 NM from the
        ''' stand-ins' aircraft (47.5 N 8.5 E), LSZB 47 NM.
        ''' </summary>
        Private Shared Sub SaveLastCollection()
            Dim lCollection As WeatherCollection = NewCollection({"LSZH", 47.46F, 8.55F}, {"LSZB", 46.91F, 7.5F})
            For Each lStation As WeatherStation In lCollection.Stations
                lStation.IsCustomStation = True
            Next
            lCollection.Save(Path.Combine(CommonConfiguration.WorkingPath, ClientConfiguration.LastDownloadedCollectionFilePath.Replace("\"c, Path.DirectorySeparatorChar)))
            FsuipcSimulator.Reset()
            Simulator.Reset()
            Fs9EngineConfiguration.FsEngineLoopDelay = 1
            EspEngineConfiguration.FsEngineLoopDelay = 1
            EspEngineConfiguration.StationOperationWaitTime = 0
        End Sub

        Private Shared Sub ChooseSimulator(pHost As ClientHost, pKey As String)
            pHost.Window.SimulatorMenu.DropDownItems.Cast(Of ToolStripItem).Single(Function(qItem) CStr(qItem.Tag) = pKey).PerformClick()
        End Sub

        <Fact>
        Public Sub StartUpHandsTheSplashToTheMainWindowAndRefusesAWrongArgumentCount()
            ' The start asks to end any other process of this name (here: another test runner). That
            ' question is not answered by a test, so the start runs only when no other runner does.
            If Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1 Then Exit Sub
            CommonConfiguration.IsRuntime = False
            ClientConfiguration.Arguments.Clear()
            GetType(Microsoft.VisualBasic.ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(ClientProgram.Application, New ReadOnlyCollection(Of String)({"Fs9", "FileMode"}))

            Using lDialogs As New Dialogs, lSplash As New SplashForm
                lSplash.Show()
                Assert.True(ClientHost.WaitUntil(Function() Application.OpenForms.OfType(Of MainForm).Any))
                Dim lWindow As MainForm = Application.OpenForms.OfType(Of MainForm).Single
                Assert.Same(lWindow, ClientProgram.Application.ApplicationContext.MainForm)
                Assert.True(lSplash.IsDisposed)
                Assert.Equal({"CommandLinesArgsNotValid"}, lDialogs.Texts)
                Assert.Empty(ClientConfiguration.Arguments)
                Assert.Equal("1.7.602", CommonConfiguration.Version)
                Assert.Equal(AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar), CommonConfiguration.WorkingPath)
                Assert.Equal("Fs9", EngineConfiguration.LastSessionFlightSimulator)
                Assert.True(File.Exists(Path.Combine(CommonConfiguration.DataPath, "License.xml")))
                lWindow.Close()
            End Using
            CommonConfiguration.IsRuntime = False
        End Sub

        <Fact>
        Public Sub WeatherDownloadIsRefusedAsNotAuthorised()
            Using lServices As New StandInServices, lHost As New ClientHost, lDialogs As New Dialogs
                lHost.Window.DownloadWeatherItem.PerformClick()
                Assert.Equal({New RemoteStorageSupporter.WeatherDownloadNotAuthorizedException(Nothing).Message}, lDialogs.Texts)
                Assert.Same(lHost.Window.StartUpPnl, lHost.ShownPanel)
                Assert.False(lHost.Window.StartEngineItem.Enabled)
            End Using
        End Sub

        <Fact>
        Public Sub LastCollectionFileLoadsOntoTheMap()
            Using lHost As New ClientHost
                SaveLastCollection()
                lHost.Window.LoadWeatherItem.PerformClick()
                Assert.Same(lHost.Window.LiveWeatherPnl, lHost.ShownPanel)
                Assert.Equal({"LSZH", "LSZB"}, lHost.Window.WeatherMapCtl.WeatherCollection.Stations.Select(Function(qStation) qStation.Code))
                Assert.True(lHost.Window.StartEngineItem.Enabled)
            End Using
        End Sub

        <Fact>
        Public Sub Fs9InjectionShowsTheNearestSituationUntilStopped()
            Using lHost As New ClientHost
                SaveLastCollection()
                lHost.Window.LoadWeatherItem.PerformClick()
                ChooseSimulator(lHost, "Fs9")
                lHost.Window.StartEngineItem.PerformClick()
                Assert.True(ClientHost.WaitUntil(Function() lHost.SituationTitle.Contains("LSZH")), lHost.Window.StatusLabel.Text)
                Assert.False(lHost.Window.SimulatorMenu.Enabled)

                lHost.Window.StopEngineItem.PerformClick()
                Assert.True(lHost.Window.StartEngineItem.Enabled)
                Assert.Equal("Weather injection stopped.", lHost.Window.StatusLabel.Text)
            End Using
        End Sub

        <Fact>
        Public Sub P3dInjectionShowsTheNearestSituationAndReportsTheSimulatorQuitting()
            Using lHost As New ClientHost, lDialogs As New Dialogs
                SaveLastCollection()
                lHost.Window.LoadWeatherItem.PerformClick()
                ChooseSimulator(lHost, "P3DV5.4")
                lHost.Window.StartEngineItem.PerformClick()
                Assert.True(ClientHost.WaitUntil(Function() lHost.SituationTitle.Contains("LSZH")), lHost.Window.StatusLabel.Text)
                Assert.Equal("P3DV5.4", Saved("Engine", "LastSessionFS"))

                Simulator.Quit()
                Assert.True(ClientHost.WaitUntil(Function() lDialogs.Texts.Contains("The simulator has been closed.")))
                Assert.False(lHost.Window.StopEngineItem.Enabled)
            End Using
        End Sub

        <Fact>
        Public Sub FiveArgumentsStartTheEngineThroughANetworkBridge()
            Using lBridge As New StandInBridge, lDialogs As New Dialogs,
                  lHost As New ClientHost({"Fs9", "FileMode", "", "20", "True"}, Sub()
                                                                                  SaveLastCollection()
                                                                                  Fs9EngineConfiguration.UseNetworkBridge = True
                                                                                  Fs9EngineConfiguration.NetworkBridgePort = lBridge.Port
                                                                              End Sub)
                Assert.True(ClientHost.WaitUntil(Function() lHost.SituationTitle.Contains("LSZH")), lHost.Window.StatusLabel.Text)
                Assert.True(lHost.Window.StopEngineItem.Enabled)
            End Using
        End Sub

        <Fact>
        Public Sub WrongAutostartArgumentsShowTheirMessage()
            Using lDialogs As New Dialogs, lHost As New ClientHost({"Fs9", "Sometimes", "", "20", "False"})
                Assert.Equal({"An error has occured: Requested value 'Sometimes' was not found."}, lDialogs.Texts)
                Assert.True(lHost.Window.StopEngineItem.Enabled = False)
            End Using
        End Sub

        <Fact>
        Public Sub GeneralSettingsAreSavedAndReadBackAtTheNextStart()
            Using lHost As New ClientHost
                lHost.Window.GeneralSettingsItem.PerformClick()
                With lHost.Window.GeneralSettingsPnl
                    .RealismSlider.Value = 6
                    .CheckForUpdatesCheckBox.Checked = True
                    .EnableDataExchangeCheckBox.Checked = True
                    ClientHost.Click(.SaveLink)
                End With
                Assert.Same(lHost.Window.StartUpPnl, lHost.ShownPanel)

                ClientConfiguration.RealismValue = 0
                EngineConfiguration.EnableDataExchange = False
                MainForm.InitializeConfiguration()
                Assert.Equal(60S, ClientConfiguration.RealismValue)
                Assert.True(ClientConfiguration.CheckForUpdatesOnStartup)
                Assert.True(EngineConfiguration.EnableDataExchange)
                ' The realism value is the minutes between two weather updates.
                Assert.Equal(3600, EngineConfiguration.DownloadCycleLength)
            End Using
        End Sub

        <Fact>
        Public Sub Fs9SettingsTestTheNetworkBridgesAndAreSaved()
            Using lBridge As New StandInBridge, lHost As New ClientHost, lDialogs As New Dialogs
                lHost.Window.Fs9SettingsItem.PerformClick()
                With lHost.Window.Fs9SettingsPnl
                    .TextPort.Text = "bridge"
                    ClientHost.Click(.LinkNext)
                    .TextPort.Text = "6000.5"
                    ClientHost.Click(.LinkNext)
                    Assert.Equal({"Please enter a valid port number", "Please enter a valid port number"}, lDialogs.Texts)
                    Assert.Equal("6000", Saved("Fs9", "NetworkBridgePort"))

                    ClientHost.Click(.PanelSettings.Controls.OfType(Of LinkLabel).Single(Function(qLink) qLink.Text = "Network bridges..."))
                    Assert.True(.PanelNetworkBridge.Visible)
                    .CheckUseNetworkBridge.Checked = True
                    .TextPort.Text = lBridge.Port.ToString
                    ClientHost.Click(.LinkTestConnection)
                    With .EditorSecondaryBridges
                        .AddButton.PerformClick()
                        .HostTextBox.Text = "localhost"
                        .PortTextBox.Text = lBridge.Port.ToString
                        .SaveButton.PerformClick()
                        .EntryList.SelectedIndex = 0
                        ClientHost.Click(.TestLink)
                    End With
                    Assert.Equal({"Please enter a valid port number", "Please enter a valid port number", "The daemon is operational", "The daemon is operational"}, lDialogs.Texts)
                    ClientHost.Click(.LinkNext)
                End With
                Assert.Same(lHost.Window.StartUpPnl, lHost.ShownPanel)
                Assert.Equal("True", Saved("Fs9", "UseNetworkBridge"))
                Assert.Equal(lBridge.Port.ToString, Saved("Fs9", "NetworkBridgePort"))
                Assert.Equal("localhost:" & lBridge.Port, Saved("Fs9", "SecondaryNetworkBridges"))
            End Using
        End Sub

        <Fact>
        Public Sub XPlaneSettingsAreSavedAndAWrongPortIsRefused()
            Using lHost As New ClientHost
                lHost.Window.XPlaneSettingsItem.PerformClick()
                With lHost.Window.XPlaneSettingsPnl
                    .PathTextBox.Text = "/opt/x-plane"
                    .UdpPortTextBox.Text = "49010"
                    ClientHost.Click(.SaveLink)
                    Assert.Equal("49010", Saved("XPlane", "UdpPort"))
                    Assert.Equal("/opt/x-plane", Saved("XPlane", "Path"))

                    lHost.Window.XPlaneSettingsItem.PerformClick()
                    .UdpPortTextBox.Text = "port"
                    Dim lError As Exception = Assert.ThrowsAny(Of Exception)(Sub() ClientHost.Click(.SaveLink))
                    Assert.IsType(Of FormatException)(lError.InnerException)
                End With
                Assert.Equal("49010", Saved("XPlane", "UdpPort"))
                Assert.Equal(Cursors.Default, lHost.Window.Cursor)
            End Using
        End Sub

        <Fact>
        Public Sub EspConnectionTestFormOpensAndCloses()
            Using lHost As New ClientHost, lDialogs As New Dialogs(DialogResult.Cancel, "EspConnectionTestResultForm")
                lHost.Window.EspTestItem.PerformClick()
                Assert.Equal({"ESP Connection Test Result"}, lDialogs.Texts)
            End Using
        End Sub

        <Fact>
        Public Sub UpdateCheckDownloadsTheNewerVersionAndStartsItsSetup()
            If ChildTestRun.Branch = "update" Then
                Using lHost As New ClientHost, lDialogs As New Dialogs(DialogResult.Yes)
                    ClientConfiguration.OnlineUpdateUrls = WebApiSupporter.GetProductProperty("OnlineUpdateUrls", "").Split(";"c)
                    lHost.Window.CheckForUpdatesItem.PerformClick()
                End Using
                Return
            End If

            ' The program ends once the setup is started, so the check runs in a child test run. The update
            ' setup's stand-in prints and records its two arguments.
            Using lServices As New StandInServices, lChild As Process = ChildTestRun.Start(GetType(ClientTests), NameOf(UpdateCheckDownloadsTheNewerVersionAndStartsItsSetup), "update")
                Dim lOutput As String() = lChild.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
                lChild.WaitForExit()
                Assert.Equal(0, lChild.ExitCode)
                Assert.DoesNotContain(lOutput, Function(q) q.Contains("Total:"))
                Dim lFolder As String = lOutput.Single(Function(q) q.StartsWith("folder=")).Substring("folder=".Length)
                Assert.Equal({"language=en", "folder=" & lFolder}, File.ReadAllLines(Path.Combine(lFolder, "UpdateSetup.txt")))
                Assert.Equal(File.ReadAllBytes(StandInServices.DataFile(Path.Combine("www", "updates", "CalviTorRealWeatherSetup.exe"))),
                             File.ReadAllBytes(Path.Combine(lFolder, "DataFiles", "Setup.exe")))
            End Using
        End Sub

        <Fact>
        Public Sub UpdateCheckWithoutAnswerFromAnyAddressFindsNoUpdate()
            Using lHost As New ClientHost, lDialogs As New Dialogs
                ClientConfiguration.OnlineUpdateUrls = {"http://127.0.0.1:1/updates.txt", ""}
                lHost.Window.CheckForUpdatesItem.PerformClick()
                Assert.Equal({"No update is available."}, lDialogs.Texts)
            End Using
        End Sub

        <Fact>
        Public Sub PurchaseRunsThroughItsThreePagesToTheUnpaidAnswer()
            Using lServices As New StandInServices, lHost As New ClientHost, lDialogs As New Dialogs(DialogResult.Yes)
                lHost.Window.PurchaseItem.PerformClick()
                lHost.Window.Purchase1Pnl.UserNameTextBox.Text = "pilot@example.org"
                lHost.Window.Purchase1Pnl.PasswordTextBox.Text = "secret"
                ClientHost.Click(lHost.Window.Purchase1Pnl.SubmitLink)
                Assert.Same(lHost.Window.Purchase2Pnl, lHost.ShownPanel)
                Assert.Equal("Jane Pilot", lHost.Window.Purchase2Pnl.NameBox.Text)

                ClientHost.Click(lHost.Window.Purchase2Pnl.SubmitLink)
                Assert.Same(lHost.Window.Purchase3Pnl, lHost.ShownPanel)
                Assert.Equal("$49.90", lHost.Window.Purchase3Pnl.TotalTextBox.Text.Replace(",", "."))

                lHost.Window.Purchase3Pnl.PaymentMethodComboBox.SelectedIndex = 0
                ClientHost.Click(lHost.Window.Purchase3Pnl.PayLink)
                Assert.Equal({"MessageBox.ConfirmOrder.Text", "CompleteOrder: refused by the web service."}, lDialogs.Texts)
                Assert.Same(lHost.Window.StartUpPnl, lHost.ShownPanel)
            End Using
        End Sub

        <Fact>
        Public Sub PaidOrderShowsItsPaymentMethodsInformation()
            Using lServices As New StandInServices, lHost As New ClientHost, lDialogs As New Dialogs(DialogResult.Yes)
                lHost.Window.PurchaseItem.PerformClick()
                lHost.Window.Purchase1Pnl.NewUserRadio.Checked = True
                ClientHost.Click(lHost.Window.Purchase1Pnl.SubmitLink)
                With lHost.Window.Purchase2Pnl
                    .NameBox.Text = "Max Pilot"
                    .EmailBox.Text = "max@example.org"
                    .PhoneBox.Text = "555"
                    .CompanyBox.Text = "Air"
                    .ZipBox.Text = "8000"
                    .CityBox.Text = "Zurich"
                    ClientHost.Click(.SubmitLink)
                End With
                lServices.Pay(lHost.Window.Purchase3Pnl.OrderId)
                lHost.Window.Purchase3Pnl.PaymentMethodComboBox.SelectedIndex = 1
                ClientHost.Click(lHost.Window.Purchase3Pnl.PayLink)
                Assert.Equal({"MessageBox.ConfirmOrder.Text", "MessageBox.PaymentMethodInformation" & WebApiConstants.PAYMENTMETHOD_SPF_NAME & ".Text"}, lDialogs.Texts)
                Assert.Same(lHost.Window.StartUpPnl, lHost.ShownPanel)
            End Using
        End Sub

        <Fact>
        Public Sub AboutShowsFromTheMenu()
            Using lHost As New ClientHost
                lHost.Window.AboutItem.PerformClick()
                Assert.Same(lHost.Window.AboutPnl, lHost.ShownPanel)
            End Using
        End Sub

        <Fact>
        Public Sub BridgeEntryWithoutPortOpensForEditing()
            Using lHost As New ClientHost
                With lHost.Window.Fs9SettingsPnl.EditorSecondaryBridges
                    .SetNetworkBridges({"relay", "hub:7000"})
                    .EntryList.SelectedIndex = 0
                    Assert.Equal({"relay", ""}, { .HostTextBox.Text, .PortTextBox.Text})
                    .EntryList.SelectedIndex = 1
                    Assert.Equal({"hub", "7000"}, { .HostTextBox.Text, .PortTextBox.Text})
                End With
            End Using
        End Sub

    End Class

End Namespace
