Imports System.Threading
Imports System.Xml
Imports CalviTor.RealWeather.Library.Client.Engines
Imports CalviTor.RealWeather.Library.Client.Environment
Imports CalviTor.RealWeather.Library.Common.Data.Weather
Imports CalviTor.RealWeather.Library.Common.Environment
Imports CalviTor.RealWeather.Tests.Common
Imports FSUIPC
Imports SimConnectStandIn

' The engines, the connector tests and the stand-ins share one simulator each (Shared state), so
' the tests of this assembly run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Namespace Engines

    ''' <summary>
    ''' The engines as the program starts them: configuration loaded from its XML, a collection,
    ''' Start with a recipient, Stop; against the offset-IPC and simulator stand-ins.
    ''' </summary>
    Public Class EngineTests
        Implements IDisposable

        Private Shared ReadOnly Settings As XElement =
            <Configuration>
                <Engine LastSessionFS="Fs9" DownloadCycle="3600" EnableDataExchange="False" UpdateOnGroud="True" NBTimeOut="5"/>
                <Fsuipc ProcessTimeOut="5" CommunicationDelay="50" VisibilityControlLoopDelay="100" VisibilityChangeDelay="100" VisibilityChangeFactor="3000" WindControlLoopDelay="100" NormalWindChangeDelay="100" MinimumWindChangeDelay="100" MaximumWindChangeDelay="200" MaximumGustDelay="1000" MaximumVariableDirectionDelay="1000" NaturalWindMovement="False"/>
                <Fs9 FsEngineLoopDelay="1" SetWeatherRadius="100" LockWeatherRadius="10" RefreshStationDistance="20" VisibilityControl="True" LimitMaximumVisibility="False" MaximumVisibilityLimit="0" TransferHighAltitudeWindsAndTemperatures="True" TransferHighAltitudeTurbulence="True" ResetAi="False" UseNetworkBridge="False" NetworkBridgeHost="" NetworkBridgePort="0" SecondaryNetworkBridges="localhost:9001#localhost:9002"/>
                <Esp SimConnectTimeOut="5" FsEngineLoopDelay="1" SetWrRadius="100" WrMode="SmoothLayers" LockWrRadius="10" RefreshStationWrRadius="20" StationOperationBatchSize="10" StationOperationWaitTime="10" CreateLowVisibilityCloudLayer="False" LowVisibilityCloudLayerVisibility="1600" MaximumLowestVisibilityLayerHeight="300" CreateSmoothVisibilityLayers="True" NormalSmoothedVisibilityLayerDepth="300" InversionSmoothedVisibilityLayerDepth="150" LimitMaximumVisibility="True" MaximumVisibilityLimit="16" TransferHighAltitudeWindsAndTemperatures="True" TransferHighAltitudeTurbulence="True" ResetAi="False" EnableProAtcXSupport="False" ImproveOvercastLayers="True" UseNetworkBridge="False" NbHost="" NbPort="0" SecNb="localhost:9001"/>
                <XPlane Path="/opt/xplane" UdpHost="localhost" UdpPort="49000" UpdateCycle="10" Turbulence="2"/>
            </Configuration>

        ''' <summary>
        ''' Near the aircraft (47.5 N 8.5 E): LSZH 3 NM, LSZB 47 NM; EGLL is beyond the 100 NM radius.
        ''' </summary>
        Private ReadOnly mCollection As WeatherCollection = NewCollection({"LSZH", 47.46F, 8.55F}, {"LSZB", 46.91F, 7.5F}, {"EGLL", 51.47F, -0.45F})
        Private ReadOnly mRecipient As New Recipient

        Public Sub New()
            CommonConfiguration.WorkingPath = NewFolder()
            FsuipcSimulator.Reset()
            FsuipcSimulator.SetAircraft(47.5, 8.5, 100, 0, True)
            Simulator.Reset()
            For Each lStation As WeatherStation In mCollection.Stations
                lStation.Fs9Code = lStation.Code
                lStation.EspCode = lStation.Code
                lStation.IsCustomStation = True
            Next
            For Each lElement As XmlElement In Configuration.DocumentElement.ChildNodes
                Select Case lElement.Name
                    Case "Engine" : EngineConfiguration.Load(lElement)
                    Case "Fsuipc" : FsuipcEngineConfiguration.Load(lElement)
                    Case "Fs9" : Fs9EngineConfiguration.Load(lElement)
                    Case "Esp" : EspEngineConfiguration.Load(lElement)
                    Case "XPlane" : XPlaneEngineConfiguration.Load(lElement)
                End Select
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            FSUIPCConnection.Close()
        End Sub

        Private Shared Function Configuration() As XmlDocument
            Dim lDocument As New XmlDocument
            lDocument.LoadXml(Settings.ToString)
            Return lDocument
        End Function

        <Fact>
        Public Sub Fs9EngineSetsTheSituationsNearTheAircraft()
            Dim lEngine As New Fs9WeatherEngine With {.WeatherCollection = mCollection}

            lEngine.Start(mRecipient)
            Assert.True(mRecipient.WaitFor("InitialWeatherSetCompleted"))
            Assert.True(mRecipient.WaitFor("NearestWeatherSituationChanged"))
            Assert.True(WaitUntil(Function() BitConverter.ToDouble(FsuipcSimulator.Memory, &H2DF0) > 0 AndAlso BitConverter.ToDouble(FsuipcSimulator.Memory, &H2DE8) > 0))
            lEngine.Stop()

            ' The block of the last situation set, applied (stamp advanced) and activated.
            Assert.Equal("LSZB", Text.Encoding.ASCII.GetString(FsuipcSimulator.Memory, &HC808, 4))
            Assert.True(BitConverter.ToUInt32(FsuipcSimulator.Memory, &HC824) >= 3UI)
            Assert.Equal(256US, BitConverter.ToUInt16(FsuipcSimulator.Memory, &HC800))
            ' Wind from the wind thread and visibility from the visibility thread.
            Assert.Equal({270.0, 10.0, 9999.0}, {BitConverter.ToDouble(FsuipcSimulator.Memory, &H2DE0), BitConverter.ToDouble(FsuipcSimulator.Memory, &H2DE8), BitConverter.ToDouble(FsuipcSimulator.Memory, &H2DF0)})
            Assert.Equal({"LSZB", "LSZH"}, mRecipient.SetSituations.Keys.OrderBy(Function(q) q))
            Assert.Equal("LSZH", mRecipient.NearestSituation.Station.Code)
            Assert.Equal({"InitialWeatherSetStarted", "WeatherSetSituationsChanged", "InitialWeatherSetCompleted"}, mRecipient.Calls.Where(Function(q) q.StartsWith("Initial") OrElse q.StartsWith("WeatherSet")).Take(3))
            ' Stopped cleanly: the connection is closed, so it opens again.
            FSUIPCConnection.Open(FlightSim.Any)
        End Sub

        <Theory>
        <InlineData("P3DV5.0")>
        <InlineData("P3DV5.1")>
        <InlineData("P3DV5.2")>
        <InlineData("P3DV5.3")>
        <InlineData("P3DV5.4")>
        Public Sub EspEngineCreatesTheStationsAndSetsTheirWeather(pKey As String)
            Dim lEngine As New EspWeatherEngine(pKey) With {.WeatherCollection = mCollection}
            mCollection.Situations(0)(0).CloudLayers(0).CloudType = Phenomena.CloudType.Stratocumulus

            lEngine.Start(mRecipient)
            Assert.True(mRecipient.WaitFor("InitialWeatherSetCompleted"))
            Assert.Equal({"LSZB", "LSZH"}, Simulator.Stations.Keys.OrderBy(Function(q) q))
            Dim lObservation As String = Simulator.Observations.Values.FirstOrDefault(Function(q) q.StartsWith("LSZH"))
            Assert.NotNull(lObservation)
            Assert.False(Simulator.Observations.Values.Any(Function(q) q.StartsWith("EGLL")))
            ' The visibility layers are written as "...,L<lower boundary>,<depth>", with no group separators.
            Assert.DoesNotMatch(",L\d+,\d+,\d", lObservation)
            ' The smoothing pass counts the layers read back; a count that differs sends the weather again.
            Assert.Equal(1, CInt(GetType(EspWeatherEngine).GetMethod("GetExtendedMetarCloudLayerCount", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lEngine, {lObservation})))
            Assert.Equal({"CalviTor Real Weather", "Refresh Weather"}, Simulator.MenuItems)

            ' A click on the menu item sets the weather again.
            Assert.True(Simulator.ClickMenuItem("Refresh Weather"))
            Assert.True(mRecipient.WaitFor("InitialWeatherSetCompleted", 2))
            lEngine.Stop()

            Assert.Equal("LSZH", mRecipient.NearestSituation.Station.Code)
            Assert.Empty(Simulator.Stations)
            Assert.Empty(Simulator.MenuItems)
            Assert.Equal("THEME", Simulator.WeatherMode)
            Assert.DoesNotContain("Exception", mRecipient.Calls)
        End Sub

        <Fact>
        Public Sub EspEngineEndsWhenTheSimulatorQuits()
            Dim lEngine As New EspWeatherEngine("P3DV5.4") With {.WeatherCollection = mCollection}

            lEngine.Start(mRecipient)
            Assert.True(mRecipient.WaitFor("InitialWeatherSetCompleted"))
            Simulator.Quit()
            Assert.True(mRecipient.WaitFor("FlightSimulatorClosed"))
            lEngine.Stop()
            Assert.DoesNotContain("Exception", mRecipient.Calls)
        End Sub

        <Fact>
        Public Sub EspEngineReportsASimulatorThatStopsResponding()
            Dim lEngine As New EspWeatherEngine("P3DV5.4") With {.WeatherCollection = mCollection}

            lEngine.Start(mRecipient)
            Assert.True(mRecipient.WaitFor("InitialWeatherSetCompleted"))
            Simulator.Responding = False
            Assert.True(mRecipient.WaitFor("FlightSimulatorNotResponding"))
            lEngine.Stop()
            Assert.DoesNotContain("Exception", mRecipient.Calls)
        End Sub

        <Fact>
        Public Sub EspEngineWithAnUnknownKeyReportsAnError()
            Dim lEngine As New EspWeatherEngine("FSX") With {.WeatherCollection = mCollection}

            lEngine.Start(mRecipient)
            Assert.True(mRecipient.WaitFor("Exception"))
            lEngine.Stop()
            Assert.NotEmpty(lEngine.ExceptionMessage)
        End Sub

        <Fact>
        Public Sub Fs9EngineKeepsItsSetAtHalfSimulationRate()
            Dim lEngine As New Fs9WeatherEngine With {.WeatherCollection = mCollection}

            BitConverter.GetBytes(128S).CopyTo(FsuipcSimulator.Memory, &HC1A)
            lEngine.Start(mRecipient)
            Assert.True(mRecipient.WaitFor("InitialWeatherSetCompleted"))
            Thread.Sleep(2500)
            lEngine.Stop()
            Assert.Single(mRecipient.Calls.Where(Function(q) q = "InitialWeatherSetStarted"))
        End Sub

        <Fact>
        Public Sub Fs9EngineReportsAFailedConnection()
            Dim lEngine As New Fs9WeatherEngine With {.WeatherCollection = mCollection}

            FsuipcSimulator.Running = False
            lEngine.Start(mRecipient)
            Assert.True(mRecipient.WaitFor("ConnectionFailed"))
            lEngine.Stop()
            Assert.DoesNotContain("InitialWeatherSetStarted", mRecipient.Calls)
        End Sub

        <Fact>
        Public Sub ConfigurationsSaveWhatTheyLoad()
            Dim lSaved As New XmlDocument
            Dim lElement As XmlElement

            For Each lLoaded As XmlElement In Configuration.DocumentElement.ChildNodes
                lElement = lSaved.CreateElement(lLoaded.Name)
                Select Case lLoaded.Name
                    Case "Engine" : EngineConfiguration.Save(lElement)
                    Case "Fsuipc" : FsuipcEngineConfiguration.Save(lElement)
                    Case "Fs9" : Fs9EngineConfiguration.Save(lElement)
                    Case "Esp" : EspEngineConfiguration.Save(lElement)
                    Case "XPlane" : XPlaneEngineConfiguration.Save(lElement)
                End Select
                Assert.Equal(Attributes(lLoaded), Attributes(lElement))
            Next
            Assert.Equal(49000, XPlaneEngineConfiguration.UdpPort)

            ' A factor above 32767 loads back, and empty bridge lists clear those loaded before.
            FsuipcEngineConfiguration.VisibilityChangeFactor = 40000
            lElement = lSaved.CreateElement("Fsuipc")
            FsuipcEngineConfiguration.Save(lElement)
            FsuipcEngineConfiguration.Load(lElement)
            Assert.Equal(40000, FsuipcEngineConfiguration.VisibilityChangeFactor)
            Dim lCleared As XmlDocument = Configuration()
            lCleared.SelectSingleNode("//Fs9").Attributes("SecondaryNetworkBridges").Value = ""
            lCleared.SelectSingleNode("//Esp").Attributes("SecNb").Value = ""
            Fs9EngineConfiguration.Load(lCleared.SelectSingleNode("//Fs9"))
            EspEngineConfiguration.Load(lCleared.SelectSingleNode("//Esp"))
            Assert.Null(Fs9EngineConfiguration.SecondaryNetworkBridges)
            Assert.Null(EspEngineConfiguration.SecondaryNetworkBridges)
        End Sub

        ''' <summary>
        ''' Waits up to 30 s until pCondition holds.
        ''' </summary>
        Private Shared Function WaitUntil(pCondition As Func(Of Boolean)) As Boolean
            For lWait As Integer = 0 To 600
                If pCondition() Then Return True
                Thread.Sleep(50)
            Next
            Return False
        End Function

        Private Shared Function Attributes(pElement As XmlElement) As IEnumerable(Of String)
            Return pElement.Attributes.Cast(Of XmlAttribute).Select(Function(q) q.Name & "=" & q.Value).OrderBy(Function(q) q)
        End Function

        ''' <summary>
        ''' Records what an engine reports, as the main window receives it.
        ''' </summary>
        Private Class Recipient
            Implements IOperationCallbackRecipient

            Friend ReadOnly Calls As New List(Of String)
            Friend SetSituations As Dictionary(Of String, FsWeatherEngine.SetSituationInfo)
            Friend NearestSituation As WeatherSituation

            ''' <summary>
            ''' Waits up to 30 s until the call was reported pCount times.
            ''' </summary>
            Friend Function WaitFor(pCall As String, Optional pCount As Integer = 1) As Boolean
                Return WaitUntil(Function() Me.Calls.ToArray.Count(Function(q) q = pCall) >= pCount)
            End Function

            Private Sub Record(pCall As String)
                SyncLock Calls
                    Calls.Add(pCall)
                End SyncLock
            End Sub

            Public Sub NotifyConnectionFailed() Implements IOperationCallbackRecipient.NotifyConnectionFailed
                Record("ConnectionFailed")
            End Sub

            Public Sub NotifyWeatherCollectionChanged(pCollection As WeatherCollection) Implements IOperationCallbackRecipient.NotifyWeatherCollectionChanged
                Record("WeatherCollectionChanged")
            End Sub

            Public Sub NotifyWeatherSetSituationsChanged(pSetSituations As Dictionary(Of String, FsWeatherEngine.SetSituationInfo)) Implements IOperationCallbackRecipient.NotifyWeatherSetSituationsChanged
                SetSituations = pSetSituations
                Record("WeatherSetSituationsChanged")
            End Sub

            Public Sub NotifyNearestWeatherSituationChanged(pSituation As WeatherSituation, pDistance As Single, pUtcDate As Date) Implements IOperationCallbackRecipient.NotifyNearestWeatherSituationChanged
                NearestSituation = pSituation
                Record("NearestWeatherSituationChanged")
            End Sub

            Public Sub NotifyFlightSimulatorClosed() Implements IOperationCallbackRecipient.NotifyFlightSimulatorClosed
                Record("FlightSimulatorClosed")
            End Sub

            Public Sub NotifyFlightSimulatorNotResponding() Implements IOperationCallbackRecipient.NotifyFlightSimulatorNotResponding
                Record("FlightSimulatorNotResponding")
            End Sub

            Public Sub NotifyInitialWeatherSetStarted() Implements IOperationCallbackRecipient.NotifyInitialWeatherSetStarted
                Record("InitialWeatherSetStarted")
            End Sub

            Public Sub NotifyInitialWeatherSetCompleted() Implements IOperationCallbackRecipient.NotifyInitialWeatherSetCompleted
                Record("InitialWeatherSetCompleted")
            End Sub

            Public Sub NotifyException(pMessage As String) Implements IOperationCallbackRecipient.NotifyException
                Record("Exception")
            End Sub

        End Class

    End Class

End Namespace
