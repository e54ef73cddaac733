Imports System.Drawing
Imports System.Windows.Forms
Imports CalviTor.RealWeather.Library.Client.Connectors
Imports CalviTor.RealWeather.Library.Client.Connectors.P3dV54
Imports SimConnectStandIn

Namespace Connectors

  ''' <summary>
  ''' P3dV54Connector in direct mode, called as EspWeatherEngine calls it, against the SimConnect
  ''' stand-in. The replies arrive through the hidden window while the connector pumps messages.
  ''' </summary>
  Public Class P3dV54ConnectorTests
    Implements IDisposable

    Private mConnector As EspConnector = New P3dV54Connector(False)

    Public Sub New()
      Simulator.Reset()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      mConnector.Disconnect()
    End Sub

    Private Shared Sub PumpUntil(pCondition As Func(Of Boolean))
      Dim lEnd As Date = Now.AddSeconds(2)
      While Not pCondition() AndAlso Now < lEnd
        Application.DoEvents()
      End While
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub ConnectsAndReadsTheAircraft(pOlderVersionKey As Boolean)
      If pOlderVersionKey Then mConnector = New P3dV50.P3dV50Connector(False)
      Simulator.Latitude = 51.5 : Simulator.Longitude = -0.25 : Simulator.Altitude = 3500 : Simulator.OnGround = False : Simulator.GroundSpeed = 120
      mConnector.Connect(5)
      Assert.Equal(36UI, mConnector.GetServerVersion())
      Assert.Equal(CByte(1), mConnector.GetSystemState())
      Assert.Equal(New PointF(51.5F, -0.25F), mConnector.GetAircraftPosition())
      Assert.False(mConnector.IsAircraftOnGround())
      Assert.Equal(120, mConnector.GetAircraftGroundSpeed())
    End Sub

    <Fact>
    Public Sub P3dV34ConnectorReadsTheAircraft()
      mConnector = New P3dV34.P3dV34Connector(False)
      Simulator.ServerVersion = 25 : Simulator.Latitude = 51.5 : Simulator.Longitude = -0.25 : Simulator.OnGround = False : Simulator.GroundSpeed = 120
      mConnector.Connect(5)
      Assert.Equal(New PointF(51.5F, -0.25F), mConnector.GetAircraftPosition())
      Assert.False(mConnector.IsAircraftOnGround())
      Assert.Equal(120, mConnector.GetAircraftGroundSpeed())
    End Sub

    <Fact>
    Public Sub SetsTheUpdateRateAndCreatesAndRemovesStations()
      mConnector.Connect(5)
      mConnector.SetDynamicUpdateRate(0)
      Assert.Equal(0UI, Simulator.DynamicUpdateRate)
      mConnector.SetGlobalMode()
      mConnector.CreateWeatherStation("XEGL", "London", 51.5F, -0.25F, 25)
      Assert.Equal("London", Simulator.Stations("XEGL").Name)
      mConnector.RemoveWeatherStation("XEGL")
      Assert.False(Simulator.Stations.ContainsKey("XEGL"))
    End Sub

    <Fact>
    Public Sub SetsStationWeatherAndReadsItBack()
      mConnector.Connect(5)
      mConnector.SetGlobalMode()
      mConnector.SetWeather("XEGL 151200Z 27010KT 9999 SCT030 15/10 Q1013")
      mConnector.SetStationMode()
      Assert.Equal("CUSTOM", Simulator.WeatherMode)
      Assert.Equal({"XEGL 151200Z 27010KT 9999 SCT030 15/10 Q1013"}, mConnector.GetWeather("XEGL"))
    End Sub

    <Fact>
    Public Sub SetsGlobalWeatherAndReturnsToCustomMode()
      mConnector.Connect(5)
      mConnector.SetWeatherGlobal({"GLOB 151200Z 18005KT 9999 FEW040 20/12 Q1015", "GLOB 151200Z 20008KT 8000 BKN020 18/14 Q1012"})
      Assert.Equal("GLOB 151200Z 20008KT 8000 BKN020 18/14 Q1012", Simulator.GlobalObservation)
      Assert.Equal("CUSTOM", Simulator.WeatherMode)
    End Sub

    <Fact>
    Public Sub AMenuClickRaisesTheItemsKey()
      Dim lClicked As String = Nothing
      mConnector.Connect(5)
      mConnector.AddMenuItem("CalviTorRealWeather", "CalviTor Real Weather")
      mConnector.AddSubMenuItem("CalviTorRealWeather", "RefreshWeather", "Refresh Weather")
      AddHandler mConnector.MenuItemClicked, Sub(pKey) lClicked = pKey
      Assert.True(Simulator.ClickMenuItem("Refresh Weather"))
      PumpUntil(Function() lClicked IsNot Nothing)
      Assert.Equal("RefreshWeather", lClicked)
      ' An item added after another was deleted gets an id of its own.
      mConnector.AddSubMenuItem("CalviTorRealWeather", "Settings", "Settings")
      mConnector.DeleteSubMenuItem("CalviTorRealWeather", "RefreshWeather")
      mConnector.AddSubMenuItem("CalviTorRealWeather", "RefreshWeather", "Refresh Weather")
      mConnector.DeleteSubMenuItem("CalviTorRealWeather", "Settings")
      mConnector.DeleteSubMenuItem("CalviTorRealWeather", "RefreshWeather")
      mConnector.DeleteMenuItem("CalviTorRealWeather")
      Assert.Empty(Simulator.MenuItems)
    End Sub

    <Fact>
    Public Sub DisplaysText()
      mConnector.Connect(5)
      mConnector.DisplayText("Weather is active.", 5)
      Assert.Equal("Weather is active.", Simulator.Text)
      Assert.Equal(5.0F, Simulator.TextSeconds)
    End Sub

    <Fact>
    Public Sub ClearThemeDropsTheWeatherSet()
      mConnector.Connect(5)
      mConnector.SetWeather("XEGL 151200Z 27010KT 9999 SCT030 15/10 Q1013")
      mConnector.SetClearWeatherTheme()
      Assert.Equal("THEME", Simulator.WeatherMode)
      Assert.Empty(Simulator.Observations)
    End Sub

    <Fact>
    Public Sub SimulatorQuitRaisesSimulatorClosed()
      Dim lClosed As Boolean = False
      mConnector.Connect(5)
      AddHandler mConnector.SimulatorClosed, Sub() lClosed = True
      Simulator.Quit()
      PumpUntil(Function() lClosed)
      Assert.True(lClosed)
    End Sub

    <Fact>
    Public Sub DisconnectClosesTheConnection()
      mConnector.Connect(5)
      mConnector.AddMenuItem("CalviTorRealWeather", "CalviTor Real Weather")
      mConnector.Disconnect()
      Assert.False(Simulator.ClickMenuItem("CalviTor Real Weather"))
      Assert.Throws(Of FsConnector.CommunicationException)(Function() mConnector.GetAircraftPosition())
    End Sub

    <Fact>
    Public Sub AnUnknownStationGivesAnEmptyReport()
      mConnector.Connect(5)
      Assert.Equal({""}, mConnector.GetWeather("ZZZZ"))
    End Sub

    <Fact>
    Public Sub AReadTimesOutWhenTheSimulatorHangs()
      mConnector.Connect(1)
      Simulator.Responding = False
      Dim lError = Assert.Throws(Of FsConnector.CommunicationException)(Function() mConnector.GetAircraftGroundSpeed())
      Assert.IsType(Of FsConnector.TimeOutException)(lError.InnerException)
    End Sub

    <Fact>
    Public Sub ConnectRefusesAnotherServerVersion()
      Simulator.ServerVersion = 35
      Assert.Throws(Of FsConnector.ConnectionException)(Sub() mConnector.Connect(5))
    End Sub

    <Fact>
    Public Sub ConnectFailsWithoutARunningSimulator()
      Simulator.Running = False
      Assert.Throws(Of FsConnector.ConnectionException)(Sub() mConnector.Connect(5))
    End Sub

  End Class

End Namespace
