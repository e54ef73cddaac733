Imports System.Text
Imports CalviTor.RealWeather.Library.Client.Connectors.FsuipcConnector
Imports CalviTor.RealWeather.Library.Client.Environment
Imports CalviTor.RealWeather.Library.Client.Environment.FsuipcEngineConfiguration
Imports CalviTor.RealWeather.Library.Common.Supporters
Imports CalviTor.RealWeather.Library.Common.Environment
Imports CalviTor.RealWeather.Library.Common.Data
Imports CalviTor.RealWeather.Library.Common.Data.Weather
Imports CalviTor.RealWeather.Library.Common.Data.Weather.Effects
Imports CalviTor.RealWeather.Library.Common.Data.Weather.Phenomena
Imports CalviTor.RealWeather.Library.Client.Engines.FsWeatherEngine.ThreadType
Imports CalviTor.RealWeather.Library.Client.Connectors

Namespace Engines

  ''' <summary>
  ''' Offers the base for all FSUIPC based weather engines.
  ''' </summary>
  Public MustInherit Class FsuipcFsWeatherEngine
    Inherits FsWeatherEngine

#Region " Constructors "

    ''' <summary>
    ''' Ensures that no instantiation can happen.
    ''' </summary>
    Protected Sub New()

      ' Derived engines must assign the connector before using any member here that calls Lock on
      ' it.
      Me.FsuipcConnector = Nothing

    End Sub

#End Region

#Region "  Properties "

    ''' <summary>
    ''' Gets a value that indicates whether this engine provides a nearest situation.
    ''' </summary>
    Public Overrides ReadOnly Property ProvidesNearestSituation() As Boolean
      Get
        Return True
      End Get
    End Property

#End Region

#Region " Thread Types "

    ''' <summary>
    ''' Defines thread types that are used by this engine.
    ''' </summary>
    Protected Class ThreadType
      Inherits FsWeatherEngine.ThreadType

      ''' <summary>
      ''' Defines the WindControl thread.
      ''' </summary>
      Public Const WindControlThread As Byte = 10

    End Class

#End Region

#Region " Instance Members "

    ''' <summary>
    ''' Holds the signature that represents the current FSUIPC session.
    ''' </summary>
    Private iSignature As Integer = Integer.MinValue

#End Region

#Region " Instance Properties "

    ''' <summary>
    ''' Gets or sets the FSUIPC connector FsuipcConnector.
    ''' </summary>
    Protected Property FsuipcConnector() As FsuipcConnector

    ''' <summary>
    ''' Gets the signature that represents the current FSUIPC session.
    ''' </summary>
    Protected ReadOnly Property FsuipcSignature() As Integer
      Get
        If Me.iSignature = Integer.MinValue Then
          ' Integer.MinValue marks "not yet created". Random.Next never returns a negative value,
          ' so the signature is created once and stays fixed for the instance.
          Me.iSignature = (New Random).Next
        End If
        Return Me.iSignature
      End Get
    End Property

#End Region

#Region " Controlling "

    ''' <summary>
    ''' Wind control loop. Each cycle sleeps for WindControlLoopDelay, then ramps the simulator wind
    ''' toward a target taken from the nearest situation. It runs until a stop is requested or an
    ''' exception occurs.
    ''' </summary>
    Protected Sub PerformFsuipcWindControl(ByVal pTransferHighAltitudeWinds As Boolean)

      ' Define decleare local objects
      Dim _location As Location = Nothing
      Dim _longitude As Double = Nothing
      Dim _longitudeOffset As Guid = Nothing
      Dim _latitude As Double = Nothing
      Dim _latitudeOffset As Guid = Nothing
      Dim _aircraftAltitude As Double = Nothing
      Dim _altitudeOffset As Guid = Nothing
      Dim _barometer As Int32 = Nothing
      Dim _barometerOffset As Guid = Nothing
      ' Double locals set to Nothing hold 0.
      Dim _altitude As Double = Nothing

      Dim currentSituation As WeatherSituation = Nothing
      Dim lastChangeTime As Date = Now
      ' -1 means nothing has been written yet. The first write takes the targets directly, and
      ' later passes ramp from the last written values.
      Dim lastWindSpeed As Double = -1
      Dim lastWindDirection As Double = -1
      Dim currentWindInformation As WeatherSituation.WindInformation = Nothing
      Dim windSpeed As Double = Nothing
      Dim gustWindSpeed As Double = Nothing
      Dim windDirection As Double = Nothing
      Dim directionWindDirectionFrom As Double = Nothing
      Dim directionWindDirectionTo As Double = Nothing
      Dim finalWindSpeed As Double = Nothing
      Dim finalWindDirection As Double = Nothing
      Dim movementDelay As Integer = NormalWindChangeDelay
      Dim inGust As Boolean = False
      Dim gustEnded As Boolean = False
      Dim weatherGustFinishSpeed As Double = Nothing
      Dim delayStartedTime As Date = Date.Now
      Dim directionEstimateActive As Boolean = False
      Dim directionEstimate As Double = Nothing
      Dim directionEstimateEndTime As Date = Date.Now
      Dim writeDelay As Date = Date.Now
      Dim currentTurbulence As TurbulenceEffect = Nothing
      Dim currentSpeedVariance As Integer = 1
      Dim currentDirectionVariance As Integer = 1
      Dim currentDirectionChangeFactor As Integer = 1
      Dim currentTurbulenceApplied As Boolean = False
      Dim controlGapTimeWritten As Boolean = False

      Dim randomizor As New Random

      Try

        ' Register this thread.
        CommonConfiguration.RegisterThread("FSUIPC-WindControl")

        ' Report.
        CommonConfiguration.LogInformation(String.Format("{0}: Performing Wind Control. Standby.", EngineName), EngineName)

        ' Start Thread's Life cycle
        Do

          ' Pause before the next cycle.
          Threading.Thread.Sleep(CInt(WindControlLoopDelay))

          ' Check if stopping is required
          If Me.IsThreadRequestedToStop(ThreadType.WindControlThread) Then
            CommonConfiguration.LogInformation(String.Format("{0}: Stop requested.", EngineName), EngineName)
            Me.NotifyStoppedThread(ThreadType.WindControlThread)
            Exit Sub
          End If

          ' Check if initial loading was finished or not.
          If Not Me.IsInitialLoadingCompleted Then
            ' controlGapTimeWritten records whether control is active, so each switch between
            ' paused and active is logged once.
            If controlGapTimeWritten = True Then
              CommonConfiguration.LogInformation(String.Format("{0}: Control has been interrupted until all initial data was loaded and initialized.", EngineName), EngineName)
              controlGapTimeWritten = False
            End If
          Else

            ' Check if kickoff process is required (first time after control has been re-enabled the current inactivity phase is finished)
            If controlGapTimeWritten = False Then
              CommonConfiguration.LogInformation(String.Format("{0}: Control has been re-enabled.", EngineName), EngineName)
            End If
            controlGapTimeWritten = True

            ' Check for a nearest situation.
            currentSituation = NearestSituation
            ' Without a nearest situation nothing is written, and the simulator keeps the last
            ' written wind.
            If currentSituation IsNot Nothing Then
              currentTurbulence = currentSituation.TurbulenceEffect

              ' Get aircraft position and Altitude information first and rest if required
              If Date.Now > writeDelay Then
                With FsuipcConnector
                  ' Reads are queued, exchanged in one Process call and fetched with the Get calls
                  ' before Unlock; the Get calls are only valid after Process. 24592 and 24600 are
                  ' the same offsets as &H6010 and &H6018 in GetAircraftPosition.
                  .Lock()
                  Try
                  _barometerOffset = .ReadInteger(32)
                  _altitudeOffset = .ReadDouble(24608) 'Current Altitude
                  _longitudeOffset = .ReadDouble(24592) 'Current Longitude
                  _latitudeOffset = .ReadDouble(24600)
                  .Process()
                  _barometer = .GetInteger(_barometerOffset)
                  _aircraftAltitude = .GetDouble(_altitudeOffset)
                  _longitude = .GetDouble(_longitudeOffset)
                  _latitude = .GetDouble(_latitudeOffset)
                  _location = New Location(CSng(_longitude), CSng(_latitude))
                  Finally
                    .Unlock()
                  End Try

                  ' 3.2808399 converts metres to feet, e.g. 300 m gives 984.25 ft. _altitude then
                  ' subtracts _barometer / 80 and rounds to whole feet: with _barometer 800 that
                  ' is 984.25 - 10 = 974. _altitude drives the turbulence band and the 1000 and
                  ' 2000 ft limits. The unadjusted _aircraftAltitude drives GetWind and the 10000
                  ' ft limit.
                  _aircraftAltitude = _aircraftAltitude * GeographicalSupporter.FeetByMeters
                  _altitude = CInt(_aircraftAltitude - _barometer / 80)
                End With
              End If

              ' Determine whether dynamic situation is active or not.
              currentTurbulenceApplied = False
              ' Turbulence applies only inside the inclusive altitude band and, when a polygon is
              ' set, inside that polygon; no polygon means everywhere. The band is compared
              ' against the barometer-adjusted _altitude.
              If currentTurbulence IsNot Nothing AndAlso _altitude >= currentTurbulence.FromAltitude AndAlso _altitude <= currentTurbulence.ToAltitude Then
                If currentTurbulence.AreaPolygon Is Nothing OrElse currentTurbulence.AreaPolygon.Contains(_location) Then
                  ' A new turbulent speed is drawn only after the last written speed reached the
                  ' previous target, so each random target is ramped to before the next is picked.
                  ' On the first pass lastWindSpeed is -1, so no draw happens before the first
                  ' write. The draw adds 1 to MaximumSpeedVariance inclusive, e.g. 10 kt with a
                  ' maximum of 5 gives 11 to 15.
                  If lastWindSpeed = windSpeed Then
                    currentSpeedVariance = currentTurbulence.SpeedFactor
                    windSpeed = currentSituation.WindSpeed + randomizor.Next(1, currentTurbulence.MaximumSpeedVariance + 1)
                  End If
                  ' The same rule applies to direction, but only when the effect also reports that
                  ' a change is due. RegisterDirectionChange records the change on the
                  ' TurbulenceEffect instance held by the situation.
                  If lastWindDirection = windDirection AndAlso currentTurbulence.IsDirectionChangeDue Then
                    currentDirectionVariance = currentTurbulence.DirectionFactor
                    windDirection = currentTurbulence.GetDirection(CInt(currentSituation.WindDirection))
                    currentTurbulence.RegisterDirectionChange()
                  End If
                  ' Inside turbulence the gust and direction-estimate cycles are reset, so both
                  ' start from their first phase once the aircraft leaves the turbulence band.
                  directionEstimateActive = False
                  gustEnded = False
                  inGust = False
                  currentTurbulenceApplied = True
                  movementDelay = NormalWindChangeDelay
                End If
              End If

              If Not currentTurbulenceApplied Then
                'It is first checked whether the aircraft is within 1000 feet of the current runway (which makes it very
                'likely that the plane will end up on that runway) or not, to select the method of how to handle the new
                'wind data.

                If _altitude <= 1000 Then ' (1000ft)

                  'If the aircraft will end up on the runway the wind has to countervail the effect of the missing airspeed,
                  'since the first thing that the pilot is doing after reaching the ground near the runway is, to ease the 
                  'brakes. Thus the wind has to produce the same airspeed of say 5 kts that the aircraft was carried along the last
                  'nm of the descent phase, since it was falling with 1000 fpm, otherwise the effect would be immense airspeed increase
                  'just before the landing gear touchdowns (and before the pilot breaks).

                  'So when the aircraft is within 1000ft of the nearest runway, the windspeed is taken over 100% from
                  'the current weather situation without longer random changes of the wind speed. The wind direction
                  'is also following the selection of the weather situation and subject directly randomly generated (small)
                  'changes.

                  windSpeed = currentSituation.WindSpeed
                  ' Gust range near the ground: the reported gust speed if there is one, otherwise
                  ' 3 kt above the mean with natural movement, otherwise no gust. In that last
                  ' case the gust target always equals the base speed.
                  If currentSituation.WindHasGusts Then
                    gustWindSpeed = currentSituation.WindGustSpeed
                  Else
                    If NaturalWindMovement Then
                      gustWindSpeed = currentSituation.WindSpeed + 3
                    Else
                      gustWindSpeed = windSpeed
                    End If
                  End If
                  windDirection = currentSituation.WindDirection
                  If currentSituation.WindHasVariableDirection Then
                    directionWindDirectionFrom = currentSituation.WindVariableDirectionFrom
                    directionWindDirectionTo = currentSituation.WindVariableDirectionTo
                  Else
                    If NaturalWindMovement Then
                      ' With natural movement, the direction estimate uses a band of 5 degrees
                      ' each side of the reported direction.
                      directionWindDirectionFrom = GeographicalSupporter.GetCourse(CSng(windDirection - 5))
                      directionWindDirectionTo = GeographicalSupporter.GetCourse(CSng(windDirection + 5))
                    Else
                      directionWindDirectionFrom = windDirection
                      directionWindDirectionTo = windDirection
                    End If
                  End If

                  ' Pick new movement delay from now on.
                  movementDelay = randomizor.Next(CInt(MinimumWindChangeDelay), MaximumWindChangeDelay + 1)

                Else

                  'If the aircraft is further away from the nearest Runway the wind codition of the weather situation is
                  'taken over also 100%, except that wind dirction and wind speed are NOT subject to random changes. The 
                  'existence of a random base on which the aircraft moves during the cruise is not something you replicate
                  'with you hand held GPS. You should be able to navigate the same as you'd do it in the real world. Points can 
                  'be recognized as on points, your speed and on high altitudes it should be constant and continous, like it'd 
                  'be considered everything above 10000ft above say 10000ft above MSL. It would derivate the performance of 
                  'in flight navigation when the OBS would show like 2 degrees deviation during in flight cruising simply 
                  'because the course that it indicated randomly changed from N032 to W030, just because the aircraft went 
                  'from an altitude of 10020 to 10040. That was only an example.

                  'Nonetheless, it IS of course already unrealistic for an aircraft to fly exactly so high that it average wind 
                  'vectors EXACTLY AND CONSTANTLY correlate its own direction and speed, since an aircraft can't control the 
                  'wind direction by flying around e.g. 20ft higher or lower to receive another wind vector. This at least switch in 
                  'weather engines users (where applicable) can, after reading the big RW warning regarding those effect, decide
                  'to have it on realistic or rely on his own brains. Since wind tables are never correct the user should gain
                  'experience to rely on things like ECON or MET.

                  If Not pTransferHighAltitudeWinds Then
                    ' Assign windless condition.
                    windSpeed = 0
                    ' Without high-altitude transfer, everything above 1000 ft adjusted altitude
                    ' gets calm wind, which is then ramped down from the last written values.
                    windDirection = 0
                    gustWindSpeed = 0
                    directionWindDirectionFrom = 0
                    directionWindDirectionTo = 0
                  Else
                    ' Uses the unadjusted altitude in feet, not _altitude.
                    currentWindInformation = currentSituation.GetWind(CInt(_aircraftAltitude))
                    windSpeed = currentWindInformation.Speed
                    windDirection = currentWindInformation.Direction

                    If NaturalWindMovement Then
                      ' Natural variation applies only at or below 10000 ft aircraft altitude, or
                      ' at or below 2000 ft adjusted altitude. Above both limits, the gust and
                      ' direction range collapse to the layer value so the cruise wind stays
                      ' steady. The GoTo skips the collapsing assignments below.
                      If _aircraftAltitude <= 10000 OrElse _altitude <= 2000 Then
                        gustWindSpeed = windSpeed + 3
                        directionWindDirectionFrom = GeographicalSupporter.GetCourse(CSng(windDirection - 5))
                        directionWindDirectionTo = GeographicalSupporter.GetCourse(CSng(windDirection + 5))
                        ' Leave this part here.
                        GoTo _NaturalWind
                      End If
                    End If
                    ' Reached when natural movement is off or the aircraft is above both limits.
                    gustWindSpeed = windSpeed
                    directionWindDirectionFrom = windDirection
                    directionWindDirectionTo = windDirection
_NaturalWind:
                  End If

                  ' Set natural delay.
                  movementDelay = NormalWindChangeDelay

                End If

                ' Reset speed and direction variance
                ' They have already been applied before.
                currentSpeedVariance = 1
                ' Resetting to 1 makes normal steps 1 kt in speed and leaves the direction change
                ' factor unscaled.
                currentDirectionVariance = 1

                'However, the component that represents a natural movement of either the weather front OR the aircraft
                'WITHIN the same 'sub' weather front is to be implemented with 2 factors:
                '- random speed changes within a range based on the 2 end point wind speeds
                '- direction movement of the weather front during time, so that the wind DOES NOT suddenly changes direction
                '  if the aircraft passes 100ft higher than the last wind shift point but lose at least some degrees up
                '  to a maximum that corresponds to 1° clockwise/anticlockwise at 550 nm distance of the source of the wind
                '
                'which are transferred SEPERATELY. E.g. think of the direction movement of the pressure area as correspondent
                'to the movement of the weather front, that is happening during the time, and the movement corresponding
                'to the movement of the aircraft, that is only and directly effective at the exact time when a wind change
                'occurs, in this case both changes are constricted by the clockwise/anticlockwise mismovement of 5° in 500nm
                '(depending on the distance of the pressure point to the specific aircraft).
                '
                'Therefore the macro and micro movement of the wind detection at the pressure centres (sort of winddetectors),
                'which together refelect the movement of a moving wind front. At least one macro movement of the detector
                'aka weather front is simulated within predefined frequences (in the ini file) and small micro changes are
                'done within these frequencies to include common random natural changes of the own position in relation
                'to the wind front.

                'Secondary Direction measurement here. A new course is picked randomly
                'making sure that it's within both limits.

                If Not directionEstimateActive Then
                  ' A new estimate is drawn only after the previous one was reached and its random
                  ' wait ran out. It is From plus a whole offset from 0 to the From-To course
                  ' difference inclusive, e.g. From 40 with a difference of 10 gives 40 to 50.
                  If Date.Now > directionEstimateEndTime Then
                    'New Direction Estimate should be generated.
                    directionEstimate = GeographicalSupporter.GetCourse(CSng(directionWindDirectionFrom + randomizor.Next(0, Convert.ToInt32(GeographicalSupporter.GetCourseDifference(CSng(directionWindDirectionFrom), CSng(directionWindDirectionTo))) + 1)))
                    windDirection = directionEstimate
                    directionEstimateActive = True
                  End If
                ElseIf lastWindDirection = directionEstimate Then
                  'Direction has been reached. Estimate new course later.
                  directionEstimateEndTime = Now.AddMilliseconds(randomizor.Next(0, MaximumVariableDirectionDelay + 1))
                  ' The next estimate waits a random 0 to MaximumVariableDirectionDelay
                  ' milliseconds.
                  directionEstimateActive = False
                Else
                  'Has not reached yet direction end time. Keep heading.
                  windDirection = directionEstimate
                End If

                ' Define variance depending on which wind is taken into account.
                If Not gustEnded Then
                  ' Gust cycle: wait until delayStartedTime, pick a gust target, and hold
                  ' windSpeed at it until the written speed reaches it. Then let the speed return
                  ' to the base value and schedule the next gust. The three blocks below run in
                  ' this order in every pass.
                  If Not inGust Then
                    If Date.Now > delayStartedTime Then
                      ' A gust starts here once the random wait has passed. The target is a whole
                      ' number from the rounded base speed up to the rounded gust speed inclusive,
                      ' e.g. base 10 and gust 13 give 10 to 13. Random.Next throws when the gust
                      ' speed rounds below the base speed.
                      weatherGustFinishSpeed = randomizor.Next(CInt(windSpeed), CInt(gustWindSpeed + 1))
                      windSpeed = weatherGustFinishSpeed
                      inGust = True
                    End If
                  End If
                End If

                ' Determine that gust has been finished.
                If gustEnded Then
                  ' The gust counts as over only when the last written speed equals the base speed
                  ' again. The next gust then waits a random 0 to MaximumGustDelay milliseconds.
                  If lastWindSpeed = windSpeed Then
                    delayStartedTime = Now.AddMilliseconds(randomizor.Next(0, MaximumGustDelay + 1))
                    gustEnded = False
                    inGust = False
                  End If
                End If

                ' Complete gusting process.
                If inGust Then
                  ' This compares against the last written, floored speed, so the gust holds until
                  ' a write has actually reached the target.
                  If lastWindSpeed = weatherGustFinishSpeed Then
                    inGust = False
                    gustEnded = True
                  Else
                    windSpeed = weatherGustFinishSpeed
                  End If
                End If
              End If

              ' Control only after the first values have been written.
              If lastWindSpeed <> -1 Then

                ' Check if update needs control here.
                If (Now.Subtract(lastChangeTime)).TotalMilliseconds >= movementDelay Then

                  ' Speed moves toward the target by currentSpeedVariance per due update and is
                  ' clamped so it never overshoots, e.g. from 10 toward 14 with a variance of 3
                  ' gives 13, then 14. When the speed already matches, finalWindSpeed keeps its
                  ' previous value.
                  If windSpeed <> lastWindSpeed Then
                    If windSpeed < lastWindSpeed Then
                      ' Instead of using the normal speed change, consider the speed variance value.
                      finalWindSpeed = lastWindSpeed - currentSpeedVariance
                      ' Ensure that wind speed is not lower than desired one.
                      If finalWindSpeed < windSpeed Then finalWindSpeed = windSpeed
                    Else
                      ' Instead of using the normal speed change, consider the speed variance value.
                      finalWindSpeed = lastWindSpeed + currentSpeedVariance
                      ' Ensure that wind speed is not higher than desired one.
                      If finalWindSpeed > windSpeed Then finalWindSpeed = windSpeed
                    End If
                  End If
                  currentDirectionChangeFactor = GeographicalSupporter.GetCourseChangeFactor(CSng(lastWindDirection), CSng(windDirection))
                  ' The direction step is scaled by the turbulence direction factor, which is 1
                  ' outside turbulence.
                  currentDirectionChangeFactor = currentDirectionChangeFactor * currentDirectionVariance
                  'Set new Estimated direction
                  finalWindDirection = lastWindDirection + currentDirectionChangeFactor
                  If GeographicalSupporter.ExceedsMovementArea(CInt(lastWindDirection), CInt(windDirection), CInt(finalWindDirection), currentDirectionChangeFactor) Then
                    'In this case and to avoid figure 8 like movements, final windirection should be reached imediately.
                    finalWindDirection = windDirection
                  End If
                  ' Only updated on a due step, so movementDelay is the minimum spacing between
                  ' consecutive ramp steps.
                  lastChangeTime = Now

                Else
                  'USE OLD VALUES SINCE UPDATE IS NOT DUE YET.
                  finalWindDirection = lastWindDirection
                  finalWindSpeed = finalWindSpeed
                End If

              Else
                'FIRST TIME WIND CONTROL, TAKE OUTGOING VALUES RIGHT AWAY.
                finalWindSpeed = windSpeed
                ' First write: no ramp, so the computed targets are sent unchanged.
                finalWindDirection = windDirection
              End If

              finalWindDirection = GeographicalSupporter.GetCourse(CSng(finalWindDirection))

              ' Write wind speed and direction information.
              If Date.Now > writeDelay Then
                With FsuipcConnector
                  .Lock()
                  Try

                  ' Write them
                  finalWindSpeed = Convert.ToDouble(Convert.ToInt16(Math.Floor(finalWindSpeed)))
                  finalWindDirection = Convert.ToDouble(Convert.ToInt16(Math.Floor(finalWindDirection)))

                  ' Direction and speed are sent in one Process call under the lock.
                  .WriteDouble(&H2DE0, finalWindDirection)
                  .WriteDouble(&H2DE8, finalWindSpeed)
                  .Process()
                  Finally
                    .Unlock()
                  End Try

                  ' The last values change only after a write, so every "reached" check above
                  ' (turbulence, direction estimate, gust) compares against what was sent to the
                  ' simulator, not against computed targets.
                  lastWindDirection = finalWindDirection
                  lastWindSpeed = finalWindSpeed

                  ' This also throttles the position read at the top of the loop, since both use
                  ' writeDelay.
                  writeDelay = Date.Now.AddMilliseconds(CommunicationDelay)
                End With
              End If

            End If
          End If

        Loop

      Catch ex As Exception
        ' Any exception ends the wind control. The thread is reported as stopped and is not
        ' restarted here.
        CommonConfiguration.LogError(String.Format("{0}: Error on Wind Control Process.", Me.EngineName), ex, Me.EngineName)
        Me.NotifyStoppedThread(ThreadType.WindControlThread)
      End Try

    End Sub

#End Region

#Region " Utilities "

    ''' <summary>
    ''' Returns the weather information string to be transferred to an FsuipcConnector.
    ''' </summary>
    ''' <param name="pSituation">
    ''' The <see cref="WeatherSituation">WeatherSituation</see> for which the weather string should be created.
    ''' </param>
    ''' <returns>
    ''' A <see cref="String">System.String</see> holding the encoded weather string to be transferred to
    ''' the <see cref="FsuipcConnector">FsuipcConnector</see> in order to activate this weather situation.
    ''' </returns>
    Protected Function GetFsuipcConnectorWeatherString(ByVal pSituation As WeatherSituation) As String

      ' Fields are separated by ";", layers by "~", and the three sections (station and surface
      ' values, cloud layers, wind and temperature layers) by "|", as FsuipcConnector.SetWeather
      ' splits them. Each field's position comes from the order of the Append calls.
      Dim _weatherString As New StringBuilder
      Dim _separator As String = ""

      _weatherString.Append(pSituation.Station.Fs9Code)
      _weatherString.Append(";" & pSituation.Station.Elevation.ToString)
      _weatherString.Append(";" & pSituation.Station.ElevationFeet.ToString)

      ' Start transferring weather situation values
      _weatherString.Append(";" & pSituation.WindDirection.ToString)
      _weatherString.Append(";" & pSituation.WindSpeed.ToString)
      _weatherString.Append(";" & pSituation.WindHasGusts.ToString)
      _weatherString.Append(";" & pSituation.WindGustSpeed.ToString)
      _weatherString.Append(";" & pSituation.WindHasVariableDirection.ToString)
      _weatherString.Append(";" & pSituation.WindVariableDirectionFrom.ToString)
      _weatherString.Append(";" & pSituation.WindVariableDirectionTo.ToString)
      _weatherString.Append(";" & pSituation.Visibility.ToString)
      _weatherString.Append(";" & pSituation.Pressure.ToString)
      _weatherString.Append(";" & pSituation.Temperature.ToString)
      _weatherString.Append(";" & pSituation.DewPoint.ToString)
      ' Enum values are sent as their numeric byte value; Convert.ToByte throws for values above
      ' 255.
      _weatherString.Append(";" & Convert.ToByte(pSituation.WindTurbulenceStrength).ToString)
      _weatherString.Append(";" & Convert.ToByte(pSituation.PrecipitationType).ToString)
      _weatherString.Append(";" & Convert.ToByte(pSituation.PrecipitationStrength).ToString)

      ' Process Cloud Layers
      _separator = ""
      _weatherString.Append("|")
      ' Each cloud layer adds seven fields, with "~" between layers. With no layers, the section
      ' is empty.
      For Each _layer As CloudLayer In pSituation.SortedCloudLayers
        _weatherString.Append(_separator & Convert.ToByte(_layer.CloudType).ToString)
        _weatherString.Append(";" & _layer.CloudBase.ToString)
        _weatherString.Append(";" & getLegacyFSUipcCloudCoverage(pSituation, _layer).ToString)
        _weatherString.Append(";" & Convert.ToByte(_layer.CloudCoverage).ToString)
        _weatherString.Append(";" & _layer.DetailedCloudCoverage.ToString)
        _weatherString.Append(";" & Convert.ToByte(_layer.TurbulenceStrength).ToString)
        _weatherString.Append(";" & Convert.ToByte(_layer.IcingStrength).ToString)
        _separator = "~"
      Next

      ' Process Wind/Temperature entries.
      _separator = ""
      _weatherString.Append("|")
      ' Each wind and temperature layer adds five fields, joined the same way.
      For Each _layer As WindTemperatureLayer In pSituation.WindTemperatureLayers
        _weatherString.Append(_separator & _layer.Altitude.ToString)
        _weatherString.Append(";" & _layer.Temperature.ToString)
        _weatherString.Append(";" & _layer.WindDirection.ToString)
        _weatherString.Append(";" & _layer.WindSpeed.ToString)
        _weatherString.Append(";" & Convert.ToByte(_layer.TurbulenceStrength).ToString)
        _separator = "~"
      Next

      Return _weatherString.ToString

    End Function

#Region "  Get Aircraft Position "

    ''' <summary>
    ''' Gets the aircraft's position.
    ''' </summary>
    ''' <param name="pIsOnGround">
    ''' Receives a value that indicates whether the aircraft position which is returned is onground or not.
    ''' </param>
    ''' <param name="pGroundSpeed">
    ''' Receives the aircraft's ground speed.
    ''' </param>
    ''' <param name="pSimulationRate">
    ''' Recevies the simulation rate / speed.
    ''' </param>
    ''' <returns>
    ''' A <see cref="Location">Location</see> representing the current aircraft position.
    ''' </returns>
    Protected Function GetAircraftPosition(ByRef pIsOnGround As Boolean, ByRef pGroundSpeed As Double, ByRef pSimulationRate As Byte) As Location

      ' First gather required values.
      Dim _longitude As Double = 0
      Dim _longitudeOffset As Guid = Guid.Empty
      Dim _latitude As Double = 0
      Dim _latitudeOffset As Guid = Guid.Empty
      Dim _groundSpeedOffset As Guid = Guid.Empty
      Dim _onGroundOffset As Guid = Guid.Empty
      Dim _simulationRateOffset As Guid = Guid.Empty

      With Me.FsuipcConnector
        .Lock()
        Try
        _longitudeOffset = .ReadDouble(&H6010)
        _latitudeOffset = .ReadDouble(&H6018)
        _groundSpeedOffset = .ReadDouble(&H6030)
        _onGroundOffset = .ReadShort(&H366)
        _simulationRateOffset = .ReadShort(&HC1A)
        .Process()
        _longitude = .GetDouble(_longitudeOffset)
        _latitude = .GetDouble(_latitudeOffset)
        pGroundSpeed = .GetDouble(_groundSpeedOffset)

        Dim _onGround As Int16 = .GetShort(_onGroundOffset)
        pIsOnGround = False
        ' Only the exact value 1 counts as on ground.
        If _onGround = 1 Then
          pIsOnGround = True
        End If
        ' The rate is read as a short and divided by 256, e.g. 512 gives 2. CByte rounds half to
        ' even, so 384 gives 2 and 128 gives 0.
        pSimulationRate = CByte(.GetShort(_simulationRateOffset) / 256)

        Finally
          .Unlock()
        End Try
      End With

      ' Return the located aircraft location.
      Return New Location(CSng(_longitude), CSng(_latitude))

    End Function

#End Region

#Region " Get Cloud layercoverage "
    ''' <summary>
    ''' Computes a height in metres: the layer base plus a thickness by cloud type (500, 4000, 3000,
    ''' 2000 or 1000 ft), capped at 30 ft below the next layer's base, then divided by 3.2808399.
    ''' E.g. base 3000 ft with the next layer at 4000 ft gives min(4000, 3970) = 3970 ft, about 1210
    ''' m.
    ''' </summary>
    Private Function getLegacyFSUipcCloudCoverage(pSituation As WeatherSituation, pLayer As CloudLayer) As UShort

      Dim _nextLayerBase As Integer = Integer.MaxValue
      Dim allLayers = pSituation.SortedCloudLayers
      Dim coverage As UShort
      Dim layerSearchIndex As Integer = -1
      Dim i As Int32
      For i = 0 To allLayers.Count - 1
        If allLayers(i) Is pLayer Then
          layerSearchIndex = i
          Exit For
        End If
      Next

      ' The topmost layer has no next layer, so only the type thickness applies.
      If layerSearchIndex < allLayers.Count - 1 Then
        _nextLayerBase = allLayers(layerSearchIndex + 1).CloudBase - 30
      End If

      Select Case pLayer.CloudType
        Case CloudType.Cirrus
          If _nextLayerBase <= pLayer.CloudBase + 500 Then
            ' Assigning to UShort rounds to the nearest whole metre and throws OverflowException
            ' outside 0 to 65535.
            coverage = _nextLayerBase / GeographicalSupporter.FeetByMeters
          Else
            coverage = (pLayer.CloudBase + 500) / GeographicalSupporter.FeetByMeters
          End If

        Case CloudType.Altocumulus, CloudType.Altostratus
          If _nextLayerBase <= pLayer.CloudBase + 4000 Then
            coverage = _nextLayerBase / GeographicalSupporter.FeetByMeters
          Else
            coverage = (pLayer.CloudBase + 4000) / GeographicalSupporter.FeetByMeters
          End If

        Case CloudType.SurfaceStratus
          If _nextLayerBase <= pLayer.CloudBase + 3000 Then
            coverage = _nextLayerBase / GeographicalSupporter.FeetByMeters
          Else
            coverage = (pLayer.CloudBase + 3000) / GeographicalSupporter.FeetByMeters
          End If

        Case CloudType.Cumulonimbus
          If _nextLayerBase <= pLayer.CloudBase + 2000 Then
            coverage = _nextLayerBase / GeographicalSupporter.FeetByMeters
          Else
            coverage = (pLayer.CloudBase + 2000) / GeographicalSupporter.FeetByMeters
          End If

        Case Else
          If _nextLayerBase <= pLayer.CloudBase + 1000 Then
            coverage = _nextLayerBase / GeographicalSupporter.FeetByMeters
          Else
            coverage = (pLayer.CloudBase + 1000) / GeographicalSupporter.FeetByMeters
          End If

      End Select
      Return coverage
    End Function

#End Region

    ''' <summary>
    ''' Sets the provided <see cref="WeatherSituation">WeatherSituation</see>.
    ''' </summary>
    ''' <param name="pSituation">
    ''' The <see cref="WeatherSituation">WeatherSituation</see> to transfer.
    ''' </param>
    ''' <param name="pVisibilityControl">
    ''' Specifies whether a visibility control shoudl be performed before a situation
    ''' is set. This eliminates sudden changes on visibility which minimizes the total effect.
    ''' </param>
    ''' <param name="pTransferHighAltitudeWindsAndTemperatures">
    ''' Specifies whether highaltitude winds should be transferred or not.
    ''' </param>
    ''' <param name="pTransferHighAltitudeTurbulence">
    ''' Specifies whether highaltitude turbulence should be transferred or not.
    ''' </param>
    ''' <returns>
    ''' True when the weather situation was set successfully, false otherwise.
    ''' </returns>
    Protected Function SetSituation(ByVal pSituation As WeatherSituation, ByVal pVisibilityControl As Boolean, ByVal pTransferHighAltitudeWindsAndTemperatures As Boolean, ByVal pTransferHighAltitudeTurbulence As Boolean) As Boolean
      ' The string comes from GetFsuipcConnectorWeatherString, and the result is whatever the
      ' connector's SetWeather returns.
      Return Me.FsuipcConnector.SetWeather(GetFsuipcConnectorWeatherString(pSituation), pVisibilityControl, pTransferHighAltitudeWindsAndTemperatures, pTransferHighAltitudeTurbulence, ClientConfiguration.RealismValue)
    End Function

    ''' <summary>
    ''' Activates a clear sky.
    ''' </summary>
    Protected Sub SetClearWeather()
      With FsuipcConnector
        .Lock()
        Try
        ' The &HC800 word also receives 4 in SetDynamicChangeRate and 256 in
        ' ActivateWeatherChanges.
        .WriteUShort(&HC800, 3)
        .Process()
        Finally
          .Unlock()
        End Try
      End With
    End Sub

    ''' <summary>
    ''' Sets the change rate for the dynamic weather changes.
    ''' </summary>
    ''' <param name="pRate">
    ''' The change rate to set.
    ''' </param>
    Protected Sub SetDynamicChangeRate(ByVal pRate As UShort)
      With FsuipcConnector
        .Lock()
        Try
        ' The rate is written before the command value in the same batch. CShort throws
        ' OverflowException for rates above 32767.
        .WriteShort(&HC80C, CShort(pRate))
        .WriteUShort(&HC800, 4)
        .Process()
        Finally
          .Unlock()
        End Try
      End With
    End Sub

    ''' <summary>
    ''' Activates changes on the active weather situation if they are applicable.
    ''' </summary>
    Protected Sub ActivateWeatherChanges()
      With FsuipcConnector
        .Lock()
        Try
        .WriteUShort(&HC800, 256)
        .Process()
        Finally
          .Unlock()
        End Try
      End With
    End Sub

    ''' <summary>
    ''' Displays the specified text on the screen for the specified amount of time.
    ''' </summary>
    ''' <param name="pText">
    ''' The Text to display.
    ''' </param>
    ''' <param name="pSeconds">
    ''' The time in Seconds to display the specified text.
    ''' </param>
    Protected Sub DisplayText(ByVal pText As String, ByVal pSeconds As Short)
      With FsuipcConnector
        .Lock()
        Try
        .WriteString(&H3380, pText)
        .Process()
        ' The seconds are sent in a second Process call, only after the text has been transferred.
        .WriteShort(&H32FA, pSeconds)
        .Process()
        Finally
          .Unlock()
        End Try
      End With
    End Sub

#End Region

  End Class

End Namespace
