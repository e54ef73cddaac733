' Drives the simulator's weather through two connections: an ESP connector picked by simulator
' key, which creates weather stations and takes extended METAR-like strings, and an FSUIPC
' connector used for the AI reset and a separate wind control thread. PerformOperation is the
' engine thread. It connects, then loops on the aircraft position, rebuilding all stations and
' weather after a large move or a long parked stop, and sending a partial update after a smaller
' move or a stretch of flight. GetExtendedMetarString builds each station's string from wind,
' stacked visibility layers, cloud groups, temperatures and pressure. GetCloudLayerCount stores
' how many cloud groups that string should hold, so SetSmoothedVisibilityLayers can read the
' weather back and re-send stations that do not match. SituationsSet keeps what was last sent per
' station code under its own lock, which is taken inside the weatherCollection lock wherever both
' are held.
Imports CalviTor.RealWeather.Library.Client.Connectors
Imports CalviTor.RealWeather.Library.Common.Environment
Imports CalviTor.RealWeather.Library.Common.Data.Weather
Imports CalviTor.RealWeather.Library.Common.Data.Weather.Phenomena
Imports CalviTor.RealWeather.Library.Common.Data
Imports CalviTor.RealWeather.Library.Common.Supporters
Imports CalviTor.RealWeather.Library.Client.Environment
Imports System.Drawing
Imports System.Threading
Imports System.Text

Namespace Engines

    ''' <summary>
    ''' Sealed engine on top of FsuipcFsWeatherEngine. The constructor fills the visibility step
    ''' table and picks the connector. Every method that talks to the simulator relies on the
    ''' connection that PerformOperation opens at its start.
    ''' </summary>
    Public NotInheritable Class EspWeatherEngine
        Inherits FsuipcFsWeatherEngine

#Region "Enumerations"

        ''' <summary>
        ''' Enumerates the menu items which will be added in the simulator.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Enum MenuItems As UInteger
            ''' <summary>
            ''' Ids for the menu the engine adds to the simulator. RefreshWeather is created as a
            ''' child of CalviTorRealWeather. MenuItemClicked compares the id text it receives with
            ''' CStr of RefreshWeather, so the two values must stay distinct.
            ''' </summary>
            CalviTorRealWeather = 0
            RefreshWeather = 1
        End Enum

#End Region

#Region "Structures"

        ''' <summary>
        ''' Represents a smoothed visibility layer.
        ''' </summary>
        Private Structure VisibilityLayer

            ''' <summary>
            ''' The lower boundary of the layer.
            ''' </summary>
            Friend Property LowerBoundary As Integer

            ''' <summary>
            ''' The depth of the layer.
            ''' </summary>
            Friend Property Depth As Integer

            ''' <summary>
            ''' The upper boundary of the layer.
            ''' </summary>
            Friend ReadOnly Property UpperBoundary As Integer
                Get
                    ' With lower boundary 1001 and depth 200 the upper boundary is 1201.
                    ' GetExtendedMetarString starts the next stacked layer one above it, at 1202,
                    ' so neighbouring layers never share a boundary value.
                    Return Me.LowerBoundary + Me.Depth
                End Get
            End Property

            ''' <summary>
            ''' The visibility value.
            ''' </summary>
            Friend Property VisibilityValue As Integer

            ''' <summary>
            ''' The METAR visibility value.
            ''' </summary>
            Friend Property MetarVisibility As String

            ''' <summary>
            ''' Creates a visibility layer.
            ''' </summary>
            ''' <param name="pLowerBoundary">The lower boundary.</param>
            ''' <param name="pDepth">The depth.</param>
            ''' <param name="pVisibilityValue">The visibility value in meter.</param>
            Friend Sub New(pLowerBoundary As Integer, pDepth As Integer, pVisibilityValue As Integer, pMetarVisibility As String)
                ' The visibility in meters is kept beside its METAR text because the adapt step in
                ' GetExtendedMetarString copies both unchanged into every trimmed fragment of a
                ' layer.
                Me.LowerBoundary = pLowerBoundary
                Me.Depth = pDepth
                Me.VisibilityValue = pVisibilityValue
                Me.MetarVisibility = pMetarVisibility
            End Sub

            ''' <summary>
            ''' Gets the string representation of the layer.
            ''' </summary>
            ''' <returns></returns>
            ''' <remarks></remarks>
            Friend Function GetStringRepresentation() As String
                ' Writes the METAR visibility text, then L with the lower boundary, then the
                ' depth, as whole numbers. A change layer from 1050 to 2300 gives
                ' N02800,L1050,1250.
                Return Me.MetarVisibility & ",L" & Me.LowerBoundary.ToString("0") & "," & Me.Depth.ToString("0")
            End Function

        End Structure

        ''' <summary>
        ''' Represents low visiblity cloud layer.
        ''' </summary>
        ''' <remarks></remarks>
        Private Structure LowVisibilityCloudLayerInfo

            ''' <summary>
            ''' The center of the low visibility cloud layer.
            ''' </summary>
            Friend Property LowVisibilityCloudLayerCenter As Integer

            ''' <summary>
            ''' The center of the visibility layer.
            ''' </summary>
            Friend Property VisibilityLayerCenter As Integer

            ''' <summary>
            ''' Indicaates if there is a low visibility cloud layer in the situation.
            ''' </summary>
            Friend Property HasLowVisibilityCloudLayer As Boolean

            ''' <summary>
            ''' Provides the low visibility cloud layer.
            ''' </summary>
            Friend Property LowVisibilityCloudLayer As CloudLayer

            ''' <summary>
            ''' Indicates if the low visibility cloud layer is automatically created.
            ''' </summary>
            Friend Property IsGeneratedLowVisibilityCloudLayer As Boolean

        End Structure

#End Region

#Region "Fields"

        ''' <summary>
        ''' Set only by the constructor, from the simulator key. Keys outside its five cases leave
        ''' it Nothing.
        ''' </summary>
        Private mEspConnector As Connectors.EspConnector = Nothing
        Private mFsuipcConnector As Connectors.FsuipcConnector = Nothing
        ''' <summary>
        ''' Maps each visibility step in meters to its METAR visibility text. The keys are added in
        ''' ascending order. The index lookups in GetVisibilityLayerNearestIndex and the stacking
        ''' loop in GetExtendedMetarString walk them in that order.
        ''' </summary>
        Private mVisibilityLayers As New Dictionary(Of Integer, String)

#End Region

#Region "Properties"

        Public Overrides ReadOnly Property EngineName As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property EngineMode As String
            Get
                ' The configured mode is compared lower-cased and its label is localized. A mode
                ' that matches no case yields an empty string.
                Select Case EspEngineConfiguration.WeatherMode.ToLower
                    Case ""
                        Return CommonConfiguration.Localize("", Nothing)
                    Case ""
                        Return CommonConfiguration.Localize("", Nothing)
                    Case Else
                        Return String.Empty
                End Select
            End Get
        End Property

        Public Overrides ReadOnly Property SimulatorName As String
            Get
                ' Maps the simulator key to a display name. A key that matches no case is returned
                ' unchanged as the name.
                Select Case SimulatorKey
                    Case ""
                        Return ""
                    Case ""
                        Return ""
                    Case ""
                        Return ""
                    Case ""
                        Return ""
                    Case ""
                        Return ""
                    Case ""
                        Return ""
                    Case ""
                        Return ""
                    Case ""
                        Return ""
                    Case ""
                        Return ""
                    Case ""
                        Return ""
                    Case ""
                        Return ""
                    Case ""
                        Return ""
                    Case ""
                        Return ""
                    Case ""
                        Return ""
                    Case ""
                        Return ""
                    Case ""
                        Return ""
                    Case ""
                        Return ""
                    Case Else
                        Return SimulatorKey
                End Select
            End Get
        End Property

        Public Overrides ReadOnly Property ProvidesNearestSituation As Boolean
            Get
                ' True because PerformOperation refreshes NearestSituation and
                ' NearestSituationDistance on every pass of its loop.
                Return True
            End Get
        End Property

        Private ReadOnly Property espConnector As Connectors.EspConnector
            Get
                Return Me.mEspConnector
            End Get
        End Property

        Private ReadOnly Property visibilityLayers As Dictionary(Of Integer, String)
            Get
                Return Me.mVisibilityLayers
            End Get
        End Property

#End Region

#Region "Constructors"

        Public Sub New(pSimulatorKey As String)

            MyBase.New()

            ' Steps grow from 100 m to 80 km. GetExtendedMetarString stacks one smoothed layer for
            ' each step above the ground step, so the number of steps sets how many visibility
            ' groups each string carries.
            With Me.visibilityLayers
                .Add(100, "")
                .Add(200, "")
                .Add(400, "")
                .Add(800, "")
                .Add(1200, "")
                .Add(1600, "")
                .Add(3200, "")
                .Add(4800, "")
                .Add(8000, "")
                .Add(16000, "")
                .Add(32000, "")
                .Add(48000, "")
                .Add(64000, "")
                .Add(80000, "")
                ' The limit is in kilometers. The steps above it are dropped and the limit becomes
                ' the last key, which GetExtendedMetarString uses for the layers above 14000 m; the
                ' keys stay ascending. A limit that is a step already keeps that step.
                If EspEngineConfiguration.LimitMaximumVisibility Then
                    ' Example with a 20 km limit: the steps up to 16000 are kept, 32000 and above
                    ' are dropped, and 20000 is then added as the last key.
                    Dim lSteps As List(Of KeyValuePair(Of Integer, String)) = .Where(Function(qStep) qStep.Key <= EspEngineConfiguration.MaximumVisibilityLimit * 1000).ToList
                    .Clear()
                    For Each lStep As KeyValuePair(Of Integer, String) In lSteps
                        .Add(lStep.Key, lStep.Value)
                    Next
                    If Not .ContainsKey(EspEngineConfiguration.MaximumVisibilityLimit * 1000) Then
                        .Add(EspEngineConfiguration.MaximumVisibilityLimit * 1000, EspEngineConfiguration.MaximumVisibilityLimit.ToString & "")
                    End If
                End If
            End With

            Me.SimulatorKey = pSimulatorKey

            ' Each of the five P3DV5.x connectors receives the same bridge host, port, secondary
            ' bridges and time-out. SimulatorName and the version tests in GetExtendedMetarString
            ' still read the key for any simulator.
            Select Case Me.SimulatorKey
                Case "P3DV5.4"
                    Me.mEspConnector = New CalviTor.RealWeather.Library.Client.Connectors.P3dV54.P3dV54Connector(EspEngineConfiguration.UseNetworkBridge, EspEngineConfiguration.NetworkBridgeHost, EspEngineConfiguration.NetworkBridgePort, EspEngineConfiguration.SecondaryNetworkBridges, EngineConfiguration.NetworkBridgeTimeOut)
                Case "P3DV5.3"
                    Me.mEspConnector = New CalviTor.RealWeather.Library.Client.Connectors.P3dV53.P3dV53Connector(EspEngineConfiguration.UseNetworkBridge, EspEngineConfiguration.NetworkBridgeHost, EspEngineConfiguration.NetworkBridgePort, EspEngineConfiguration.SecondaryNetworkBridges, EngineConfiguration.NetworkBridgeTimeOut)
                Case "P3DV5.2"
                    Me.mEspConnector = New CalviTor.RealWeather.Library.Client.Connectors.P3dV52.P3dV52Connector(EspEngineConfiguration.UseNetworkBridge, EspEngineConfiguration.NetworkBridgeHost, EspEngineConfiguration.NetworkBridgePort, EspEngineConfiguration.SecondaryNetworkBridges, EngineConfiguration.NetworkBridgeTimeOut)
                Case "P3DV5.1"
                    Me.mEspConnector = New CalviTor.RealWeather.Library.Client.Connectors.P3dV51.P3dV51Connector(EspEngineConfiguration.UseNetworkBridge, EspEngineConfiguration.NetworkBridgeHost, EspEngineConfiguration.NetworkBridgePort, EspEngineConfiguration.SecondaryNetworkBridges, EngineConfiguration.NetworkBridgeTimeOut)
                Case "P3DV5.0"
                    Me.mEspConnector = New CalviTor.RealWeather.Library.Client.Connectors.P3dV50.P3dV50Connector(EspEngineConfiguration.UseNetworkBridge, EspEngineConfiguration.NetworkBridgeHost, EspEngineConfiguration.NetworkBridgePort, EspEngineConfiguration.SecondaryNetworkBridges, EngineConfiguration.NetworkBridgeTimeOut)
            End Select

        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Represents the actual process for an engine.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub PerformOperation()

            ' lGroundLevel is passed to the nearest-situation lookup on each pass and is then
            ' stored as NearestSituationDistance.
            Dim lGroundLevel As Single = 0
            Dim lNearestSituation As WeatherSituation = Nothing
            Dim lPosition As PointF = PointF.Empty
            Dim lLocation As Location = Nothing

            ' Position of the last full or partial send. Both distance tests measure from here, so
            ' until the first send they measure from 0,0.
            Dim lLastSetWeatherLatitude As Single = 0
            Dim lLastSetWeatherLongitude As Single = 0

            ' Ground state and ground speed from the previous pass. A change of ground state
            ' between passes zeroes both timers.
            Dim lLastSimulatorOnGround As Boolean = False
            Dim lSimulatorOnGround As Boolean = False
            Dim lLastGroundSpeed As Integer = 0
            ' Start of the current pass. Each pass adds the elapsed milliseconds to either the
            ' ground timer or the flight timer.
            Dim lLoopStartTime As DateTime = Now
            'Loop times in ms.
            Dim lLoopTimeOnGround As Integer = -1
            ' Both timers start at -1 and are zeroed after a send. The 600000 ms comparisons below
            ' are ten minutes.
            Dim lLoopTimeInFlight As Integer = -1
            Dim lNewWeatherSituations As IEnumerable(Of WeatherSituation) = Nothing
            ' Collects every station created in the simulator, keyed by station code, and is never
            ' cleared. CreateWeatherStations skips codes already in it. RemoveWeatherStations
            ' removes all of them at shutdown.
            Dim lStationsNotUsed As New Dictionary(Of String, WeatherStation)

            ' Out-of-range codes are gathered first and removed afterwards, because removing from
            ' a Dictionary while enumerating its Values throws.
            Dim lRemoveSituations As New List(Of String)

            ' Request handle returned by ReadByte. GetByte is called with it only after Process,
            ' the request, process, get order that every FSUIPC read in this class follows.
            Dim lFsuipcWindEnableValue As Guid = Guid.Empty
            ' Set true when a timed dynamic refresh finds AreSetSituationsCurrent true, and the
            ' send is then skipped. In the full-reset branch the timers are zeroed either way. In
            ' the partial branch they are zeroed only after a send, so a skipped timed refresh is
            ' tested again on the next pass.
            Dim lMustResetWindOperation As Boolean = Nothing

            Try

                CommonConfiguration.RegisterThread("EspWeatherEngine")

                With Me.espConnector

                    ' Without command-line arguments a failed connect goes straight to the generic
                    ' Catch. With arguments, each failure is retried every two seconds until
                    ' AutostartTimeOut passes; the last error is then wrapped in
                    ' ConnectionException, which the first Catch reports as a connection error.
                    If ClientConfiguration.Arguments.Count = 0 Then
                        ' Non refresh mode, one chance to connect.
                        .Connect(EspEngineConfiguration.SimConnectTimeOut)
                    Else
                        ' Refresh enabled, try to connect until time out elapsed.

                        Do
                            Try
                                .Connect(EspEngineConfiguration.SimConnectTimeOut)
                                Exit Do
                            Catch ex As Exception
                                If Now > AutostartTimeOut Then
                                    Throw New Connectors.FsConnector.ConnectionException(ex)
                                End If
                                Threading.Thread.Sleep(2000)
                            End Try
                        Loop

                    End If

                    .SetDynamicUpdateRate(0)

                    ' The parent menu gets a fixed label and the refresh entry gets a localized
                    ' one. The shutdown block removes both after the loop, the child first.
                    .AddMenuItem(MenuItems.CalviTorRealWeather, "CalviTor Real Weather")
                    .AddSubMenuItem(MenuItems.CalviTorRealWeather, MenuItems.RefreshWeather, CommonConfiguration.Localize("Refresh Weather", Nothing))

                End With

                ' SimulatorClosed sets the flag that the Catch blocks read to suppress error
                ' reporting. MenuItemClicked starts a refresh for the refresh entry.
                AddHandler espConnector.SimulatorClosed, AddressOf SimulatorClosed
                AddHandler espConnector.MenuItemClicked, AddressOf MenuItemClicked

                ' The new FSUIPC connector uses the same bridge settings as the ESP connector. It
                ' is stored in the base class's fsuipcConnector and opened for this simulator key
                ' before any FSUIPC read.
                Me.fsuipcConnector = New Connectors.FsuipcConnector(EspEngineConfiguration.UseNetworkBridge, EspEngineConfiguration.NetworkBridgeHost, EspEngineConfiguration.NetworkBridgePort, EspEngineConfiguration.SecondaryNetworkBridges, EngineConfiguration.NetworkBridgeTimeOut)
                MyBase.fsuipcConnector.Open(Me.SimulatorKey, FsuipcEngineConfiguration.ProcessTimeOut, False)

                If ClientConfiguration.Arguments.Count > 0 Then
                    ' Retry until FSUIPC is inactive.
                    Do
                        lFsuipcWindEnableValue = MyBase.fsuipcConnector.ReadByte(&H3365)
                        fsuipcConnector.Process()
                        If MyBase.fsuipcConnector.GetByte(lFsuipcWindEnableValue) = 0 Then
                            Exit Do
                        End If
                        ' Past AutostartTimeOut the wait ends with a ConnectionException that has
                        ' no inner exception. The first Catch handles it like a failed connect.
                        If Now > AutostartTimeOut Then
                            Throw New Connectors.FsConnector.ConnectionException(Nothing)
                        End If
                        Threading.Thread.Sleep(2000)
                    Loop
                End If

                ' Slot 10 runs PerformFsuipcWindControl and is started with the high-altitude
                ' transfer setting as its flag. Slot 0 is this thread; its stop request ends the
                ' main loop.
                Me.AddThread(10, New Threading.Thread(AddressOf PerformFsuipcWindControl), False)
                Me.StartThread(10, EspEngineConfiguration.TransferHighAltitudeWindsAndTemperatures)

                ' Main process loop.
                Do

                    ' Get position and nearest station.
                    lPosition = Me.espConnector.GetAircraftPosition
                    lLocation = New Location(lPosition.X, lPosition.Y)
                    lNearestSituation = Me.weatherCollection.GetNearestCurrentSituation(lLocation, lGroundLevel)

                    ' Refresh nearest station.
                    SyncLock Me.SituationsSet
                        ' If the nearest station was already sent, the situation that was sent is
                        ' reported rather than the newly looked-up one, so NearestSituation
                        ' matches what the simulator holds.
                        If Me.SituationsSet.ContainsKey(lNearestSituation.Station.Code) Then
                            Me.NearestSituation = Me.SituationsSet.Item(lNearestSituation.Station.Code).Situation
                        Else
                            Me.NearestSituation = lNearestSituation
                        End If
                    End SyncLock
                    Me.NearestSituationDistance = lGroundLevel

                    ' Refresh neighboring stations.
                    lNewWeatherSituations = Me.weatherCollection.GetNearestCurrentSituations(lLocation, 0, EspEngineConfiguration.SetWeatherRadius)

                    ' Check whether must update weather.
                    If Not Me.IsInitialLoadingCompleted OrElse GeographicalSupporter.GetDistance(lLastSetWeatherLatitude, lLastSetWeatherLongitude, lLocation.Latitude, lLocation.Longitude) >= (2 * EspEngineConfiguration.RefreshStationDistance) OrElse ((OperationMode = EngineOperationMode.DynamicDownload AndAlso EngineConfiguration.UpdateWeatherOnGround) AndAlso lLoopTimeOnGround >= 600000) Then

                        ' Complete reset.

                        lMustResetWindOperation = False

                        ' Example: parked for ten minutes in dynamic download with ground updates
                        ' on. If AreSetSituationsCurrent is true, the reset is skipped and only
                        ' the timers are zeroed; otherwise stations and weather are rebuilt.
                        If OperationMode = EngineOperationMode.DynamicDownload AndAlso EngineConfiguration.UpdateWeatherOnGround AndAlso lLoopTimeOnGround >= 600000 Then
                            lMustResetWindOperation = Me.AreSetSituationsCurrent
                        End If

                        If lMustResetWindOperation = False Then

                            ' The full reset holds the weatherCollection lock with the
                            ' SituationsSet lock inside it, the same order as the partial branch.
                            ' It clears what was sent, creates stations, sends every situation,
                            ' then runs the read-back check. IsInitialLoadingCompleted stays false
                            ' throughout, so SetWeather takes its send-everything path.
                            SyncLock Me.weatherCollection
                                Me.espConnector.DisplayText(CommonConfiguration.Localize("Creating weather stations and refreshing weather...", Nothing), 60)

                                Me.IsInitialLoadingCompleted = False

                                ' The position is stored before anything is sent, so later
                                ' distance tests measure from where this reset started.
                                lLastSetWeatherLatitude = lLocation.Latitude
                                lLastSetWeatherLongitude = lLocation.Longitude

                                SyncLock Me.SituationsSet
                                    Me.SituationsSet.Clear()
                                End SyncLock

                                ' Batch size 255 with a wait of 0 lets the creation pass run
                                ' without real pauses.
                                Me.CreateWeatherStations(lLocation, lNewWeatherSituations, lStationsNotUsed, Byte.MaxValue, 0)

                                ' The ResetWeather mode text is not consulted, because
                                ' IsInitialLoadingCompleted is false at this point and SetWeather
                                ' sends every situation in global mode.
                                Me.SetWeather(lLocation, lNewWeatherSituations, Byte.MaxValue, 0, False, "ResetWeather")

                                ' Reads each sent station back from the simulator and re-sends
                                ' those whose read-back has an empty part or a different cloud
                                ' group count.
                                Me.SetSmoothedVisibilityLayers(lLocation)

                                If EspEngineConfiguration.ResetAi Then
                                    Me.ResetAi()
                                End If

                                Me.IsInitialLoadingCompleted = True

                                Me.espConnector.DisplayText(CommonConfiguration.Localize("Weather is active.", Nothing), 5)

                            End SyncLock

                        End If

                        ' Both timers are zeroed whether or not the reset ran, so the next timed
                        ' check comes at least ten minutes later.
                        lLoopTimeInFlight = 0
                        lLoopTimeOnGround = 0

                    ElseIf GeographicalSupporter.GetDistance(lLastSetWeatherLatitude, lLastSetWeatherLongitude, lLocation.Latitude, lLocation.Longitude) >= EspEngineConfiguration.RefreshStationDistance OrElse (OperationMode = EngineOperationMode.DynamicDownload AndAlso lLoopTimeInFlight >= 600000) Then

                        ' Distance condition met, recreate weather.
                        lMustResetWindOperation = False

                        ' Reached after a move of at least RefreshStationDistance but under twice
                        ' it, for example 50 up to just under 100 with a distance of 50, or after
                        ' ten minutes of flight in dynamic download. Only the timed case can be
                        ' skipped through AreSetSituationsCurrent.
                        If OperationMode = EngineOperationMode.DynamicDownload AndAlso lLoopTimeInFlight >= 600000 Then
                            lMustResetWindOperation = Me.AreSetSituationsCurrent
                        End If

                        If lMustResetWindOperation = False Then

                            ' IsInitialLoadingCompleted stays true here, unlike in the reset, so
                            ' SetWeather uses the progressive path for the configured mode with
                            ' the configured batch size and wait.
                            SyncLock Me.weatherCollection

                                ' Recheck if situations are still in range.

                                lRemoveSituations.Clear()

                                SyncLock Me.SituationsSet
                                    For Each lSetSituation As SetSituationInfo In Me.SituationsSet.Values
                                        ' Stations farther than SetWeatherRadius are dropped from
                                        ' SituationsSet, so SetWeather treats them as new if they
                                        ' come back into range. Their simulator stations stay
                                        ' listed in lStationsNotUsed.
                                        If GeographicalSupporter.GetDistance(lLocation, lSetSituation.Situation) > EspEngineConfiguration.SetWeatherRadius Then
                                            lRemoveSituations.Add(lSetSituation.Situation.Station.Code)
                                        End If
                                    Next
                                    For Each lSituationCode As String In lRemoveSituations
                                        Me.SituationsSet.Remove(lSituationCode)
                                    Next
                                    lRemoveSituations.Clear()
                                End SyncLock

                                ' In AllTimeSmoothLayers the read-back check also runs before the
                                ' send, so stations already set are re-checked before new ones are
                                ' added. The check after the send runs in every mode.
                                If EspEngineConfiguration.WeatherMode = "AllTimeSmoothLayers" Then
                                    ' For smooth layers update.
                                    Me.SetSmoothedVisibilityLayers(lLocation)
                                End If

                                ' First precess next situations.
                                Me.CreateWeatherStations(lLocation, lNewWeatherSituations, lStationsNotUsed, EspEngineConfiguration.StationOperationBatchSize, EspEngineConfiguration.StationOperationWaitTime)
                                ' Then process situations that needs to be updated.
                                Me.SetWeather(lLocation, lNewWeatherSituations, EspEngineConfiguration.StationOperationBatchSize, EspEngineConfiguration.StationOperationWaitTime, False, EspEngineConfiguration.WeatherMode)

                                ' Update data at the end, because the selection of outdated situation happens in the next situations.
                                Me.SetSmoothedVisibilityLayers(lLocation)

                                lLastSetWeatherLatitude = lLocation.Latitude
                                lLastSetWeatherLongitude = lLocation.Longitude
                                lLoopTimeInFlight = 0
                                lLoopTimeOnGround = 0

                            End SyncLock

                            lLoopTimeInFlight = 0
                            lLoopTimeOnGround = 0

                        End If

                    End If

                    ' The ground timer grows only while the aircraft is parked: any ground speed
                    ' above zero zeroes it, and a ground or air change zeroes both timers.
                    ' Example: a 5000 ms pass while parked adds 5000, and the same pass while
                    ' taxiing leaves 0.
                    lSimulatorOnGround = Me.espConnector.IsAircraftOnGround
                    lLastGroundSpeed = Me.espConnector.GetAircraftGroundSpeed

                    If lLastSimulatorOnGround <> lSimulatorOnGround Then
                        ' Loop dealing.
                        lLoopTimeInFlight = 0
                        lLoopTimeOnGround = 0
                    ElseIf lSimulatorOnGround Then
                        lLoopTimeOnGround += Now.Subtract(lLoopStartTime).TotalMilliseconds
                        If lLastGroundSpeed > 0 Then
                            lLoopTimeOnGround = 0
                        End If
                    Else
                        lLoopTimeInFlight += Now.Subtract(lLoopStartTime).TotalMilliseconds
                    End If

                    lLastSimulatorOnGround = lSimulatorOnGround
                    lLoopStartTime = Now

                    ' Errors raised inside the connectors are kept in LastException and rethrown
                    ' here, on the engine thread, so they reach the Catch blocks below. The ESP
                    ' connector is checked before FSUIPC.
                    If Me.espConnector.LastException IsNot Nothing Then
                        Throw Me.espConnector.LastException
                    End If

                    If Me.fsuipcConnector.LastException IsNot Nothing Then
                        Throw Me.fsuipcConnector.LastException
                    End If

                    ' The delay is configured in seconds, so 5 gives a 5000 ms sleep. The stop
                    ' request is only checked after this sleep.
                    System.Threading.Thread.Sleep(EspEngineConfiguration.FsEngineLoopDelay * 1000)

                Loop While Me.IsThreadRequestedToStop(0) = False

                ' Shutdown order: close FSUIPC, remove the created stations, remove the child menu
                ' then the parent, clear the weather theme, disconnect. Any failure is swallowed
                ' so that NotifyStoppedThread is still reached.
                Try
                    Me.fsuipcConnector.Close()
                    Me.RemoveWeatherStations(lLocation, lStationsNotUsed)
                    Me.espConnector.DeleteSubMenuItem(MenuItems.CalviTorRealWeather, MenuItems.RefreshWeather)
                    Me.espConnector.DeleteMenuItem(MenuItems.CalviTorRealWeather)
                    Me.espConnector.SetClearWeatherTheme()
                    Me.espConnector.Disconnect()
                Catch ex As Exception

                End Try

                NotifyStoppedThread(0)

                CommonConfiguration.LogInformation("The engine was disconnected successfully.", "EspWeatherEngine.OperationProc")

            Catch lFsuipcException As Connectors.FsConnector.ConnectionException
                ' Handles a connect or FSUIPC wait that ran past AutostartTimeOut. Cleanup errors
                ' are ignored, HadSimulatorConnectionError is set and thread 0 is reported
                ' stopped. This Catch is tested before the time-out and generic ones.
                CommonConfiguration.LogError("The connection didn't succeed. Fsuipc exception.", lFsuipcException, "EspWeatherEngine.OperationProc")
                Try
                    Me.espConnector.Disconnect()
                    Me.fsuipcConnector.Close()
                Catch lException As Exception

                End Try
                Me.HadSimulatorConnectionError = True
                NotifyStoppedThread(0)

            Catch lFsuipcException As Exception When TypeOf lFsuipcException Is Connectors.FsConnector.TimeOutException OrElse TypeOf lFsuipcException.InnerException Is Connectors.FsConnector.TimeOutException
                ' The connectors hand a time-out on as the inner exception of a CommunicationException.
                'Warning.
                CommonConfiguration.LogInformation("The engine was disconnected successfully.", "EspWeatherEngine.OperationProc")
                ' If the SimulatorClosed event has already set IsSimulatorClosed, the time-out
                ' leaves the connectors and flags alone. Otherwise they are shut and
                ' IsSimulatorNotResponding is set.
                If Me.IsSimulatorClosed = False Then
                    Try
                        Me.espConnector.Disconnect()
                        Me.fsuipcConnector.Close()
                    Catch lException As Exception

                    End Try
                    Me.IsSimulatorNotResponding = True
                End If
                NotifyStoppedThread(0)

            Catch ex As Exception
                Try

                    ' Errors after the simulator has closed are neither logged nor shown, but both
                    ' connectors are still shut down.
                    If Me.IsSimulatorClosed = False Then
                        'Error log.
                        CommonConfiguration.LogError("Problem detected in the engine execution.", ex, "EspWeatherEngine.OperationProc")
                        ' Report error to main module for displaying to user
                        Me.ExceptionMessage = ex.Message
                    End If
                    Me.espConnector.Disconnect()
                    Me.fsuipcConnector.Close()
                    NotifyStoppedThread(0)
                Catch nestedEx As Exception
                    ' If shutting down the connectors throws, the thread is still reported stopped
                    ' before the Sub exits.
                    NotifyStoppedThread(0)
                    Exit Sub
                End Try
            End Try
        End Sub

        ''' <summary>
        ''' Resets the AI.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ResetAi()

            Dim lPtrValue1 As Byte = 0
            Dim lAiRequest1 As Guid = Guid.Empty
            Dim lPtrValue2 As Byte = 0
            Dim lAiRequest2 As Guid = Guid.Empty

            CommonConfiguration.LogInformation("Resetting AI.", "EspWeatherEngine.ResetAi")
            ' Saves the two bytes at &H250 and &H251, writes zero to both, waits a second, then
            ' writes the saved values back, with one-second pauses between steps. All of it
            ' happens between Lock and Unlock.
            With MyBase.fsuipcConnector
                .Lock()
                ' The Finally releases the lock even when a read, a write or Process throws.
                Try
                lAiRequest1 = .ReadByte(&H250)
                lAiRequest2 = .ReadByte(&H251)
                ' Process runs both queued reads at once. The two values are then fetched with
                ' GetByte.
                .Process()
                lPtrValue1 = .GetByte(lAiRequest1)
                lPtrValue2 = .GetByte(lAiRequest2)
                Threading.Thread.Sleep(1000)
                .WriteByte(&H250, CByte(0))
                .WriteByte(&H251, CByte(0))
                .Process()
                Threading.Thread.Sleep(1000)
                .WriteByte(&H250, lPtrValue1)
                .WriteByte(&H251, lPtrValue2)
                .Process()
                Finally
                  .Unlock()
                End Try
            End With
            ' A further four seconds after the lock is released. The only caller is the reset
            ' branch of PerformOperation, which holds the weatherCollection lock through this
            ' wait.
            System.Threading.Thread.Sleep(4000)

            CommonConfiguration.LogInformation("Reset AI request was sent.", "EspWeatherEngine.ResetAi")
        End Sub

        ''' <summary>
        ''' Removes weather stations from the simulator that are not used anymore.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub RemoveWeatherStations(pLocation As Location, pWeatherStations As Dictionary(Of String, WeatherStation))
            CommonConfiguration.LogInformation("Removing weather stations.", "EspWeatherEngine.RemoveWeatherStations")
            ' Global mode is set before removing. Stations are addressed by EspCode, while the log
            ' names Code with distance and course from the location passed in.
            Me.espConnector.SetGlobalMode()
            For Each lWeatherStation In pWeatherStations
                CommonConfiguration.LogInformation("Station " & lWeatherStation.Value.Code & " is removed at distance: " & GeographicalSupporter.GetDistance(pLocation, lWeatherStation.Value).ToString("N1") & " and course: " & GeographicalSupporter.GetCourse(pLocation, lWeatherStation.Value).ToString("N1") & ".", "EspWeatherEngine.RemoveWeatherStations")
                Me.espConnector.RemoveWeatherStation(lWeatherStation.Value.EspCode)
            Next
            CommonConfiguration.LogInformation("Removed weather stations.", "EspWeatherEngine.RemoveWeatherStations")
        End Sub

        ''' <summary>
        ''' Creates new weather station and adds them to the dictionary of the existing stations.
        ''' </summary>
        ''' <param name="pLocation">The location with respect to which the stations are created.</param>
        ''' <param name="pWeatherSituations">The situations which will be processed.</param>
        ''' <param name="pStationsNotUsed">Stations that are not used anymore.</param>
        ''' <param name="pOperationBatchSize">The batch size of the operations.</param>
        ''' <param name="pOperationWaitTime">The wait delay after each batch size.</param>
        ''' <remarks></remarks>
        Private Sub CreateWeatherStations(pLocation As Location, pWeatherSituations As IEnumerable(Of WeatherSituation), pStationsNotUsed As Dictionary(Of String, WeatherStation), pOperationBatchSize As Byte, pOperationWaitTime As Integer)
            ' Only custom stations not yet in pStationsNotUsed are created, and each one is then
            ' added to it, so repeated calls never create a station twice. Example with batch 5
            ' and 12 new stations: sleeps after the 5th and the 10th, then once more at the end
            ' because 12 mod 5 is 2. With no new station there is no sleep.
            Dim lCreatedStations As Integer = 0
            CommonConfiguration.LogInformation("Creating weather stations.", "EspWeatherEngine.CreateWeatherStations")
            For Each lWeatherSituation As WeatherSituation In pWeatherSituations
                If lWeatherSituation.Station.IsCustomStation AndAlso (pStationsNotUsed.ContainsKey(lWeatherSituation.Station.Code)) = False Then
                    CommonConfiguration.LogInformation("Station " & lWeatherSituation.Station.Code & " is created at distance: " & GeographicalSupporter.GetDistance(pLocation, lWeatherSituation.Station).ToString("N1") & " and course: " & GeographicalSupporter.GetCourse(pLocation, lWeatherSituation.Station).ToString("N1") & ".", "EspWeatherEngine.CreateWeatherStations")
                    Me.espConnector.CreateWeatherStation(lWeatherSituation.Station.EspCode, lWeatherSituation.Station.Name, lWeatherSituation.Station.Latitude, lWeatherSituation.Station.Longitude, lWeatherSituation.Station.Elevation)
                    pStationsNotUsed.Add(lWeatherSituation.Station.Code, lWeatherSituation.Station)
                    lCreatedStations += 1
                    ' pOperationBatchSize must not be 0, since Mod by zero throws.
                    If lCreatedStations Mod pOperationBatchSize = 0 Then
                        Threading.Thread.Sleep(pOperationWaitTime)
                    End If
                End If
            Next
            If lCreatedStations Mod pOperationBatchSize <> 0 Then
                Threading.Thread.Sleep(pOperationWaitTime)
            End If
            CommonConfiguration.LogInformation("Created weather stations.", "EspWeatherEngine.CreateWeatherStations")
        End Sub

        ''' <summary>
        ''' Sets the weather.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetWeather(pLocation As Location, pWeatherSituations As IEnumerable(Of WeatherSituation), pOperationBatchSize As Byte, pOperationWaitTime As Integer, pUseMaximumSmoothingRadius As Boolean, pWeatherMode As String)

            ' The initial-loading flag picks the path. During a full reset PerformOperation has
            ' cleared it, so every situation is sent and pWeatherMode is not consulted. After
            ' loading, the mode decides what is sent.
            Dim lMustUseProgressiveSituationLoading As Boolean = Me.IsInitialLoadingCompleted
            Dim lSetCount As Integer = 0
            Dim lWeatherCodes As New List(Of String)
            Dim lWeatherSetSituations As New Dictionary(Of String, SetSituationInfo)

            CommonConfiguration.LogInformation("Setting weather situations.", "EspWeatherEngine.SetWeather")

            If lMustUseProgressiveSituationLoading = False Then

                ' Remove all situations like in autostart to not get visibility drops in the interval until the smooth layers are set.
                ' The new visiblity layers are already added.

                For Each lWeatherSituation As WeatherSituation In pWeatherSituations
                    ' All strings are built first, then sent in global mode, and the connector is
                    ' put back into station mode at the end.
                    lWeatherCodes.Add(Me.GetExtendedMetarString(lWeatherSituation))
                    lWeatherSetSituations.Add(lWeatherSituation.Station.Code, New SetSituationInfo(lWeatherSituation, Me.GetCloudLayerCount(lWeatherSituation), Me.weatherCollection.CollectionDate))
                Next

                Me.espConnector.SetGlobalMode()
                For Each lWeatherCode In lWeatherCodes
                    Me.espConnector.SetWeather(lWeatherCode)
                Next

                Me.espConnector.SetStationMode()

            Else

                ' A mode other than the two cases sends nothing and leaves SituationsSet
                ' unchanged.
                Select Case pWeatherMode
                    ' AllTimeSmoothLayers sends only stations not yet in SituationsSet, in batches
                    ' of the configured size and wait. It then sleeps the count times the wait;
                    ' for example 4 strings with a 500 ms wait add 2000 ms.
                    Case "AllTimeSmoothLayers"

                        For Each lWeatherSituation As WeatherSituation In pWeatherSituations
                            If Me.SituationsSet.ContainsKey(lWeatherSituation.Station.Code) = False Then
                                lWeatherCodes.Add(Me.GetExtendedMetarString(lWeatherSituation))
                                lWeatherSetSituations.Add(lWeatherSituation.Station.Code, New SetSituationInfo(lWeatherSituation, Me.GetCloudLayerCount(lWeatherSituation), Me.weatherCollection.CollectionDate))
                            End If
                        Next

                        For Each lWeatherCode In lWeatherCodes
                            Me.espConnector.SetWeather(lWeatherCode)
                            lSetCount += 1
                            If lSetCount Mod EspEngineConfiguration.StationOperationBatchSize = 0 Then
                                Threading.Thread.Sleep(EspEngineConfiguration.StationOperationWaitTime)
                            End If
                        Next

                        Threading.Thread.Sleep(lWeatherCodes.Count * EspEngineConfiguration.StationOperationWaitTime)

                    ' SmoothLayers re-sends every situation, all in one SetWeatherGlobal call. A
                    ' station within LockWeatherRadius that was already sent keeps its earlier
                    ' situation, so the weather near the aircraft does not change while it stays
                    ' in range.
                    Case "SmoothLayers"

                        For Each lWeatherSituation As WeatherSituation In pWeatherSituations
                            If GeographicalSupporter.GetDistance(pLocation, lWeatherSituation) <= EspEngineConfiguration.LockWeatherRadius AndAlso Me.SituationsSet.ContainsKey(lWeatherSituation.Station.Code) = True Then
                                lWeatherCodes.Add(Me.GetExtendedMetarString(Me.SituationsSet.Item(lWeatherSituation.Station.Code).Situation))
                                lWeatherSetSituations.Add(lWeatherSituation.Station.Code, Me.SituationsSet.Item(lWeatherSituation.Station.Code))
                            Else
                                lWeatherCodes.Add(Me.GetExtendedMetarString(lWeatherSituation))
                                lWeatherSetSituations.Add(lWeatherSituation.Station.Code, New SetSituationInfo(lWeatherSituation, Me.GetCloudLayerCount(lWeatherSituation), Me.weatherCollection.CollectionDate))
                            End If
                        Next

                        Me.espConnector.SetWeatherGlobal(lWeatherCodes.ToArray)

                End Select

            End If

            ' Entries are replaced rather than edited. A station locked under SmoothLayers keeps
            ' its original SetSituationInfo, including its original collection date.
            SyncLock Me.SituationsSet
                For Each lWeatherSetSituation As KeyValuePair(Of String, SetSituationInfo) In lWeatherSetSituations
                    ' Add always, to update.
                    If Me.SituationsSet.ContainsKey(lWeatherSetSituation.Key) Then
                        Me.SituationsSet.Remove(lWeatherSetSituation.Key)
                    End If
                    Me.SituationsSet.Add(lWeatherSetSituation.Key, lWeatherSetSituation.Value)
                    CommonConfiguration.LogInformation("Weather situation " & lWeatherSetSituation.Value.Situation.Station.Code & " is set at distance: " & GeographicalSupporter.GetDistance(pLocation, lWeatherSetSituation.Value.Situation.Station).ToString("N1") & " and course: " & GeographicalSupporter.GetCourse(pLocation, lWeatherSetSituation.Value.Situation.Station).ToString("N1") & ".", "EspWeatherEngine.SetWeather")
                Next
            End SyncLock

            CommonConfiguration.LogInformation("Set weather situations.", "EspWeatherEngine.SetWeather")
        End Sub

        ''' <summary>
        ''' Sets the smoothed visibility layers.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetSmoothedVisibilityLayers(pLocation As Location)
            Dim lCurrentSetWeather As Integer = 0
            Dim lCurrentSetSituations As New Dictionary(Of String, SetSituationInfo)
            Dim lWeatherSituationCodes As New List(Of String)
            Dim lWeatherSituations As New List(Of WeatherStation)
            Dim lSituationProcessMessage As New StringBuilder

            CommonConfiguration.LogInformation("Setting smoothed visibility layers.", "EspWeatherEngine.SetSmoothedVisibilityLayers")

            SyncLock Me.SituationsSet
                ' Create a local copy to avoid locking and changing the collection.
                For Each lSetSituation As KeyValuePair(Of String, SetSituationInfo) In Me.SituationsSet
                    lCurrentSetSituations.Add(lSetSituation.Key, lSetSituation.Value)
                Next
            End SyncLock

            ' A False result from MustRestoreWeatherSituation means the read-back had an empty
            ' part or a wrong cloud count. Only those stations are re-sent; stations whose
            ' read-back matches are skipped.
            For Each lWeatherSituation As SetSituationInfo In lCurrentSetSituations.Values
                If Me.MustRestoreWeatherSituation(lWeatherSituation.Situation, lWeatherSituation.CloudLayerCount) = False Then
                    lWeatherSituationCodes.Add(Me.GetExtendedMetarString(lWeatherSituation.Situation))
                    lWeatherSituations.Add(lWeatherSituation.Situation.Station)
                End If
            Next

            ' One extra wait follows the last send, even when it ended on a batch boundary. For
            ' example, 10 sends with batch 5 sleep three times.
            If lWeatherSituationCodes.Count > 0 Then

                For Each lWeatherSituation As String In lWeatherSituationCodes
                    Me.espConnector.SetWeather(lWeatherSituation)
                    lCurrentSetWeather += 1
                    If lCurrentSetWeather Mod EspEngineConfiguration.StationOperationBatchSize = 0 Then
                        Threading.Thread.Sleep(EspEngineConfiguration.StationOperationWaitTime)
                    End If
                Next

                Threading.Thread.Sleep(EspEngineConfiguration.StationOperationWaitTime)

                For Each lWeatherStation As WeatherStation In lWeatherSituations
                    CommonConfiguration.LogInformation("" & lWeatherStation.Code & "" & GeographicalSupporter.GetDistance(pLocation, lWeatherStation).ToString("N1") & "" & GeographicalSupporter.GetCourse(pLocation, lWeatherStation).ToString("N1") & "", "EspWeatherEngine.SetSmoothedVisibilityLayers")
                Next

            End If

            CommonConfiguration.LogInformation("Setting smoothed visibility layers completed.", "EspWeatherEngine.SetSmoothedVisibilityLayers")

        End Sub

        ''' <summary>
        ''' Checks whether the weather of a situation in the simulator still has the expected cloud layers.
        ''' </summary>
        ''' <param name="pWeatherSituation">The situation to check.</param>
        ''' <param name="pCloudLayerCount">The cloud number the situation must have.</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function MustRestoreWeatherSituation(pWeatherSituation As WeatherSituation, pCloudLayerCount As Byte) As Boolean

            Dim lMetar() As String
            Dim lCloudLayerCount As Integer = 0
            Dim lDataSetCount As Integer = 1 ' Starts at field Nr1

            ' GetWeather returns the station's weather as parts. Each part is counted separately
            ' and compared with the number that GetCloudLayerCount stored when the situation was
            ' sent. An empty array gives True.
            lMetar = Me.espConnector.GetWeather(pWeatherSituation.Station.EspCode)

            For Each lPartCode As String In lMetar

                ' An empty part ends the check with False, the same result as a mismatch, so the
                ' caller re-sends the station.
                If lPartCode.Length = 0 Then
                    Return False
                End If

                lCloudLayerCount = GetExtendedMetarCloudLayerCount(lPartCode)
                If lCloudLayerCount <> pCloudLayerCount Then
                    CommonConfiguration.LogInformation("Weather situation " & pWeatherSituation.Station.Code & " is invalid because it has " & lCloudLayerCount.ToString & " cloud layers and not " & pCloudLayerCount.ToString & " cloud layers as expected. This may occur if the number of layers is too big and the Espconnector won't read properly the clouds after the overload limit. The error begins at cloud group number of " & lDataSetCount.ToString & ".", "EspWeatherEngine.TestWeather")
                    Return False
                End If

                ' The parts are numbered from 1 so the log names the first part that does not
                ' match.
                lDataSetCount += 1

            Next

            Return True

        End Function

        ''' <summary>
        ''' Waits depending on the number of performed operations.
        ''' </summary>
        ''' <param name="pOperationCount">The number of performed operations.</param>
        ''' <remarks></remarks>
        Private Sub WaitForSimulator(pOperationCount As Integer)
            ' Example: 30 operations wait 5000 ms, 11 wait 2000 ms, 10 wait 1000 ms and 0 do not
            ' wait. Any other count up to 10, negatives included, waits 1000 ms.
            If pOperationCount > 50 Then
                Threading.Thread.Sleep(10000)
            ElseIf pOperationCount > 25 Then
                Threading.Thread.Sleep(5000)
            ElseIf pOperationCount > 10 Then
                Threading.Thread.Sleep(2000)
            ElseIf pOperationCount <> 0 Then
                Threading.Thread.Sleep(1000)
            End If
        End Sub

        ''' <summary>
        ''' Gets the Metar string with extended cloud layers (up to 16), taking in consideration the smoothed layers.
        ''' </summary>
        ''' <param name="pSituation">The situation for which the string is created.</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Function GetExtendedMetarString(pSituation As WeatherSituation) As String

            Dim lMetar As String = ""
            Dim lGroundVisibility As Integer = 0

            ' Computed once and reused for the ground layer boundary, the replaced or appended low
            ' layer and the precipitation check. A generated layer is therefore the same instance
            ' in all three places, which the reference comparisons here require.
            Dim lSituationVisibilityList As LowVisibilityCloudLayerInfo = Me.GetLowVisibilityCloudLayer(pSituation)

            Dim lVisibilityLayerIndex As Integer = 0
            Dim lLastLayerBoundary As Integer = 0

            ' Depth of each stacked smoothed layer, taken from the inversion setting or the normal
            ' setting.
            Dim lSmoothLayerDepth As Short = Me.GetSmoothLayerDepth(pSituation)
            Dim lCloudLayers As New List(Of VisibilityLayer)
            Dim lCloudLayersWithVisibility As New List(Of VisibilityLayer)
            Dim lTurbulence As String = ""
            Dim lAllCloudLayers As New List(Of CloudLayer)
            Dim lSortedCloudLayers As IEnumerable(Of CloudLayer) = Nothing
            Dim lVisibilityChanges As New Dictionary(Of Integer, Integer)
            Dim lVisibilityLayerStartBase As Integer = 0
            Dim lIsVisibilityLayerStarted As Boolean = False
            Dim lVisibilityLayersCount As Integer = 0
            Dim lMustAdaptVisibilityLayers As Boolean = False
            Dim lIsVisibilityLayerReplaced As Boolean = False
            Dim lRandom As New Random()
            Dim lIsPrecipitationAdded As Boolean = False
            Dim lLastCloudLayer As CloudLayer = Nothing

            ' Fields are appended in a fixed order: station, wind and turbulence, upper winds,
            ' visibility groups, cloud groups, temperature and dew point, upper temperatures,
            ' pressure. TrimEnd drops trailing spaces from the station code before the comma.
            lMetar = pSituation.Station.EspCode.TrimEnd() & ","

            ' Add wind.
            lMetar &= Space(1)
            ' Example: 270 degrees at 15 with gusts of 25 gives a space, 270015G025, then a comma
            ' in SmoothLayers mode or E and a comma otherwise.
            lMetar &= pSituation.WindDirection.ToString("D3")
            lMetar &= pSituation.WindSpeed.ToString("000")

            ' Add gust.
            If pSituation.WindHasGusts = True Then
                lMetar &= "G" & pSituation.WindGustSpeed.ToString("000")
            End If

            ' Add wind kt or mps
            If EspEngineConfiguration.WeatherMode = "SmoothLayers" Then
                lMetar &= ","
            Else
                lMetar &= "E,"
            End If

            ' Add turbulence.
            Select Case pSituation.WindTurbulenceStrength
                ' Surface turbulence letter. A strength that matches no case adds nothing.
                Case Phenomena.PhenomenonStrength.None
                    lMetar &= "N" ' No turb
                Case Phenomena.PhenomenonStrength.Light
                    lMetar &= "L" ' Light turb
                Case Phenomena.PhenomenonStrength.Moderate
                    lMetar &= "M" ' Moderate turb
                Case Phenomena.PhenomenonStrength.Severe
                    lMetar &= "H" ' Heavy turb
                Case Phenomena.PhenomenonStrength.Extreme
                    lMetar &= "X" ' Extreme turb
            End Select

            ' Add high-atmosphere winds, if any.
            If EspEngineConfiguration.TransferHighAltitudeWindsAndTemperatures AndAlso pSituation.WindTemperatureLayers.Count > 0 Then

                For Each lWindTemperatureLayer As WindTemperatureLayer In pSituation.WindTemperatureLayers
                    ' Only upper layers above the station elevation plus 300, multiplied by
                    ' FeetByMeters, are written. Their F value is the altitude divided back by
                    ' FeetByMeters minus the elevation, which is the height above the station.
                    If lWindTemperatureLayer.Altitude > (pSituation.Station.Elevation + 300) * GeographicalSupporter.FeetByMeters Then
                        ' In SmoothLayers mode each upper group also carries the direction and an
                        ' unpadded speed before the F height. Other modes write only the height
                        ' and the turbulence letter.
                        If EspEngineConfiguration.WeatherMode = "SmoothLayers" Then
                            lMetar &= Space(1) & lWindTemperatureLayer.WindDirection.ToString("D3")
                            lMetar &= lWindTemperatureLayer.WindSpeed.ToString
                            lMetar &= ",F" & Convert.ToInt32(lWindTemperatureLayer.Altitude / GeographicalSupporter.FeetByMeters - pSituation.Station.Elevation)
                        Else
                            lMetar &= ",F" & Convert.ToInt32(lWindTemperatureLayer.Altitude / GeographicalSupporter.FeetByMeters - pSituation.Station.Elevation)
                        End If
                        ' Without upper turbulence transfer, every upper group ends in N.
                        If EspEngineConfiguration.TransferHighAltitudeTurbulence Then
                            ' Add turbulence.
                            Select Case lWindTemperatureLayer.TurbulenceStrength
                                Case Phenomena.PhenomenonStrength.None
                                    lMetar &= "N" ' No turb
                                Case Phenomena.PhenomenonStrength.Light
                                    lMetar &= "L" ' Light turb
                                Case Phenomena.PhenomenonStrength.Moderate
                                    lMetar &= "M" ' Moderate turb
                                Case Phenomena.PhenomenonStrength.Severe
                                    lMetar &= "H" ' Heavy turb
                                Case Phenomena.PhenomenonStrength.Extreme
                                    lMetar &= "X" ' Extreme turb
                            End Select
                        Else
                            lMetar &= "N"
                        End If
                    End If
                Next
            End If

            ' Check if a cloud layer is split into two layers.
            For Each lCloudLayer In pSituation.CloudLayers
                ' An existing stratus layer chosen as the low visibility layer is written as an
                ' overcast stratus copy at the same base, keeping its turbulence and icing. A
                ' generated low layer is appended after the loop instead.
                If lSituationVisibilityList.HasLowVisibilityCloudLayer AndAlso lSituationVisibilityList.IsGeneratedLowVisibilityCloudLayer = False AndAlso lCloudLayer Is lSituationVisibilityList.LowVisibilityCloudLayer Then
                    lAllCloudLayers.Add(New CloudLayer(Phenomena.CloudType.Stratus, Phenomena.CloudCoverage.Overcast, 8, lCloudLayer.CloudBase, lCloudLayer.TurbulenceStrength, lCloudLayer.IcingStrength))
                Else
                    lAllCloudLayers.Add(lCloudLayer)
                End If
            Next

            If lSituationVisibilityList.IsGeneratedLowVisibilityCloudLayer Then
                lAllCloudLayers.Add(lSituationVisibilityList.LowVisibilityCloudLayer)
            End If

            ' Improving overcast layers are appended, then everything is sorted by base. The
            ' cloud-break scan and the cloud groups both use this sorted order.
            lAllCloudLayers.AddRange(Me.GetImprovingOvercastLayers(pSituation))

            ' Sort cloud layers by base.
            lSortedCloudLayers = From qLayer In lAllCloudLayers Select qLayer Order By qLayer.CloudBase

            ' Add lower layer to handle ground weather.
            lGroundVisibility = Me.GetVisibilityLayerNumber(pSituation.Visibility)
            ' The ground layer runs from -500 up to the low visibility center divided by
            ' FeetByMeters and carries the step nearest the surface visibility. Example: if the
            ' center converts to 1000, the layer is -500 to 1000 with depth 1500, and the next
            ' layer starts at 1001. Stacking continues with the next step up.
            lVisibilityLayerIndex = Me.GetVisibilityLayerNearestIndex(pSituation.Visibility)
            lLastLayerBoundary = Convert.ToInt32(lSituationVisibilityList.VisibilityLayerCenter / GeographicalSupporter.FeetByMeters + 500)
            lCloudLayers.Add(New VisibilityLayer(-500, lLastLayerBoundary, lGroundVisibility, Me.visibilityLayers.Item(lGroundVisibility)))

            lVisibilityLayerIndex += 1
            lLastLayerBoundary = -500 + lLastLayerBoundary + 1

            ' Smoothed layers are stacked only when the option is on and the simulator key is none
            ' of those listed, one layer per remaining step. Example with depth 200 from 1001:
            ' 1001 to 1201, then 1202 to 1402, and so on up to the last step.
            If EspEngineConfiguration.CreateSmoothVisibilityLayers AndAlso SimulatorKey <> "P3D1" AndAlso SimulatorKey <> "FS2011" AndAlso SimulatorKey <> "P3DV2" AndAlso SimulatorKey <> "P3DV2.1" AndAlso SimulatorKey <> "P3DV2.2" AndAlso SimulatorKey <> "P3D1SP2" AndAlso SimulatorKey <> "P3D1SP2.1" AndAlso SimulatorKey <> "P3DV2.4" AndAlso SimulatorKey <> "P3DV3" AndAlso SimulatorKey <> "P3DV3.1" AndAlso SimulatorKey <> "P3DV3.2" AndAlso SimulatorKey <> "P3DV3.4" AndAlso SimulatorKey <> "P3DV4.0" AndAlso SimulatorKey <> "P3DV7.1" AndAlso SimulatorKey <> "P3DV4.2" AndAlso SimulatorKey <> "MSFTSIM" AndAlso SimulatorKey <> "P3DV4" AndAlso SimulatorKey <> "P3DV4.3" AndAlso SimulatorKey <> "P3DV4.4" AndAlso SimulatorKey <> "P3DV4.2.1" AndAlso SimulatorKey <> "P3DV5.0" Then

                Do While lVisibilityLayerIndex <= Me.visibilityLayers.Count - 1

                    lCloudLayers.Add(New VisibilityLayer(lLastLayerBoundary, lSmoothLayerDepth, Me.visibilityLayers.Keys(lVisibilityLayerIndex), Me.visibilityLayers.Item(Me.visibilityLayers.Keys(lVisibilityLayerIndex))))
                    lLastLayerBoundary += (lSmoothLayerDepth + 1)

                    lVisibilityLayerIndex += 1

                Loop

            End If

            ' The same key test applies here. Layers 6000 deep carrying the last step's visibility
            ' are added until the next boundary reaches 14000. Example from 4000: 4000 to 10000,
            ' then 10001 to 16001, and the boundary ends at 16002.
            If EspEngineConfiguration.LimitMaximumVisibility AndAlso SimulatorKey <> "P3D1" AndAlso SimulatorKey <> "FS2011" AndAlso SimulatorKey <> "P3DV2" AndAlso SimulatorKey <> "P3DV2.1" AndAlso SimulatorKey <> "P3DV2.2" AndAlso SimulatorKey <> "P3D1SP2" AndAlso SimulatorKey <> "P3D1SP2.1" AndAlso SimulatorKey <> "P3DV2.4" AndAlso SimulatorKey <> "P3DV3" AndAlso SimulatorKey <> "P3DV3.1" AndAlso SimulatorKey <> "P3DV3.2" AndAlso SimulatorKey <> "P3DV3.4" AndAlso SimulatorKey <> "P3DV4.0" AndAlso SimulatorKey <> "P3DV7.1" AndAlso SimulatorKey <> "P3DV4.2" AndAlso SimulatorKey <> "MSFTSIM" AndAlso SimulatorKey <> "P3DV4" AndAlso SimulatorKey <> "P3DV4.3" AndAlso SimulatorKey <> "P3DV4.4" AndAlso SimulatorKey <> "P3DV4.2.1" AndAlso SimulatorKey <> "P3DV5.0" Then
                ' Add visibility layers over 14000.

                Do While lLastLayerBoundary < 14000
                    ' Max visibility.
                    lCloudLayers.Add(New VisibilityLayer(lLastLayerBoundary, 6000, Me.visibilityLayers.Last.Key, Me.visibilityLayers.Last.Value))
                    lLastLayerBoundary += 6001
                Loop

            End If

            ' Finds runs of overcast stratus layers whose bases lie close together. Example:
            ' overcast stratus at 1000 and 1500 followed by broken cumulus at 5000. A run starts
            ' at 1050; 1500 is within 1000 of it, so the count becomes 2. The cumulus closes the
            ' run, and the range from 1050 to 2300, each divided by FeetByMeters, is recorded.
            If EspEngineConfiguration.ImproveOvercastLayers Then
                ' Get cloud breaks.

                For Each lCloudLayer As CloudLayer In lSortedCloudLayers
                    If lIsVisibilityLayerStarted Then
                        ' Cloud layers present in visibility layers completed from here.

                        If lCloudLayer.CloudCoverage = Phenomena.CloudCoverage.Overcast AndAlso lCloudLayer.CloudType = Phenomena.CloudType.Stratus Then
                            ' A following overcast stratus within 1000 of the run's start base
                            ' extends the run. A farther one starts a new run in place of the
                            ' current one.
                            If lCloudLayer.CloudBase - lVisibilityLayerStartBase <= 1000 Then
                                ' Continue.
                                lVisibilityLayersCount += 1
                            Else
                                lIsVisibilityLayerStarted = True
                                lVisibilityLayerStartBase = lCloudLayer.CloudBase + 50
                                lVisibilityLayersCount = 1
                            End If
                        Else
                            ' A run is recorded only if it has at least two layers. It ends 800
                            ' above the last layer in the run. Dictionary.Add throws if two runs
                            ' produce the same start key.
                            If lVisibilityLayersCount > 1 Then
                                lVisibilityChanges.Add(lVisibilityLayerStartBase / GeographicalSupporter.FeetByMeters, (lLastCloudLayer.CloudBase + 800) / GeographicalSupporter.FeetByMeters)
                            End If
                            lIsVisibilityLayerStarted = False
                        End If
                    ElseIf lCloudLayer.CloudCoverage = Phenomena.CloudCoverage.Overcast AndAlso lCloudLayer.CloudType = Phenomena.CloudType.Stratus Then
                        ' No visibility layer, start one if appropriate.
                        lIsVisibilityLayerStarted = True
                        lVisibilityLayerStartBase = lCloudLayer.CloudBase + 50
                        lVisibilityLayersCount = 1
                    End If
                    lLastCloudLayer = lCloudLayer
                Next

                ' A run still open at the top is closed against the highest sorted layer.
                If lIsVisibilityLayerStarted AndAlso lVisibilityLayersCount > 1 Then
                    lVisibilityChanges.Add(lVisibilityLayerStartBase / GeographicalSupporter.FeetByMeters, (lSortedCloudLayers.Last.CloudBase + 800) / GeographicalSupporter.FeetByMeters)
                End If

                If lVisibilityChanges.Count > 0 Then

                    ' Adapt smoothed visibility layers.

                    Do

                        lMustAdaptVisibilityLayers = False

                        lCloudLayersWithVisibility.Clear()

                        For Each lCloudLayer As VisibilityLayer In lCloudLayers

                            lIsVisibilityLayerReplaced = False

                            For Each lVisibilityChange As KeyValuePair(Of Integer, Integer) In lVisibilityChanges

                                If lVisibilityChange.Key > lCloudLayer.LowerBoundary OrElse lVisibilityChange.Value > lCloudLayer.LowerBoundary Then
                                    If lVisibilityChange.Key < lCloudLayer.UpperBoundary OrElse lVisibilityChange.Value < lCloudLayer.UpperBoundary Then

                                        ' Each visibility layer that overlaps a range is dropped
                                        ' or trimmed to the parts outside the range. Example:
                                        ' layer 1001 to 1201 and range 1100 to 1500 keep 1001 to
                                        ' 1100; range 900 to 1100 keeps 1100 to 1201; range 1050
                                        ' to 1150 keeps 1001 to 1050 and 1150 to 1201; range 900
                                        ' to 1300 drops the layer.
                                        If lVisibilityChange.Key <= lCloudLayer.LowerBoundary AndAlso lVisibilityChange.Value >= lCloudLayer.UpperBoundary Then
                                            ' Remove visibility layer completely.
                                            lMustAdaptVisibilityLayers = True
                                            lIsVisibilityLayerReplaced = True

                                        ElseIf lVisibilityChange.Key <= lCloudLayer.LowerBoundary AndAlso lVisibilityChange.Value > lCloudLayer.LowerBoundary AndAlso lVisibilityChange.Value < lCloudLayer.UpperBoundary Then
                                            ' Remove lower end of layer.

                                            lCloudLayersWithVisibility.Add(New VisibilityLayer(lVisibilityChange.Value, lCloudLayer.UpperBoundary - lVisibilityChange.Value, lCloudLayer.VisibilityValue, lCloudLayer.MetarVisibility))
                                            lMustAdaptVisibilityLayers = True
                                            lIsVisibilityLayerReplaced = True

                                        ElseIf lVisibilityChange.Key > lCloudLayer.LowerBoundary AndAlso lVisibilityChange.Key < lCloudLayer.UpperBoundary AndAlso lVisibilityChange.Value > lCloudLayer.UpperBoundary Then
                                            ' Remove upper end of layer.

                                            lCloudLayersWithVisibility.Add(New VisibilityLayer(lCloudLayer.LowerBoundary, lVisibilityChange.Key - lCloudLayer.LowerBoundary, lCloudLayer.VisibilityValue, lCloudLayer.MetarVisibility))
                                            lMustAdaptVisibilityLayers = True
                                            lIsVisibilityLayerReplaced = True

                                        ElseIf lVisibilityChange.Key > lCloudLayer.LowerBoundary AndAlso lVisibilityChange.Key < lCloudLayer.UpperBoundary AndAlso lVisibilityChange.Value > lCloudLayer.LowerBoundary AndAlso lVisibilityChange.Value < lCloudLayer.UpperBoundary Then
                                            ' Two fragments.

                                            lCloudLayersWithVisibility.Add(New VisibilityLayer(lCloudLayer.LowerBoundary, lVisibilityChange.Key - lCloudLayer.LowerBoundary, lCloudLayer.VisibilityValue, lCloudLayer.MetarVisibility))
                                            lCloudLayersWithVisibility.Add(New VisibilityLayer(lVisibilityChange.Value, lCloudLayer.UpperBoundary - lVisibilityChange.Value, lCloudLayer.VisibilityValue, lCloudLayer.MetarVisibility))
                                            lMustAdaptVisibilityLayers = True
                                            lIsVisibilityLayerReplaced = True

                                        End If
                                    End If
                                End If

                            Next

                            ' A layer that no range touches is carried over unchanged. A boundary
                            ' that only touches a range counts as outside it.
                            If lIsVisibilityLayerReplaced = False Then
                                lCloudLayersWithVisibility.Add(lCloudLayer)
                            End If

                        Next

                        ' The loop repeats while any layer was trimmed. Trimmed fragments end
                        ' exactly on a range boundary, so the next pass keeps them as they are and
                        ' the loop ends.
                        lCloudLayers.Clear()
                        lCloudLayers.AddRange(lCloudLayersWithVisibility)

                    Loop While lMustAdaptVisibilityLayers

                    ' Each range is then filled with one layer of visibility 2800 and text N02800.
                    For Each lVisibilityChange As KeyValuePair(Of Integer, Integer) In lVisibilityChanges
                        ' Add visiblity layers.

                        lCloudLayers.Add(New VisibilityLayer(lVisibilityChange.Key, lVisibilityChange.Value - lVisibilityChange.Key, 2800, "N02800"))
                    Next

                End If

            End If


            ' Add METAR visibilities.
            For Each lCloudLayer As VisibilityLayer In From qLayer In lCloudLayers Select qLayer Order By qLayer.LowerBoundary

                ' Layers are written in order of lower boundary. Layers 50 deep or less are
                ' skipped; for example, a fragment from 1001 to 1040 is dropped.
                If lCloudLayer.Depth > 50 Then
                    lMetar &= Space(1) & lCloudLayer.GetStringRepresentation
                End If

            Next

            For Each lCloudLayer As CloudLayer In lSortedCloudLayers
                ' Check turbulence and add decoration.
                Select Case lCloudLayer.TurbulenceStrength
                    ' Layer turbulence letter, where no turbulence is G, unlike the N used for
                    ' surface wind. When the strength matches no case, lTurbulence keeps the
                    ' letter from the previous layer.
                    Case Phenomena.PhenomenonStrength.None
                        lTurbulence = "G"
                    Case Phenomena.PhenomenonStrength.Light
                        lTurbulence = "L"
                    Case Phenomena.PhenomenonStrength.Moderate
                        lTurbulence = "M"
                    Case Phenomena.PhenomenonStrength.Severe
                        lTurbulence = "H"
                    Case Phenomena.PhenomenonStrength.Extreme
                        lTurbulence = "X"
                End Select

                lMetar &= Space(1)

                Select Case lCloudLayer.CloudCoverage

                    Case Phenomena.CloudCoverage.Few
                        ' Short.MinValue marks a layer without detailed coverage, which falls back
                        ' to the coverage letter. Overcast always writes O.
                        If lCloudLayer.DetailedCloudCoverage <> Short.MinValue Then
                            lMetar &= lCloudLayer.DetailedCloudCoverage.ToString
                        Else
                            lMetar &= "F"
                        End If

                    Case Phenomena.CloudCoverage.Scattered
                        If lCloudLayer.DetailedCloudCoverage <> Short.MinValue Then
                            lMetar &= lCloudLayer.DetailedCloudCoverage.ToString
                        Else
                            lMetar &= "H"
                        End If

                    Case Phenomena.CloudCoverage.Broken
                        If lCloudLayer.DetailedCloudCoverage <> Short.MinValue Then
                            lMetar &= lCloudLayer.DetailedCloudCoverage.ToString
                        Else
                            lMetar &= "B"
                        End If

                    Case Phenomena.CloudCoverage.Overcast
                        lMetar &= "O"

                End Select

                ' Add cloud type.
                lMetar &= Me.GetMetarCloudType(lCloudLayer.CloudType)

                ' Add cloud base.
                lMetar &= (lCloudLayer.CloudBase / 100) _
                    .ToString("000")

                ' Add turbulence tag.
                lMetar &= "," & Me.GetMetarCloudType(lCloudLayer.CloudType)
                ' The base written above is divided by 100 as a Double and formatted with three
                ' digits; for example, 4560 gives 046. After the comma the cloud type code is
                ' repeated, followed by S.
                If lCloudLayer.CloudType = Phenomena.CloudType.CumulusTowering Then
                    lMetar &= "S"
                Else
                    lMetar &= "S"
                End If

                ' Add turbulence.
                lMetar &= lTurbulence

                ' Only one group carries the precipitation code: the first sorted layer that
                ' passes the test. A layer that fails while nothing has been added yet writes no
                ' precipitation character, and the next layer is tried.
                If lIsPrecipitationAdded = False Then
                    If lAllCloudLayers.Count = 1 OrElse lAllCloudLayers.Count <= 1 OrElse lSituationVisibilityList.IsGeneratedLowVisibilityCloudLayer = False OrElse lCloudLayer IsNot lSituationVisibilityList.LowVisibilityCloudLayer Then
                        ' Example: moderate rain gives RW and light snow gives S. A strength or
                        ' precipitation type that matches no case adds nothing before the 00.
                        Select Case pSituation.PrecipitationType ' 0 = None, 1 = Rain, 2 = Snow
                            Case Phenomena.PrecipitationType.Snow
                                Select Case pSituation.PrecipitationStrength
                                    Case Phenomena.PhenomenonStrength.Light ' 1 = Light, 2 = Moderate, 3 = Heavy
                                        lMetar &= "S" ' Snow
                                    Case Phenomena.PhenomenonStrength.Moderate
                                        lMetar &= "SW"
                                    Case Phenomena.PhenomenonStrength.Severe ' Snow storm.
                                        lMetar &= "S"
                                End Select
                            Case Phenomena.PrecipitationType.Rain
                                Select Case pSituation.PrecipitationStrength
                                    Case Phenomena.PhenomenonStrength.Light ' 1 = Light, 2 = Moderate, 3 = Heavy
                                        lMetar &= "R" ' Rain
                                    Case Phenomena.PhenomenonStrength.Moderate
                                        lMetar &= "RW"
                                    Case Phenomena.PhenomenonStrength.Severe ' Torrential rain.
                                        lMetar &= "R"
                                End Select
                            Case Phenomena.PrecipitationType.None
                                lMetar &= "0"
                        End Select
                        lIsPrecipitationAdded = True
                    End If
                Else
                    ' Every group after the one carrying precipitation writes 0.
                    lMetar &= "0"
                End If
                lMetar &= "00" ' Base end

                ' Icing letters are shifted against turbulence: no icing is G and light icing is
                ' N. A strength that matches no case adds nothing.
                Select Case lCloudLayer.IcingStrength
                    Case Phenomena.PhenomenonStrength.None
                        lMetar &= "G" ' None icing...
                    Case Phenomena.PhenomenonStrength.Light
                        lMetar &= "N" ' Light icing... 
                    Case Phenomena.PhenomenonStrength.Moderate
                        lMetar &= "L" ' Moderate icing...
                    Case Phenomena.PhenomenonStrength.Severe
                        lMetar &= "M" ' Heavy icing...
                    Case Phenomena.PhenomenonStrength.Extreme
                        lMetar &= "X" ' Extreme icing...
                End Select
            Next

            lMetar &= Space(1)

            ' Add temperature and dew point.
            If pSituation.Temperature < 0 Then
                lMetar &= "M"
            End If
            ' Example: temperature -5 and dew point 3 give M05,03 followed by a space.
            lMetar &= Math.Abs(pSituation.Temperature).ToString("D2") & ","
            If pSituation.DewPoint < 0 Then
                lMetar &= "M"
            End If
            lMetar &= Math.Abs(pSituation.DewPoint).ToString("D2") & Space(1)

            ' Add high-altitude temperature, if any.
            If EspEngineConfiguration.TransferHighAltitudeWindsAndTemperatures AndAlso pSituation.WindTemperatureLayers.Count > 0 Then

                For Each lWindTemperatureLayer As WindTemperatureLayer In pSituation.WindTemperatureLayers
                    ' Uses the same height filter and F height as the upper wind groups, so each
                    ' upper temperature group lines up with a wind group written earlier.
                    If lWindTemperatureLayer.Altitude > (pSituation.Station.Elevation + 300) * GeographicalSupporter.FeetByMeters Then
                        ' Add temperature.
                        If lWindTemperatureLayer.Temperature < 0 Then
                            lMetar &= "M"
                        End If
                        lMetar &= Math.Abs(lWindTemperatureLayer.Temperature).ToString("D2")
                        ' Add dew point.
                        lMetar &= ","
                        If lWindTemperatureLayer.Temperature < 0 Then
                            lMetar &= "M"
                        End If
                        lMetar &= Math.Abs(lWindTemperatureLayer.Temperature).ToString("D2")
                        lMetar &= ",F" & Convert.ToInt32(lWindTemperatureLayer.Altitude / GeographicalSupporter.FeetByMeters - pSituation.Station.Elevation) & Space(1)
                    End If
                Next

            End If

            ' Add air and sea level pressure.
            lMetar &= "A" & pSituation.Pressure.ToString("D4")

            ' Example: pressure 1013 ends the string with A1013. A string longer than 1000
            ' characters is only logged and is still returned.
            If lMetar.Length > 1000 Then
                CommonConfiguration.LogWarning("The generated Metar code is longer than maximum allowed and may not display properly: [" & lMetar & "].", Nothing, "GetExtendedMetarString")
            End If

            Return lMetar

        End Function

        ''' <summary>
        ''' Gets the cloud type in Metar code.
        ''' </summary>
        ''' <param name="pCloudType"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetMetarCloudType(pCloudType As Phenomena.CloudType) As String
            Dim lRandom As New Random()
            Select Case pCloudType
                Case Phenomena.CloudType.CumulusPowerfulFormation, Phenomena.CloudType.CumulusTowering
                    Return "TCU"
                Case Phenomena.CloudType.Stratus
                    ' Stratus becomes CUM with a chance that follows RealismValue, because Next
                    ' gives 0 to 100. With 100 it is always CUM, with 0 always NU, and with 30 the
                    ' values 0 to 29 give CUM.
                    If ClientConfiguration.RealismValue = 100 OrElse lRandom.Next(0, 101) < ClientConfiguration.RealismValue Then
                        Return "CUM"
                    Else
                        Return "NU"
                    End If
                Case Phenomena.CloudType.Cumulus
                    Return "NU"
                Case Phenomena.CloudType.Sky
                    Return "SKY"
                Case Else
                    Return "CUM"
            End Select

        End Function

        ''' <summary>
        ''' Gets the number of the cloud layer in a Metar string with extended cloud layers.
        ''' </summary>
        ''' <param name="pMetarReport">The Metar string.</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Function GetExtendedMetarCloudLayerCount(pMetarReport As String) As Integer

            Dim lCloudLayers As Integer = 0
            ' Lower-cased so the codes written by GetMetarCloudType match whatever their case.
            ' Every 4-character window is checked, so a report shorter than 4 characters returns
            ' 0. A window holds the space, the coverage and the first two letters of the code, so
            ' the codes are told apart by those two letters.
            Dim lMetar As String = pMetarReport.ToLower
            Dim lPart As String = ""
            Dim lCloudType As String

            ' Example: the group " BCUM040" yields the window " bcu", whose last two letters are
            ' cu, so it counts. A visibility group " N02800" yields " n02" and does not count.
            For lCount As Integer = 0 To lMetar.Length - 4
                lPart = lMetar.Substring(lCount, 4)
                If lPart.StartsWith(Space(1)) Then
                    lCloudType = lPart.Substring(2)
                    If lCloudType = "cu" OrElse lCloudType = "tc" OrElse lCloudType = "sk" OrElse lCloudType = "nu" Then
                        lCloudLayers += 1
                    End If
                End If
            Next

            Return lCloudLayers

        End Function

        ''' <summary>
        ''' Gets the visibility value of the visibility layer nearest to a visibility.
        ''' </summary>
        ''' <param name="pVisibility">The visibility which must be associated with the layer.</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetVisibilityLayerNumber(pVisibility As Integer) As Integer

            ' Returns the step value in meters rather than its position. For example, 1100 m gives
            ' 1200.
            Dim lVisibilityLayer As Integer = Me.GetVisibilityLayerNearestIndex(pVisibility)
            Return Me.visibilityLayers.Keys(lVisibilityLayer)

        End Function

        Private Function GetVisibilityLayerNearestIndex(pVisibility As Integer) As Integer

            Dim lLowerValue As Integer = 0
            Dim lUpperValue As Integer = 0
            Dim lCount As Integer = 0

            ' Visibilities at or below the first step give 0 and those at or above the last step
            ' give the last index. Between steps the nearer one wins and ties go to the lower:
            ' 1000 lies between 800 and 1200 at equal distance and gives the index of 800, while
            ' 1100 gives the index of 1200.
            If pVisibility <= Me.visibilityLayers.Keys(0) Then
                Return 0
            ElseIf pVisibility >= Me.visibilityLayers.Keys.Last Then
                Return Me.visibilityLayers.Keys.Count - 1
            Else

                lLowerValue = Me.visibilityLayers.Keys(0)
                For lCount = 1 To Me.visibilityLayers.Count - 1
                    lUpperValue = Me.visibilityLayers.Keys(lCount)
                    If pVisibility >= lLowerValue AndAlso pVisibility <= lUpperValue Then
                        ' The first layer is placed at the ground level, so the value 
                        ' corresponding to the index 0 of layer houses the weather 
                        ' conditions to the ground level.

                        If Math.Abs(lLowerValue - pVisibility) <= Math.Abs(lUpperValue - pVisibility) Then
                            Return lCount - 1
                        Else
                            Return lCount
                        End If
                    Else
                        lLowerValue = lUpperValue
                    End If
                Next

            End If

            ' Reached only when no adjacent pair of keys brackets the value.
            Return -1

        End Function

        Private Function GetSmoothLayerDepth(pWeatherSituation As WeatherSituation) As Short
            Dim lSmoothLayerDepth As Short
            ' The inversion depth and the normal depth both come from configuration. The chosen
            ' value sets the spacing of every stacked layer and the low layer offset.
            If pWeatherSituation.IsInversion Then
                lSmoothLayerDepth = EspEngineConfiguration.InversionSmoothedVisibilityLayerDepth
            Else
                lSmoothLayerDepth = EspEngineConfiguration.NormalSmoothedVisibilityLayerDepth
            End If
            Return lSmoothLayerDepth
        End Function

        Private Function GetLowVisibilityCloudLayer(pSituation As WeatherSituation) As LowVisibilityCloudLayerInfo

            ' The structure starts zeroed, so a center of 0 counts as not found. Nothing compared
            ' with an Integer in VB is 0.
            Dim lSituationVisibility As LowVisibilityCloudLayerInfo = Nothing
            Dim lSmoothLayerDepth As Short = Me.GetSmoothLayerDepth(pSituation)

            ' Center the visibility layer at the lowest cloud layer below the maximum height.
            For Each lCloudLayer As CloudLayer In pSituation.SortedCloudLayers
                ' The center goes at the base of the lowest sorted cloud layer at or below the
                ' maximum height multiplied by FeetByMeters.
                If lCloudLayer.CloudBase <= EspEngineConfiguration.MaximumLowestVisibilityLayerHeight * GeographicalSupporter.FeetByMeters Then
                    lSituationVisibility.VisibilityLayerCenter = lCloudLayer.CloudBase
                    Exit For
                End If
            Next

            If lSituationVisibility.VisibilityLayerCenter = Nothing Then
                ' Without such a cloud the center is 400 times the spread. A spread of 0 falls
                ' back to the smooth layer depth multiplied by FeetByMeters, and the result is
                ' capped at the maximum height.
                lSituationVisibility.VisibilityLayerCenter = 400 * pSituation.Spread
                If lSituationVisibility.VisibilityLayerCenter = Nothing Then
                    lSituationVisibility.VisibilityLayerCenter = Convert.ToInt32(lSmoothLayerDepth * GeographicalSupporter.FeetByMeters)
                End If
                If lSituationVisibility.VisibilityLayerCenter > GeographicalSupporter.FeetByMeters * EspEngineConfiguration.MaximumLowestVisibilityLayerHeight Then
                    lSituationVisibility.VisibilityLayerCenter = Convert.ToInt32(EspEngineConfiguration.MaximumLowestVisibilityLayerHeight * GeographicalSupporter.FeetByMeters)
                End If
            End If

            ' No low layer is made when the option is off or the surface visibility step is above
            ' the configured step. For example, a surface step of 3200 against a configured step
            ' of 1600 returns early.
            If EspEngineConfiguration.CreateLowVisibilityCloudLayer = False OrElse Me.GetVisibilityLayerNumber(pSituation.Visibility) > Me.GetVisibilityLayerNumber(EspEngineConfiguration.LowVisibilityCloudLayerVisibility) Then
                lSituationVisibility.HasLowVisibilityCloudLayer = False
                Return lSituationVisibility
            End If

            ' The low layer sits one smooth depth per step between the configured visibility index
            ' and the surface one, above the visibility center. Example: index 5 against surface
            ' index 2 with depth 200 places it 600 times FeetByMeters above the center.
            lSituationVisibility.LowVisibilityCloudLayerCenter = Convert.ToInt32((Me.GetVisibilityLayerNearestIndex(EspEngineConfiguration.LowVisibilityCloudLayerVisibility) - Me.GetVisibilityLayerNearestIndex(pSituation.Visibility)) * lSmoothLayerDepth * GeographicalSupporter.FeetByMeters + lSituationVisibility.VisibilityLayerCenter)

            For Each lCloudLayer As CloudLayer In pSituation.SortedCloudLayers
                ' A cloud within 400 of the computed center decides the result: stratus is used as
                ' the low layer, and any other type means no low layer.
                If lCloudLayer.CloudBase >= lSituationVisibility.LowVisibilityCloudLayerCenter - 400 AndAlso lCloudLayer.CloudBase <= lSituationVisibility.LowVisibilityCloudLayerCenter + 400 Then
                    If lCloudLayer.CloudType = Phenomena.CloudType.Stratus Then
                        lSituationVisibility.HasLowVisibilityCloudLayer = True
                        lSituationVisibility.IsGeneratedLowVisibilityCloudLayer = False
                        lSituationVisibility.LowVisibilityCloudLayer = lCloudLayer
                    Else
                        lSituationVisibility.HasLowVisibilityCloudLayer = False
                        lSituationVisibility.IsGeneratedLowVisibilityCloudLayer = False
                        lSituationVisibility.LowVisibilityCloudLayer = Nothing
                    End If
                    Return lSituationVisibility
                End If
            Next

            ' Reached only when no cloud lies within 400, so the generated layer is skipped
            ' exactly when a cloud sits more than 400 and at most 1000 above the center.
            If (From qLayer In pSituation.CloudLayers Select qLayer Where qLayer.CloudBase >= lSituationVisibility.LowVisibilityCloudLayerCenter AndAlso qLayer.CloudBase <= lSituationVisibility.LowVisibilityCloudLayerCenter + 1000).Count = 0 Then
                lSituationVisibility.HasLowVisibilityCloudLayer = True
                lSituationVisibility.IsGeneratedLowVisibilityCloudLayer = True
                lSituationVisibility.LowVisibilityCloudLayer = New CloudLayer(Phenomena.CloudType.Stratus, Phenomena.CloudCoverage.Overcast, lSituationVisibility.LowVisibilityCloudLayerCenter)
            Else
                lSituationVisibility.HasLowVisibilityCloudLayer = False
                lSituationVisibility.IsGeneratedLowVisibilityCloudLayer = False
                lSituationVisibility.LowVisibilityCloudLayer = Nothing
            End If

            Return lSituationVisibility

        End Function

        ''' <summary>
        ''' Gets Overcast ImprovingLayers.
        ''' </summary>
        ''' <param name="pSituation"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Function GetImprovingOvercastLayers(pSituation As WeatherSituation) As IEnumerable(Of CloudLayer)
            Dim lLowVisibilityCloudLayer As LowVisibilityCloudLayerInfo = Nothing
            Dim lCloudLayers As New List(Of CloudLayer)
            Dim lResultCloudLayers As New List(Of CloudLayer)
            Dim lLayerToAdd As CloudLayer = Nothing

            ' Each overcast stratus layer with no other layer above it within 2000 gets a clone
            ' raised by 1000. Example: overcast stratus at 3000 and broken cloud at 8000 add a
            ' layer at 4000; a layer at 4500 instead would add none.
            If EspEngineConfiguration.ImproveOvercastLayers Then

                For Each lSituationCloudLayer As CloudLayer In pSituation.CloudLayers
                    lCloudLayers.Add(lSituationCloudLayer)
                Next

                lLowVisibilityCloudLayer = Me.GetLowVisibilityCloudLayer(pSituation)

                If lLowVisibilityCloudLayer.IsGeneratedLowVisibilityCloudLayer Then
                    lCloudLayers.Add(lLowVisibilityCloudLayer.LowVisibilityCloudLayer)
                End If

                For Each lCloudLayer As CloudLayer In (From qLayer In lCloudLayers Select qLayer Where qLayer.CloudType = Phenomena.CloudType.Stratus AndAlso qLayer.CloudCoverage = Phenomena.CloudCoverage.Overcast)
                    ' The lowest layer created by visibility is skipped.
                    If lLowVisibilityCloudLayer.IsGeneratedLowVisibilityCloudLayer = False OrElse lCloudLayer IsNot lLowVisibilityCloudLayer.LowVisibilityCloudLayer Then
                        If (From qLayer In lCloudLayers Select qLayer Where qLayer.CloudBase > lCloudLayer.CloudBase AndAlso qLayer.CloudBase - lCloudLayer.CloudBase <= 2000).Count = 0 Then
                            lLayerToAdd = lCloudLayer.GetClone
                            lLayerToAdd.CloudBase += 1000
                            lResultCloudLayers.Add(lLayerToAdd)
                        End If
                    End If
                Next

            End If

            Return lResultCloudLayers
        End Function

        ''' <summary>
        ''' Gets the number of the cloud layers of the original METAR string, with the improved overcast layers.
        ''' </summary>
        ''' <param name="pSituation"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Function GetCloudLayerCount(pSituation As WeatherSituation) As Byte

            ' The expected count of cloud groups written by GetExtendedMetarString: situation
            ' layers, plus improving layers, plus one for a generated low layer. Example: 3
            ' layers, 1 improving and a generated layer give 5.
            Dim lCloudLayerCount As Byte = pSituation.CloudLayers.Count

            lCloudLayerCount += Me.GetImprovingOvercastLayers(pSituation).Count

            If Me.GetLowVisibilityCloudLayer(pSituation).IsGeneratedLowVisibilityCloudLayer Then
                lCloudLayerCount += 1
            End If

            Return lCloudLayerCount

        End Function

#End Region

#Region "Event management"

        Private Sub SimulatorClosed()
            ' Read by the Catch blocks of PerformOperation to suppress error reporting once the
            ' simulator has closed.
            Me.IsSimulatorClosed = True
        End Sub

        Private Sub MenuItemClicked(pMenuItemId As String)
            ' The id arrives as text and is compared with CStr of the enum value. Clicks on any
            ' other item are ignored.
            If pMenuItemId = CStr(MenuItems.RefreshWeather) Then
                Me.RefreshWeather()
            End If
        End Sub

#End Region

    End Class

End Namespace
