Imports CalviTor.RealWeather.Library.Common.Environment
Imports CalviTor.RealWeather.Library.Common.Data
Imports CalviTor.RealWeather.Library.Common.Data.Weather
Imports CalviTor.RealWeather.Library.Common.Supporters
Imports CalviTor.RealWeather.Library.Client.Connectors
Imports CalviTor.RealWeather.Library.Client.Environment


Namespace Engines
	''' <summary>
	''' Weather engine for Microsoft Flight Simulator 2004: applies stations near the aircraft,
	''' refreshes them on movement or long ground time, and runs optional wind and visibility
	''' threads.
	''' </summary>
	Public Class Fs9WeatherEngine
        Inherits FsuipcFsWeatherEngine

#Region " Nested Types "
		Protected Class ThreadType
			Inherits FsuipcFsWeatherEngine.ThreadType
			''' <summary>
			''' Thread id 20 keeps clear of the ids 0 and 10 this class uses for the main loop and
			''' wind control.
			''' </summary>
			Public Const VisibilityControlThread As Byte = 20
        End Class
#End Region

#Region " Fields "
        Private ReadOnly m_SetSituationInfoBuffer As New Dictionary(Of String, FsWeatherEngine.SetSituationInfo)

#End Region

#Region " Properties "
        Public Overrides ReadOnly Property SimulatorName() As String
            Get
                Return "Microsoft Flight Simulator 2004"
            End Get
        End Property

        Public Overrides ReadOnly Property EngineName() As String
            Get
                Return "MS Flight Simulator 2004 Weather Engine"
            End Get
        End Property

        Public Overrides ReadOnly Property EngineMode() As String
            Get
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' NearestSituation is assigned on every pass of the main loop.
        ''' </summary>
        Public Overrides ReadOnly Property ProvidesNearestSituation() As Boolean
            Get
                Return True
            End Get
        End Property
#End Region

#Region " Construction and Destruction "
        Public Sub New()
            ' Key passed to every FsuipcConnector.Open call in this class.
            SimulatorKey = "Fs9"
        End Sub
#End Region

#Region " Methods "
#Region " Engine Control "
        Protected Overrides Sub PerformOperation()
            Dim nearestCurrentSituationAtPosition As WeatherSituation = Nothing
            Dim intermediateCurrentSituations As IEnumerable(Of WeatherSituation) = Nothing
            Dim removeList As New List(Of String)
            Dim lastTransferAtPosition As Location = Nothing
            Dim transferAtPosition As Location = Nothing
            Dim transferDistance As Single = 0
            Dim startFlagToken As Guid = Guid.Empty
            Dim lastOnGround As Boolean = False
            Dim lastStampUpdate As Date = Now
            Dim onGroundActive As Boolean = False
            Dim onGroundTime As Integer = 0
            Dim onAirTime As Integer = -1
            Dim onGroundDuration As Integer = -1
            Dim setWeatherAfterOnGround As Boolean = False
            Dim reloadDistanceFactor As Byte = 0
            Dim simulationRate As Byte = 0

            Try
                '.nRegister Fs9 data logging thread
                CommonConfiguration.RegisterThread("Fs9")

                '.nInitialize connector
                FsuipcConnector = New FsuipcConnector(Fs9EngineConfiguration.UseNetworkBridge, Fs9EngineConfiguration.NetworkBridgeHost, Fs9EngineConfiguration.NetworkBridgePort, Fs9EngineConfiguration.SecondaryNetworkBridges, EngineConfiguration.NetworkBridgeTimeOut)

                ' When started with arguments the simulator may still be launching, so opening is
                ' retried every 2 seconds until AutostartTimeOut, then wrapped in a
                ' ConnectionException.
                If ClientConfiguration.Arguments.Count > 0 Then

                    '.nAutoConnect if needed
                    Do
                        Try
                            '.nOpen connection
                            FsuipcConnector.Open(SimulatorKey, FsuipcEngineConfiguration.ProcessTimeOut, False)

                            Exit Do
                        Catch ex As Exception
                            '.nCheck time
                            If Now > AutostartTimeOut Then Throw New FsConnector.ConnectionException(ex)

                            Threading.Thread.Sleep(2000)
                        End Try
                    Loop

                    '.nWait for simulator to start
                    Do
                        '.nGet Flight Sim On Ground Flag
                        startFlagToken = FsuipcConnector.ReadByte(13157)
                        ' Polls the byte at the offset until it reads 0, with the same timeout
                        ' rule as the connection retry.
                        FsuipcConnector.Process()

                        '.nIf connection established, exit loop.
                        If FsuipcConnector.GetByte(startFlagToken) = 0 Then Exit Do

                        '.nCheck time
                        If Now > AutostartTimeOut Then Throw New FsConnector.ConnectionException(Nothing)

                        Threading.Thread.Sleep(2000)
                    Loop
                Else
                    FsuipcConnector.Open(SimulatorKey, FsuipcEngineConfiguration.ProcessTimeOut, False)
                End If

                '.nSet proper change rate
                SetDynamicChangeRate(0)

                '.nSet clear weather
                SetClearWeather()

                '.nSet initial weather
                SetSituation(WeatherCollection.Situations(0)(0), Fs9EngineConfiguration.VisibilityControl, Fs9EngineConfiguration.TransferHighAltitudeWindsAndTemperatures, Fs9EngineConfiguration.TransferHighAltitudeTurbulence)

                '.nActivate weather
                ActivateWeatherChanges()

                '.nStart wind control, it runs even if not used, it exits if not used.
                AddThread(10, New Threading.Thread(AddressOf PerformFsuipcWindControl), False)
                '.nDisable when downloading historic data
                StartThread(10, Fs9EngineConfiguration.TransferHighAltitudeWindsAndTemperatures)

                '.nStart visibility control
                If Fs9EngineConfiguration.VisibilityControl = True Then
                    AddThread(ThreadType.VisibilityControlThread, New Threading.Thread(AddressOf PerformVisibilityControl), False)
                    StartThread(ThreadType.VisibilityControlThread)
                End If

                ' The first download cycle counts from the moment the engine is running.
                NextDownloadDate = Now.AddSeconds(EngineConfiguration.DownloadCycleLength)

                '.nMain engine loop
                Do
                    '.nSleep until next test
                    Threading.Thread.Sleep(Fs9EngineConfiguration.FsEngineLoopDelay * 1000)

                    '.nProcess the message queue to allow events to occur
                    Windows.Forms.Application.DoEvents()

                    '.nCheck for connector exceptions
                    If FsuipcConnector.LastException IsNot Nothing Then
                        ' Errors from other threads using the connector surface here and end the
                        ' engine through the catches below.
                        Throw FsuipcConnector.LastException
                    End If

                    '.nCheck if thread should be stopped
                    If IsThreadRequestedToStop(0) Then
                        ' Close failures are ignored so stopping always completes and notifies.
                        Try
                            '.nClose connection
                            FsuipcConnector.Close()
                        Catch ex As Exception
                        End Try

                        '.nNotify stopped thread
                        NotifyStoppedThread(0)

                        '.nNotify exit
                        CommonConfiguration.LogInformation(String.Format("{0} Stopped", EngineName), EngineName)
                        Exit Do
                    End If

                    '.nProcess new weather to simulator
                    SyncLock WeatherCollection
                        '.nGet lowest altitude on runway
                        transferAtPosition = GetAircraftPosition(onGroundActive, onGroundTime, simulationRate)

                        '.nCheck if simulator has been shutdown
                        If transferAtPosition Is Nothing Then
                            '.nNotify that the simulator has closed
                            IsSimulatorClosed = True

                            '.nExit engine, the sim is closed.
                            Return
                        End If

                        ' A complete reload takes twice RefreshStationDistance, as in
                        ' EspWeatherEngine; the simulation rate does not change it.
                        reloadDistanceFactor = 2

                        '.nCalculate move distance
                        If lastTransferAtPosition Is Nothing = False Then
                            transferDistance = GeographicalSupporter.GetDistance(transferAtPosition, lastTransferAtPosition)
                        End If

                        '.nget nearest current situation at position and limit weather stations to darkside and closest conditions
                        nearestCurrentSituationAtPosition = WeatherCollection.GetNearestCurrentSituation(transferAtPosition, NearestSituationDistance)

                        '.nCheck if a situation is being adjusted.
                        If SituationsSet.ContainsKey(nearestCurrentSituationAtPosition.Station.Code) Then
                            '.nUse the adjusted situation instead.
                            NearestSituation = SituationsSet(nearestCurrentSituationAtPosition.Station.Code).Situation
                        Else
                            '.nUse the most recent situation.
                            NearestSituation = nearestCurrentSituationAtPosition
                        End If

                        '.nCheck if current stations are not set, if station limit is exceeded or if on ground and limit exceed one hour
                        If IsInitialLoadingCompleted = False OrElse transferDistance >= (Fs9EngineConfiguration.RefreshStationDistance * reloadDistanceFactor) OrElse (OperationMode = EngineOperationMode.DynamicDownload AndAlso EngineConfiguration.UpdateWeatherOnGround AndAlso onGroundDuration >= 600000) Then
                            '.nAssume that no set situations need to be adjusted
                            setWeatherAfterOnGround = False

                            '.nNotify initial loading
                            If IsInitialLoadingCompleted = False Then
                                CommonConfiguration.LogInformation(String.Format("{0} - Loading initial set", EngineName), EngineName)
                            End If

                            '.nCheck if on Ground even with on ground setting true
                            If OperationMode = EngineOperationMode.DynamicDownload AndAlso EngineConfiguration.UpdateWeatherOnGround AndAlso onGroundDuration >= 600000 Then
                                CommonConfiguration.LogInformation(String.Format("{0} - Aircraft on ground for more than an hour, only Visibility will be updated", EngineName), EngineName)

                                '.nAdjust situations to avoid jumps in weather currently being applied
                                setWeatherAfterOnGround = AreSetSituationsCurrent()
                            End If

                            '.nCheck if too far from current station
                            If transferDistance >= (Fs9EngineConfiguration.RefreshStationDistance * reloadDistanceFactor) Then
                                CommonConfiguration.LogInformation(String.Format("{0} - Complete the set as too far from last situation", EngineName), EngineName)
                            End If

                            '.nCheck if it didn't adjust situations
                            If setWeatherAfterOnGround = False Then
                                '.nChange operation mode
                                IsInitialLoadingCompleted = False

                                '.nSet display text
                                DisplayText(CommonConfiguration.Localize("Download and Set", Nothing), 60)

                                '.nGet current situations near the new spot
                                intermediateCurrentSituations = WeatherCollection.GetNearestCurrentSituations(transferAtPosition, 0, Fs9EngineConfiguration.SetWeatherRadius)

                                CommonConfiguration.LogInformation(String.Format("{0} - Adjusting Situations", EngineName), EngineName)

                                '.nSet attributes for new situation
                                For Each intermediateCurrentSituation As WeatherSituation In intermediateCurrentSituations
' SetSituation is retried on the same situation until it returns True; there is no retry limit,
' and the WeatherCollection lock stays held meanwhile.
sendWeatherCode_1:
                                    '.nSet new situation attributes, this function may skip cycles to allow other changes to occur.
                                    If SetSituation(intermediateCurrentSituation, Fs9EngineConfiguration.VisibilityControl, Fs9EngineConfiguration.TransferHighAltitudeWindsAndTemperatures, Fs9EngineConfiguration.TransferHighAltitudeTurbulence) = False Then
                                        GoTo sendWeatherCode_1
                                    End If
                                Next

                                '.nActivate new weather situations
                                ActivateWeatherChanges()

                                '.nUpdate all sets.
                                SyncLock SituationsSet
                                    ' Each station is removed and re-added with a fresh
                                    ' SetSituationInfo, so the stored cloud layer count and date
                                    ' match what was just applied.
                                    For Each intermediateCurrentSituation As WeatherSituation In intermediateCurrentSituations
                                        '.nCheck if it should exist
                                        If SituationsSet.ContainsKey(intermediateCurrentSituation.Station.Code) = True Then
                                            '.nRemove existing set.
                                            SituationsSet.Remove(intermediateCurrentSituation.Station.Code)
                                        End If

                                        '.nAdd back set as situation may have adjusted
                                        SituationsSet.Add(intermediateCurrentSituation.Station.Code, New FsWeatherEngine.SetSituationInfo(intermediateCurrentSituation, CType(intermediateCurrentSituation.CloudLayers.Count, Byte), WeatherCollection.CollectionDate))

                                        '.nNotify
                                        CommonConfiguration.LogInformation("     Situation : " & intermediateCurrentSituation.Station.Code & " at " & GeographicalSupporter.GetDistance(transferAtPosition, intermediateCurrentSituation.Station).ToString("###0.0") & " / " & GeographicalSupporter.GetCourse(transferAtPosition, intermediateCurrentSituation.Station).ToString("###0.0") & " deg", EngineName)
                                    Next
                                End SyncLock

                                '.nNotify initial set completed
                                CommonConfiguration.LogInformation(String.Format("{0} - Completed Adjusting Situations", EngineName), EngineName)

                                '.nSet operation mode
                                IsInitialLoadingCompleted = True

                                If Fs9EngineConfiguration.ResetAi = True Then
                                    ResetAi()
                                End If

                                DisplayText(CommonConfiguration.Localize("Download and Set Complete", Nothing), 5)

                                '.nStore last date when download weather
                                lastTransferAtPosition = transferAtPosition
                            End If

                            '.nReset timing counters
                            onAirTime = 0
                            onGroundDuration = 0
                        Else
                            '.nCheck if distance limit is reached
                            If transferDistance >= Fs9EngineConfiguration.RefreshStationDistance Then
                                '.nAssume that no set situations need to be adjusted
                                setWeatherAfterOnGround = False

                                '.nCheck if on Ground even with on ground setting true
                                If OperationMode = EngineOperationMode.DynamicDownload AndAlso onAirTime >= 600000 Then
                                    '.nAdjust situations to avoid jumps in weather currently being applied
                                    setWeatherAfterOnGround = AreSetSituationsCurrent()
                                End If

                                '.nCheck if it didn't adjust situations
                                If setWeatherAfterOnGround = False Then
                                    CommonConfiguration.LogInformation(String.Format("{0} - Adjusting Situations", EngineName), EngineName)

                                    '.nGet current situations near the new spot
                                    intermediateCurrentSituations = New List(Of WeatherSituation)()
                                    With CType(intermediateCurrentSituations, List(Of WeatherSituation))
                                        For Each newWeatherSituation As WeatherSituation In WeatherCollection.GetNearestCurrentSituations(transferAtPosition, 0, Fs9EngineConfiguration.SetWeatherRadius)
                                            '.nCheck if the situation exists
                                            If SituationsSet.ContainsKey(newWeatherSituation.Station.Code) = True AndAlso GeographicalSupporter.GetDistance(transferAtPosition, newWeatherSituation) <= Fs9EngineConfiguration.LockWeatherRadius Then
                                                '.nAdd back current situation and apply current set attributes
                                                .Add(SituationsSet(newWeatherSituation.Station.Code).Situation)
                                            Else
                                                '.nAdd new situation
                                                .Add(newWeatherSituation)
                                            End If
                                        Next
                                    End With

                                    '.nSet attributes for new situation
                                    For Each intermediateCurrentSituation As WeatherSituation In intermediateCurrentSituations
' Same unlimited retry as the full reload path, also under the WeatherCollection lock.
sendWeatherCode_2:
                                        '.nSet new situation attributes, this function may skip cycles to allow other changes to occur.
                                        If SetSituation(intermediateCurrentSituation, Fs9EngineConfiguration.VisibilityControl, Fs9EngineConfiguration.TransferHighAltitudeWindsAndTemperatures, Fs9EngineConfiguration.TransferHighAltitudeTurbulence) = False Then
                                            GoTo sendWeatherCode_2
                                        End If
                                    Next

                                    '.nActivate new weather situations
                                    ActivateWeatherChanges()

                                    '.nUpdate all sets.
                                    SyncLock SituationsSet
                                        ' Existing entries are updated in place, so each station
                                        ' code keeps exactly one entry.
                                        For Each intermediateCurrentSituation As WeatherSituation In intermediateCurrentSituations
                                            '.nCheck if it should exist
                                            If SituationsSet.ContainsKey(intermediateCurrentSituation.Station.Code) = True Then
                                                '.nUpdate existing set.
                                                Dim weatherSituationSetInfo As FsWeatherEngine.SetSituationInfo = SituationsSet(intermediateCurrentSituation.Station.Code)
                                                weatherSituationSetInfo.Situation = intermediateCurrentSituation
                                                weatherSituationSetInfo.CloudLayerCount = CType(intermediateCurrentSituation.CloudLayers.Count, Byte)
                                                weatherSituationSetInfo.UtcDate = WeatherCollection.CollectionDate
                                            Else
                                                '.nAdd back set as situation may have adjusted
                                                SituationsSet.Add(intermediateCurrentSituation.Station.Code, New FsWeatherEngine.SetSituationInfo(intermediateCurrentSituation, CType(intermediateCurrentSituation.CloudLayers.Count, Byte), WeatherCollection.CollectionDate))
                                            End If

                                            '.nNotify
                                            CommonConfiguration.LogInformation("     Situation : " & intermediateCurrentSituation.Station.Code & " at " & GeographicalSupporter.GetDistance(transferAtPosition, intermediateCurrentSituation.Station).ToString("###0.0") & " / " & GeographicalSupporter.GetCourse(transferAtPosition, intermediateCurrentSituation.Station).ToString("###0.0") & " deg", EngineName)
                                        Next
                                    End SyncLock

                                    '.nClear removal items
                                    removeList.Clear()

                                    '.nUpdate all sets.
                                    For Each currentSituation As KeyValuePair(Of String, FsWeatherEngine.SetSituationInfo) In SituationsSet
                                        ' Stations that fell outside SetWeatherRadius after the
                                        ' move are dropped from the set.
                                        If GeographicalSupporter.GetDistance(currentSituation.Value.Situation, transferAtPosition) > Fs9EngineConfiguration.SetWeatherRadius Then
                                            removeList.Add(currentSituation.Key)
                                        End If
                                    Next
                                    SyncLock SituationsSet
                                        For Each newSituationCode As String In removeList
                                            SituationsSet.Remove(newSituationCode)
                                        Next
                                    End SyncLock

                                    '.nStore last date when download weather
                                    lastTransferAtPosition = transferAtPosition

                                    CommonConfiguration.LogInformation(String.Format("{0} - Completed Adjusting Situations", EngineName), EngineName)
                                End If

                                '.nReset timing counters
                                onAirTime = 0
                                onGroundDuration = 0
                            End If
                        End If

                        '.nGet onground status.
                        GetAircraftPosition(onGroundActive, onGroundTime, simulationRate)

                        '.nCheck if state changed
                        If lastOnGround <> onGroundActive Then
                            '.nReset timing counters
                            onAirTime = 0
                            onGroundDuration = 0
                        Else
                            If onGroundActive = True Then
                                onGroundDuration += Now.Subtract(lastStampUpdate).TotalMilliseconds

                                ' A positive onGroundTime clears the ground timer, so the ground
                                ' refresh only triggers after 600000 ms without it.
                                If onGroundTime > 0 Then
                                    onGroundDuration = 0
                                End If
                            Else
                                onAirTime += Now.Subtract(lastStampUpdate).TotalMilliseconds
                            End If
                        End If

                        '.nRemember last state
                        lastOnGround = onGroundActive
                        lastStampUpdate = Now
                    End SyncLock
                Loop
            Catch ex As FsConnector.ConnectionException
                CommonConfiguration.LogInformation(String.Format("{0} Connection Error", EngineName), EngineName)

                ' Connection failures are flagged separately from other engine errors, which keep
                ' their message in ExceptionMessage.
                HadSimulatorConnectionError = True

                '.nNotify stopped thread
                NotifyStoppedThread(0)
            Catch ex As Exception
                ' The nested Try makes sure NotifyStoppedThread(0) runs even if logging fails.
                Try
                    CommonConfiguration.LogError(String.Format("{0} Engine Error", EngineName), ex, EngineName)

                    '.nSave exception
                    ExceptionMessage = ex.Message

                    '.nNotify stopped thread
                    NotifyStoppedThread(0)
                Catch exx As Exception
                    '.nNotify stopped thread
                    NotifyStoppedThread(0)
                End Try
            End Try
        End Sub

        ''' <summary>
        ''' The connector stays locked for the whole sequence, about 5 seconds, so other threads
        ''' cannot use it meanwhile.
        ''' </summary>
        Private Sub ResetAi()
            CommonConfiguration.LogInformation(String.Format("{0} - Forcing Aircraft Reset", EngineName), EngineName)
            With FsuipcConnector
                .Lock()
                Try
                .WriteInteger(12564, 0)
                .WriteInteger(12560, 1009)
                .Process()

                ' The same writes are sent twice, one second apart.
                Threading.Thread.Sleep(1000)

                .WriteInteger(12564, 0)
                .WriteInteger(12560, 1009)
                .Process()

                Threading.Thread.Sleep(4000)
                Finally
                  .Unlock()
                End Try
            End With

            CommonConfiguration.LogInformation(String.Format("{0} - Completed Aircraft Reset", EngineName), EngineName)
        End Sub

        ''' <summary>
        ''' When reopenFsuipc is True this thread opens the connector when it is closed and closes
        ''' it when stopping.
        ''' </summary>
        Private Sub PerformVisibilityControl(ByVal reopenFsuipc As Boolean)
            Dim altitude As Double = 0
            Dim altitudeToken As Guid = Guid.Empty
            Dim heightAboveStation As Double = 0
            Dim groundSpeed As Double = 0
            Dim groundSpeedToken As Guid = Guid.Empty
            Dim visibility As Double = 0
            Dim visibilityToken As Guid = Guid.Empty
            Dim nearestCurrentSituation As WeatherSituation = Nothing
            Dim lastStampUpdated As Date = Now
            Dim oldVisibility As Double = -1
            Dim actualVisibility As Double = -1
            Dim newVisibility As Double = -1
            ' MaximumVisibilityLimit is multiplied by 1000; without the limit the ceiling is 40 *
            ' 6000 = 240000.
            Dim maximumVisibility As Double = Fs9EngineConfiguration.MaximumVisibilityLimit * 1000
            Dim addedMilliseconds As Integer = 0
            Dim minimumManipulationInterval As Integer = FsuipcEngineConfiguration.VisibilityChangeDelay
            Dim visibilityMovementFactor As Short = CType(FsuipcEngineConfiguration.VisibilityChangeFactor, Short)
            Dim distanceInWayX As Double = 0
            Dim distanceInWayY As Double = 0
            Dim distanceInWay As Double = 0
            Dim visibilityRange As Double = 0
            Dim currentTime As Date = Date.Now

            Try
                '.nRegister Fs9 data logging thread
                CommonConfiguration.RegisterThread("Fs9 - Visibility")

                '.nNotify
                CommonConfiguration.LogInformation(String.Format("{0} - Visibility Engine Started", EngineName), EngineName)

                If Fs9EngineConfiguration.LimitMaximumVisibility = False Then
                    '.nChange limit
                    maximumVisibility = 40 * 6000
                End If

                ' The step size per unit of distance travelled is the visibility ceiling divided
                ' by the configured factor, e.g. 240000 / 3000 = 80. The factor must be nonzero
                ' and large enough for the quotient to fit in a Short, otherwise the conversion
                ' throws and the thread ends through the catch below.
                visibilityMovementFactor = CType(maximumVisibility / visibilityMovementFactor, Short)

                '.nMain engine loop
                Do
                    '.nSleep until next test
                    Threading.Thread.Sleep(CType(FsuipcEngineConfiguration.VisibilityControlLoopDelay, Integer))

                    ' Closes the connector only if this thread is the one that reopens it.
                    If IsThreadRequestedToStop(ThreadType.VisibilityControlThread) = True Then
                        '.nNotify
                        CommonConfiguration.LogInformation(String.Format("{0} - Visibility Engine Stopped", EngineName), EngineName)

                        If reopenFsuipc = True AndAlso FsuipcConnector.IsOpen = True Then
                            '.nClose connection
                            FsuipcConnector.Close()
                        End If

                        '.nNotify stopped thread
                        NotifyStoppedThread(ThreadType.VisibilityControlThread)
                        Exit Do
                    End If

                    ' Nothing is written while situations are being loaded.
                    If IsInitialLoadingCompleted = False Then
                        ' The -1 sentinel makes the first pass after a reload write the target
                        ' directly instead of smoothing from a stale value.
                        oldVisibility = -1

                        Continue Do
                    End If

                    If reopenFsuipc = True AndAlso FsuipcConnector.IsOpen = False Then
                        '.nNotify
                        CommonConfiguration.LogInformation(String.Format("{0} - Visibility Engine Reopening FSUIPC", EngineName), EngineName)

                        FsuipcConnector.Open(SimulatorKey, FsuipcEngineConfiguration.ProcessTimeOut, False)
                    End If

                    '.nget nearest situation
                    nearestCurrentSituation = NearestSituation

                    ' NearestSituation is set by the main loop; until then there is nothing to
                    ' base visibility on.
                    If nearestCurrentSituation Is Nothing Then
                        Continue Do
                    End If

                    '.nCheck if accessing simulator at stipulated moment.
                    If Date.Now > currentTime Then
                        '.nGet data from fsuipc
                        With FsuipcConnector
                            '.nLock connector until done
                            .Lock()
                            Try

                            '.nCollect current position data
                            altitudeToken = .ReadDouble(24608)
                            groundSpeedToken = .ReadDouble(24624)
                            visibilityToken = .ReadInteger(712)
                            .Process()

                            altitude = .GetDouble(altitudeToken)
                            groundSpeed = .GetDouble(groundSpeedToken)
                            ' The raw integer is divided by 256, e.g. a raw 2560 gives 10.0.
                            visibility = .GetInteger(visibilityToken) / 256.0

                            Finally
                              .Unlock()
                            End Try

                            ' Height above the nearest station, converted from metres to feet (1 m
                            ' = 3.2808399 ft); this drives the altitude rule below.
                            heightAboveStation = (altitude - nearestCurrentSituation.Station.Elevation) * GeographicalSupporter.FeetByMeters
                        End With
                    End If

                    '.nif transferAtPosition = 1000 ft the visibility should be 2000m or nearestCurrentSituation
                    If heightAboveStation <= 1000 Then
                        actualVisibility = nearestCurrentSituation.Visibility
                    Else
                        ' Above 1000 ft visibility grows by 8 per foot, e.g. a station visibility
                        ' of 5000 at 3000 ft gives 5000 + 8 * 2000 = 21000.
                        actualVisibility = nearestCurrentSituation.Visibility + (8 * (heightAboveStation - 1000))
                    End If

                    '.nSet the arguments to change the visibility 3000 * 1000 / 8300
                    If oldVisibility <> -1 Then
                        '.nGet current timer
                        addedMilliseconds = CType(Now.Subtract(lastStampUpdated).TotalMilliseconds, Integer)

                        '.nCheck if I can move visibility
                        If addedMilliseconds >= minimumManipulationInterval Then
                            '.nConvert to nm
                            distanceInWayY = Math.Abs(groundSpeed) * (addedMilliseconds / 1000.0)
                            distanceInWayX = Math.Abs(visibility) * (addedMilliseconds / 1000.0)

                            '.nThe aircraft is not moving on the way of the YSpeed (Off means stopped)
                            If distanceInWayX = 0 Then distanceInWay = distanceInWayY

                            '.nThe aircraft is not moving on the way of the YSpeed (Off means stopped)
                            If distanceInWayY = 0 Then distanceInWay = distanceInWayX

                            '.nAccording the Pitagora theory we have the hypotenuse (km) as result
                            If distanceInWayX <> 0 AndAlso distanceInWayY <> 0 Then distanceInWay = Math.Sqrt((distanceInWayY ^ 2) + (distanceInWayX ^ 2))

                            '.nif the distance is greater than 0 the visibility is adjusted that according the speed and direction
                            visibilityRange = distanceInWay * visibilityMovementFactor

                            '.nIf result is null a constant is applicated
                            If visibilityRange = 0 Then
                                visibilityRange = Math.Abs(actualVisibility - oldVisibility)
                            End If

                            '.nif destination of visibility is less actual than the current at this point that result is added or removed relative visibility
                            If oldVisibility <> actualVisibility Then
                                If oldVisibility < actualVisibility Then
                                    newVisibility = oldVisibility + visibilityRange
                                    If newVisibility > actualVisibility Then newVisibility = actualVisibility
                                Else
                                    newVisibility = oldVisibility - visibilityRange
                                    If newVisibility < actualVisibility Then newVisibility = actualVisibility
                                End If
                            End If

                            lastStampUpdated = Now
                        Else
                            newVisibility = oldVisibility
                        End If
                    Else
                        ' First pass after start or reload: the target is applied without
                        ' smoothing.
                        newVisibility = actualVisibility
                    End If

                    '.nExclude that the visibility are minor or equal of @visibility limit
                    If Fs9EngineConfiguration.LimitMaximumVisibility = True AndAlso newVisibility > maximumVisibility Then newVisibility = maximumVisibility

                    '.nCheck if accessing simulator at stipulated moment.
                    If Date.Now > currentTime Then
                        With FsuipcConnector
                            '.nLock connector until done
                            .Lock()
                            Try

                            '.nSet new visibility
                            .WriteDouble(11760, newVisibility)

                            '.nModify simulator values
                            .Process()

                            '.nUnlock engine
                            Finally
                              .Unlock()
                            End Try

                            '.nEliminate enqueued small changes
                            oldVisibility = newVisibility

                            '.nIncrease Query time
                            currentTime = Date.Now.AddMilliseconds(FsuipcEngineConfiguration.CommunicationDelay)
                        End With
                    End If
                Loop
            Catch ex As Exception
                ' Any error ends this thread after notifying, leaving the main engine running.
                CommonConfiguration.LogError(String.Format("{0} Visibility Engine Error", EngineName), ex, EngineName)

                '.nNotify stopped thread
                NotifyStoppedThread(ThreadType.VisibilityControlThread)
            End Try
        End Sub
#End Region
#End Region
	End Class
End Namespace
