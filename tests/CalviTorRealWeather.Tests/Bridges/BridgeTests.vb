Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports CalviTor.RealWeather.Library.Client.Connectors
Imports CalviTor.RealWeather.Library.Client.Engines
Imports CalviTor.RealWeather.Library.Client.Environment
Imports CalviTor.RealWeather.Library.Common.Data.Weather

Namespace Bridges

    ''' <summary>
    ''' The connectors and engines in network bridge mode, against bridge stand-ins started by each test. The
    ''' engines' settings are Shared: each test sets its bridges and leaves bridge mode off again.
    ''' </summary>
    <Collection("CommonConfiguration")>
    Public Class BridgeTests
        Implements IDisposable

        Public Sub Dispose() Implements IDisposable.Dispose
            EspEngineConfiguration.UseNetworkBridge = False
            Fs9EngineConfiguration.UseNetworkBridge = False
            NetworkBridgeClient.ClearCache()
        End Sub

        ''' <summary>
        ''' Counts the completed weather sets an engine reports.
        ''' </summary>
        Private Class Recipient
            Implements IOperationCallbackRecipient

            Public Completed As Integer

            Public Sub NotifyInitialWeatherSetCompleted() Implements IOperationCallbackRecipient.NotifyInitialWeatherSetCompleted
                Interlocked.Increment(Completed)
            End Sub

            Public Sub NotifyConnectionFailed() Implements IOperationCallbackRecipient.NotifyConnectionFailed
            End Sub
            Public Sub NotifyWeatherCollectionChanged(pCollection As WeatherCollection) Implements IOperationCallbackRecipient.NotifyWeatherCollectionChanged
            End Sub
            Public Sub NotifyWeatherSetSituationsChanged(pSetSituations As Dictionary(Of String, FsWeatherEngine.SetSituationInfo)) Implements IOperationCallbackRecipient.NotifyWeatherSetSituationsChanged
            End Sub
            Public Sub NotifyNearestWeatherSituationChanged(pSituation As WeatherSituation, pDistance As Single, pUtcDate As Date) Implements IOperationCallbackRecipient.NotifyNearestWeatherSituationChanged
            End Sub
            Public Sub NotifyFlightSimulatorClosed() Implements IOperationCallbackRecipient.NotifyFlightSimulatorClosed
            End Sub
            Public Sub NotifyFlightSimulatorNotResponding() Implements IOperationCallbackRecipient.NotifyFlightSimulatorNotResponding
            End Sub
            Public Sub NotifyInitialWeatherSetStarted() Implements IOperationCallbackRecipient.NotifyInitialWeatherSetStarted
            End Sub
            Public Sub NotifyException(pMessage As String) Implements IOperationCallbackRecipient.NotifyException
            End Sub
        End Class

        ''' <summary>
        ''' EGLL (first, so the Fs9 engine's initial situation) and LSZH, near the primary bridge's aircraft.
        ''' </summary>
        Private Shared Function NewCollection() As WeatherCollection
            NewCollection = Global.CalviTor.RealWeather.Tests.Common.CommonTestData.NewCollection({"EGLL", 51.47F, -0.45F}, {"LSZH", 47.46F, 8.55F})
            For Each lSituation As WeatherSituation In NewCollection.Situations
                lSituation.Station.EspCode = lSituation.Station.Code
                lSituation.Station.Fs9Code = lSituation.Station.Code
                lSituation.Station.IsCustomStation = True
            Next
        End Function

        ''' <summary>
        ''' Points both engines at the primary bridge, with the other one as their secondary; the secondary's aircraft
        ''' stands at EGLL, the primary's at LSZH.
        ''' </summary>
        Private Shared Sub UseBridges(pPrimary As StandInBridge, pSecondary As StandInBridge)
            EngineConfiguration.NetworkBridgeTimeOut = 5
            FsuipcEngineConfiguration.ProcessTimeOut = 5
            FsuipcEngineConfiguration.CommunicationDelay = 100
            FsuipcEngineConfiguration.WindControlLoopDelay = 100
            EspEngineConfiguration.UseNetworkBridge = True
            EspEngineConfiguration.NetworkBridgeHost = "127.0.0.1"
            EspEngineConfiguration.NetworkBridgePort = pPrimary.Port
            EspEngineConfiguration.SecondaryNetworkBridges = {"127.0.0.1:" & pSecondary.Port}
            EspEngineConfiguration.SimConnectTimeOut = 5
            EspEngineConfiguration.FsEngineLoopDelay = 2
            EspEngineConfiguration.SetWeatherRadius = 100
            EspEngineConfiguration.RefreshStationDistance = 50
            EspEngineConfiguration.StationOperationBatchSize = 10
            EspEngineConfiguration.StationOperationWaitTime = 0
            EspEngineConfiguration.WeatherMode = "SmoothLayers"
            Fs9EngineConfiguration.UseNetworkBridge = True
            Fs9EngineConfiguration.NetworkBridgeHost = "127.0.0.1"
            Fs9EngineConfiguration.NetworkBridgePort = pPrimary.Port
            Fs9EngineConfiguration.SecondaryNetworkBridges = {"127.0.0.1:" & pSecondary.Port}
            Fs9EngineConfiguration.FsEngineLoopDelay = 1
            Fs9EngineConfiguration.SetWeatherRadius = 100
            Fs9EngineConfiguration.RefreshStationDistance = 50
        End Sub

        ''' <summary>
        ''' A client of its own on a bridge ("localhost" is another cache key than the engines' "127.0.0.1").
        ''' </summary>
        Private Shared Function Observer(pBridge As StandInBridge) As NetworkBridgeClient
            Observer = NetworkBridgeClient.GetClient("localhost", pBridge.Port, 5)
            Observer.Connect()
            Observer.Esp_Connect("WndProc", 5)
            Observer.Fsuipc_Open("P3DV5.4", 5)
        End Function

        <Fact>
        Public Sub EspEngineSetsWeatherThroughBridgesAndHearsMenuAndQuit()
            Using lPrimary As New StandInBridge, lSecondary As New StandInBridge("51.47 -0.45")
                UseBridges(lPrimary, lSecondary)
                Dim lRecipient As New Recipient
                Dim lEngine As New EspWeatherEngine("P3DV5.4") With {.WeatherCollection = NewCollection()}
                lEngine.Start(lRecipient)
                Assert.True(SpinWait.SpinUntil(Function() lRecipient.Completed >= 1, 60000), lEngine.ExceptionMessage)

                ' Positions come from the primary, weather and wind writes go to both bridges.
                Assert.Equal("LSZH", lEngine.NearestSituation.Station.Code)
                Dim lObservers As NetworkBridgeClient() = {Observer(lPrimary), Observer(lSecondary)}
                Dim lMetar As String = lObservers(0).Esp_GetWeather("LSZH")
                Assert.StartsWith("LSZH, 270010", lMetar)
                Assert.Equal(lMetar, lObservers(1).Esp_GetWeather("LSZH"))
                Assert.All(lObservers, Sub(pObserver) Assert.Equal("", pObserver.Esp_GetWeather("EGLL")))
                Assert.All(lObservers, Sub(pObserver)
                                           Dim lWind As Guid = pObserver.Fsuipc_ReadDouble(&H2DE8)
                                           Assert.True(SpinWait.SpinUntil(Function()
                                                                              pObserver.Fsuipc_Process()
                                                                              Return pObserver.Fsuipc_GetDouble(lWind) = 10
                                                                          End Function, 10000))
                                       End Sub)

                ' The simulator's menu refreshes the weather; its quit ends the engine.
                lPrimary.Type("click 1")
                Assert.True(SpinWait.SpinUntil(Function() lRecipient.Completed >= 2, 30000))
                Thread.Sleep(500)
                lPrimary.Type("quit")
                Assert.True(SpinWait.SpinUntil(Function() lEngine.IsSimulatorClosed, 10000))
                lEngine.Stop()
                Assert.Equal("", lEngine.ExceptionMessage)
            End Using
        End Sub

        <Fact>
        Public Sub Fs9EngineSetsWeatherThroughBridges()
            Using lPrimary As New StandInBridge, lSecondary As New StandInBridge("51.47 -0.45")
                UseBridges(lPrimary, lSecondary)
                Dim lRecipient As New Recipient
                Dim lEngine As New Fs9WeatherEngine With {.WeatherCollection = NewCollection()}
                lEngine.Start(lRecipient)
                Assert.True(SpinWait.SpinUntil(Function() lRecipient.Completed >= 1, 60000), lEngine.ExceptionMessage)

                ' EGLL is set first, then LSZH, nearest to the primary's aircraft, on both bridges.
                Assert.Equal("LSZH", lEngine.NearestSituation.Station.Code)
                For Each lObserver As NetworkBridgeClient In {Observer(lPrimary), Observer(lSecondary)}
                    Dim lStation As Guid = lObserver.Fsuipc_ReadString(&HC808, 5), lStamp As Guid = lObserver.Fsuipc_ReadUInteger(&HC824)
                    lObserver.Fsuipc_Process()
                    Assert.Equal("LSZH", lObserver.Fsuipc_GetString(lStation))
                    Assert.Equal(2UI, lObserver.Fsuipc_GetUInteger(lStamp))
                Next
                lEngine.Stop()
                Assert.Equal("", lEngine.ExceptionMessage)
            End Using
        End Sub

        <Fact>
        Public Sub FsuipcConnectorReopensTheBridgeAfterClose()
            Using lBridge As New StandInBridge
                ' The primary listed again among the secondaries is the same bridge.
                Dim lConnector As New FsuipcConnector(True, "127.0.0.1", lBridge.Port.ToString, {"127.0.0.1:" & lBridge.Port}, 5)
                lConnector.Open("Fs9", 5)
                lConnector.Close()
                Assert.False(lConnector.IsOpen)
                lConnector.Open("Fs9", 5)
                Dim lRate As Guid = lConnector.ReadShort(&HC1A)
                lConnector.Process()
                Assert.Equal(256S, lConnector.GetShort(lRate))
            End Using
        End Sub

        <Fact>
        Public Sub ExceptionMessageReplyCarriesTheBridgesText()
            Using lBridge As New StandInBridge
                Dim lClient As NetworkBridgeClient = NetworkBridgeClient.GetClient("127.0.0.1", lBridge.Port, 5)
                lClient.Connect()
                Dim lError As Exception = Assert.Throws(Of NetworkBridgeClient.NetworkBridgeClientException)(Sub() lClient.Fsuipc_GetByte(Guid.NewGuid))
                Assert.Equal("FSUIPC is not open.", lError.InnerException.InnerException.Message)
            End Using
        End Sub

        <Fact>
        Public Sub SilentBridgeTimesOutAfterTheBridgeTimeOut()
            Dim lListener As New TcpListener(IPAddress.Loopback, 0)
            Dim lPort As Integer
            Dim lDataConnection As TcpClient = Nothing
            lListener.Start()
            lPort = CType(lListener.LocalEndpoint, IPEndPoint).Port
            ' Answers get_port with its own port, then takes the data connection and never replies; the connection is
            ' kept, or its collection would close it and end the wait early.
            Dim lServer As New Thread(Sub()
                                          Dim lStream As NetworkStream = lListener.AcceptTcpClient().GetStream()
                                          Call New StreamReader(lStream).ReadLine()
                                          Call New StreamWriter(lStream) With {.AutoFlush = True}.WriteLine(lPort)
                                          lDataConnection = lListener.AcceptTcpClient()
                                      End Sub) With {.IsBackground = True}
            lServer.Start()

            Dim lWatch As Stopwatch = Stopwatch.StartNew()
            Dim lError As Exception = Assert.Throws(Of FsConnector.ConnectionException)(Sub() Call New FsuipcConnector(True, "127.0.0.1", lPort.ToString, Nothing, 1).Open("Fs9", 5))
            Assert.IsType(Of IOException)(lError.InnerException.InnerException)
            Assert.InRange(lWatch.ElapsedMilliseconds, 900, 15000)
            lDataConnection.Close()
            lListener.Stop()
        End Sub

        <Fact>
        Public Sub ALateReplyDoesNotAnswerTheNextTelegram()
            Dim lListener As New TcpListener(IPAddress.Loopback, 0)
            lListener.Start()
            Dim lPort As Integer = CType(lListener.LocalEndpoint, IPEndPoint).Port
            ' Answers get_port with its own port and every telegram with its parameter, the first 1.5 s late.
            Dim lServer As New Thread(Sub()
                                          Dim lDelay As Integer = 1500
                                          Try
                                              Do
                                                  Dim lStream As NetworkStream = lListener.AcceptTcpClient().GetStream()
                                                  Dim lReader As New StreamReader(lStream)
                                                  Dim lWriter As New StreamWriter(lStream) With {.AutoFlush = True}
                                                  Try
                                                      Dim lLine As String = lReader.ReadLine()
                                                      If lLine = "get_port" Then lWriter.WriteLine(lPort) : lLine = Nothing
                                                      Do While lLine IsNot Nothing
                                                          Thread.Sleep(lDelay) : lDelay = 0
                                                          lWriter.WriteLine(lLine.Substring(lLine.IndexOf("¶"c) + 1))
                                                          lLine = lReader.ReadLine()
                                                      Loop
                                                  Catch lError As IOException
                                                  End Try
                                              Loop
                                          Catch lError As Exception
                                          End Try
                                      End Sub) With {.IsBackground = True}
            lServer.Start()

            Dim lClient As NetworkBridgeClient = NetworkBridgeClient.GetClient("127.0.0.1", lPort, 1)
            lClient.Connect()
            Assert.Throws(Of NetworkBridgeClient.NetworkBridgeClientException)(Function() lClient.Esp_GetWeather("LSZH"))
            lClient.Connect()
            Assert.Equal("LSZB", lClient.Esp_GetWeather("LSZB"))
            lClient.Disconnect()
            lListener.Stop()
        End Sub

        <Fact>
        Public Sub RefusedBridgeFailsToConnect()
            Dim lError As Exception = Assert.Throws(Of FsConnector.ConnectionException)(Sub() Call New FsuipcConnector(True, "127.0.0.1", StandInBridge.FreePort().ToString, Nothing, 1).Open("Fs9", 5))
            Assert.IsType(Of SocketException)(lError.InnerException)
        End Sub

    End Class

End Namespace
