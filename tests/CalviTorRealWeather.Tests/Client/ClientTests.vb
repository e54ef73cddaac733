Imports System.Windows.Forms
Imports System.Xml
Imports CalviTor.RealWeather.Client.WindowsUi.Ui.Forms
Imports CalviTor.RealWeather.Library.Client.Environment
Imports CalviTor.RealWeather.Library.Common.Environment
Imports CalviTor.RealWeather.Tests.Common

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
        Public Sub Fs9SettingsAreSavedAndAWrongPortIsRefused()
            Using lHost As New ClientHost, lDialogs As New Dialogs
                lHost.Window.Fs9SettingsItem.PerformClick()
                Assert.Same(lHost.Window.Fs9SettingsPnl, lHost.ShownPanel)
                With lHost.Window.Fs9SettingsPnl
                    .TextPort.Text = "bridge"
                    ClientHost.Click(.LinkNext)
                    Assert.Equal({"Please enter a valid port number"}, lDialogs.Texts)
                    Assert.Equal("6000", Saved("Fs9", "NetworkBridgePort"))

                    .CheckUseNetworkBridge.Checked = True
                    .TextPort.Text = "6010"
                    .EditorSecondaryBridges.SetNetworkBridges({"relay"})
                    ClientHost.Click(.LinkNext)
                End With
                Assert.Same(lHost.Window.StartUpPnl, lHost.ShownPanel)
                Assert.Equal("True", Saved("Fs9", "UseNetworkBridge"))
                Assert.Equal("6010", Saved("Fs9", "NetworkBridgePort"))
                Assert.Equal("relay", Saved("Fs9", "SecondaryNetworkBridges"))
            End Using
        End Sub

    End Class

End Namespace
