' Holds the weather at one station for one forecast hour: surface wind, visibility, precipitation,
' thunderstorm, temperature, dew point and pressure, plus lists of cloud layers and upper-air
' wind/temperature layers. ParseSituation and ToXml are mirror images, so an "hour" element
' written by one is read back by the other with the same attribute names and child elements.
' BuildReport turns the same fields into a METAR-style text line. The altitude lookups treat the
' surface values, placed at the station elevation, and the upper-air layers as one vertical
' profile that they search or interpolate. The ILocation coordinates are read from and written to
' the owning station.
Imports System.Xml
Imports CalviTor.RealWeather.Library.Common.Data.Weather.Effects
Imports CalviTor.RealWeather.Library.Common.Data.Weather.Phenomena
Imports CalviTor.RealWeather.Library.Common.Supporters

Namespace Data.Weather


    ''' <summary>
    ''' Describes the weather at any given place at any given time. Can contain visibility, cloudbases, wind, ...
    ''' This object can hold data for current, but also for a 12, 24, 48, .... hour forecast.
    ''' </summary>
    Public Class WeatherSituation
        Implements ILocation

#Region "Fields"

        ''' <summary>
        ''' The station where this WeatherSituation refers to.
        ''' </summary>
        Private _Station As WeatherStation = Nothing

        ''' <summary>
        ''' The number of hours ahead: present (0) or future (1 or greater).
        ''' </summary>
        Private _ForecastHours As Byte = 0

        ''' <summary>
        ''' List of cloud layers that describe this weather situation.
        ''' </summary>
        Private _CloudLayers As New List(Of CloudLayer)

        ''' <summary>
        ''' Upper-air layers, each with its own altitude, temperature and wind. The list is kept in
        ''' the order items were added; GetWind, GetTemperature, GetNearestWindTemperatureLayer and
        ''' GetTropopauseLayer sort by altitude themselves, while IsInversion reads the first stored
        ''' item.
        ''' </summary>
        Private _WindTemperatureLayers As New List(Of WindTemperatureLayer)

#End Region

#Region "Wind - Temp"

#Region "Fields"

        ''' <summary>
        ''' Int16 fields that start at -32768 (Int16.MinValue) mean "no value" until they are set;
        ''' the same marker comes back from GetWind and GetTemperature when they find nothing.
        ''' </summary>
        Private _WindDirection As Int16 = -32768
        Private _WindSpeed As Int16 = -32768
        Private _WindVariableDir As Boolean = False
        ''' <summary>
        ''' Only meaningful when _WindVariableDir is True; ParseSituation and ToXml skip these two
        ''' when the flag is off, so they stay 0.
        ''' </summary>
        Private _WindVariableDirFrom As Int16 = 0
        Private _WindVariableDirTo As Int16 = 0
        ''' <summary>
        ''' _WindGustSpeed is only read or written in XML when this flag is True; otherwise it keeps
        ''' -32768.
        ''' </summary>
        Private _WindGust As Boolean = False
        Private _WindGustSpeed As Int16 = -32768
        Private _WindTurbulenceStrength As PhenomenonStrength = PhenomenonStrength.None

        Private _Temperature As Int16 = -32768
        Private _DewPoint As Int16 = -32768

        ''' <summary>
        ''' Defaults to 1013 rather than the no-value marker, so an unset pressure still prints as
        ''' Q1013 in BuildReport.
        ''' </summary>
        Private _Pressure As Int16 = 1013

        ''' <summary>
        ''' Nothing means there is no turbulence effect; ToXml then writes no "te" child element.
        ''' </summary>
        Private _TurbulenceEffect As TurbulenceEffect = Nothing

#End Region

#Region "Properties"

        ''' <summary>
        ''' The number of hours ahead: present (0) or future (1 or greater).
        ''' </summary>
        Public ReadOnly Property ForecastHours() As Byte
            Get
                Return _ForecastHours
            End Get
        End Property

        ''' <summary>
        ''' Whether this situation describes the present weather.
        ''' </summary>
        Public ReadOnly Property IsCurrent() As Boolean
            Get
                ' Only forecast hour 0 counts as current; every later hour returns False.
                Select Case Me.ForecastHours
                    Case 0
                        Return True
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Wind direction in degrees (0..360).
        ''' </summary>
        ''' <value>An Int16 (Signed Word) value.</value>
        ''' <returns>An Int16 (Signed Word) value.</returns>
        ''' <remarks>-32768 for NO VALUE</remarks>
        Public Property WindDirection() As Int16
            Get
                Return _WindDirection
            End Get
            Set(ByVal value As Int16)
                _WindDirection = value
            End Set
        End Property

        ''' <summary>
        ''' Windspeed in knots.
        ''' </summary>
        ''' <value>An Int16 value.</value>
        ''' <returns>An Int16 value.</returns>
        ''' <remarks>-32768 for NO VALUE</remarks>
        Public Property WindSpeed() As Int16
            Get
                Return _WindSpeed
            End Get
            Set(ByVal value As Int16)
                _WindSpeed = value
            End Set
        End Property

        ''' <summary>
        ''' Sets or gets a value that indicates whether the wind direction has a variable direction.
        ''' </summary>
        ''' <value>A <strong>Boolean</strong> value.</value>
        ''' <returns>A <strong>Boolean</strong> value.</returns>
        ''' <remarks>The direction can vary between <see cref="WindVariableDirectionFrom"/> and <see cref="WindVariableDirectionTo"/>.</remarks>
        Public Property WindHasVariableDirection() As Boolean
            Get
                Return _WindVariableDir
            End Get
            Set(ByVal value As Boolean)
                _WindVariableDir = value
            End Set
        End Property

        ''' <summary>
        ''' From which bearing (0..360 degrees) can the wind vary.
        ''' </summary>
        ''' <value>An <strong>Int16 (Signed Word) value</strong>, measured in degrees.</value>
        ''' <returns>An <strong>Int16 value</strong>, measured in degrees.</returns>
        Public Property WindVariableDirectionFrom() As Int16
            Get
                Return _WindVariableDirFrom
            End Get
            Set(ByVal value As Int16)
                _WindVariableDirFrom = value
            End Set
        End Property

        ''' <summary>
        ''' Until which bearing (0..360) can the wind vary.
        ''' </summary>
        ''' <value>An <strong>Int16 value</strong>, measured in degrees.</value>
        ''' <returns>An <strong>Int16 value</strong>, measured in degrees.</returns>
        Public Property WindVariableDirectionTo() As Int16
            Get
                Return _WindVariableDirTo
            End Get
            Set(ByVal value As Int16)
                _WindVariableDirTo = value
            End Set
        End Property

        ''' <summary>
        ''' Checks or sets whether the wind has gusts.
        ''' </summary>
        ''' <value>A <strong>Boolean</strong> value.</value>
        ''' <returns>A <strong>Boolean</strong> value.</returns>
        Public Property WindHasGusts() As Boolean
            Get
                Return _WindGust
            End Get
            Set(ByVal value As Boolean)
                _WindGust = value
            End Set
        End Property

        ''' <summary>
        ''' Wind gust speed measured in knots.
        ''' </summary>
        ''' <value>An <strong>Int16 value</strong>, measured in knots.</value>
        ''' <returns>An <strong>Int16 value</strong>, measured in knots.</returns>
        Public Property WindGustSpeed() As Int16
            Get
                Return _WindGustSpeed
            End Get
            Set(ByVal value As Int16)
                _WindGustSpeed = value
            End Set
        End Property

        ''' <summary>
        ''' Windshear or general wind turbulence strength.
        ''' </summary>
        ''' <value>A <see cref="PhenomenonStrength" /> value.</value>
        ''' <returns>A <see cref="PhenomenonStrength" /> value.</returns>
        Public Property WindTurbulenceStrength() As PhenomenonStrength
            Get
                Return _WindTurbulenceStrength
            End Get
            Set(ByVal value As PhenomenonStrength)
                _WindTurbulenceStrength = value
            End Set
        End Property

        ''' <summary>
        ''' Visibility in meters.
        ''' </summary>
        ''' <value>An <strong>Int32</strong> value.</value>
        ''' <returns>An <strong>Int32 value</strong>.</returns>
        Public Property Visibility() As Int32 = Int32.MinValue

        ''' <summary>
        ''' Precipitation.
        ''' </summary>
        ''' <value>A <see cref="PrecipitationType" /> value.</value>
        ''' <returns>A <see cref="PrecipitationType" /> value.</returns>
        Public Property PrecipitationType() As PrecipitationType = Phenomena.PrecipitationType.None

        ''' <summary>
        ''' Weight of the precipitation
        ''' </summary>
        ''' <value>A <see cref="PrecipitationStrength" /> value.</value>
        ''' <returns>A <see cref="PrecipitationStrength" /> value.</returns>
        ''' <remarks>Is shown as "+ra/RA" in SIM metar folders.</remarks>
        Public Property PrecipitationStrength() As PhenomenonStrength = PhenomenonStrength.None

        ''' <summary>
        ''' Whether the weather situation contains one or more thunderstorms.
        ''' </summary>
        ''' <value>A <strong>Boolean</strong> value.</value>
        ''' <returns>A <strong>Boolean</strong> value.</returns>
        ''' <remarks>Is shown as "ts/TS" in SIM metar folders.</remarks>
        Public Property HasThunderstorm() As Boolean = False

        ''' <summary>
        ''' Cloud layers.
        ''' </summary>
        ''' <returns>A <strong>List of CloudLayer</strong> items.</returns>
        Public ReadOnly Property CloudLayers() As List(Of CloudLayer)
            Get
                ' Returns the live list, so callers add or remove layers directly and ToXml,
                ' GetClone and BuildReport see those changes.
                Return _CloudLayers
            End Get
        End Property

        ''' <summary>
        ''' Deferred query: it re-sorts the current CloudLayers each time it is enumerated, lowest
        ''' cloud base first. GetCeiling depends on that order.
        ''' </summary>
        Public ReadOnly Property SortedCloudLayers() As IEnumerable(Of CloudLayer)
            Get
                Return From qLayer In CloudLayers
                       Order By qLayer.CloudBase
            End Get
        End Property

        ''' <summary>
        ''' -32768 means no value. BuildReport writes a negative value with an M prefix, so -5
        ''' prints as M05.
        ''' </summary>
        Public Property Temperature() As Int16
            Get
                Return _Temperature
            End Get
            Set(ByVal value As Int16)
                _Temperature = value
            End Set
        End Property

        Public Property DewPoint() As Int16
            Get
                Return _DewPoint
            End Get
            Set(ByVal value As Int16)
                _DewPoint = value
            End Set
        End Property

        ''' <summary>
        ''' Example: Temperature 15 and DewPoint 9 give a spread of 6.
        ''' </summary>
        Public ReadOnly Property Spread() As Int16
            Get
                Return Me.Temperature - Me.DewPoint
            End Get
        End Property

        ''' <summary>
        ''' Written by BuildReport after a Q, padded to four digits.
        ''' </summary>
        Public Property Pressure() As Int16
            Get
                Return _Pressure
            End Get
            Set(ByVal value As Int16)
                _Pressure = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the live list; GetWind and GetTemperature add the station-level surface values
        ''' in front of it when they build a profile.
        ''' </summary>
        Public ReadOnly Property WindTemperatureLayers() As List(Of WindTemperatureLayer)
            Get
                Return _WindTemperatureLayers
            End Get
        End Property

        ''' <summary>
        ''' Assigned as is by GetClone rather than cloned, so a clone and its source hold the same
        ''' instance.
        ''' </summary>
        Public Property TurbulenceEffect() As TurbulenceEffect
            Get
                Return _TurbulenceEffect
            End Get
            Set(ByVal value As TurbulenceEffect)
                _TurbulenceEffect = value
            End Set
        End Property

#End Region

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Station and forecast hour are fixed here; neither has a setter, so the only way to get
        ''' another station or hour is a new object, as GetClone does.
        ''' </summary>
        Public Sub New(ByVal pStation As WeatherStation, ByVal pForecastHours As Byte)
            Me._Station = pStation
            Me._ForecastHours = pForecastHours
        End Sub

#End Region

#Region "Functions"

#Region "Shared"

        ''' <summary>
        ''' Reads one "hour" element back into a situation. Every attribute except ws_str,
        ''' wdv_f/wdv_t and wgs is required: a missing or non-numeric value makes the matching
        ''' Convert call throw. The optional pairs are read only when their flag is True.
        ''' </summary>
        Friend Shared Function ParseSituation(ByVal pElement As XmlElement, ByVal pStation As WeatherStation) As WeatherSituation
            Dim vElement As XmlElement = Nothing
            Dim vSituation As New WeatherSituation(pStation, Convert.ToByte(pElement.GetAttribute("hour")))
            With vSituation
                .WindDirection = CType(Convert.ToInt16(pElement.GetAttribute("wd")), Short)
                .WindSpeed = Convert.ToInt16(pElement.GetAttribute("ws"))
                .WindHasVariableDirection = Convert.ToBoolean(pElement.GetAttribute("wdv"))
                ' From/To are read only when the variable flag is set, which matches ToXml writing
                ' them only in that case.
                If .WindHasVariableDirection = True Then
                    .WindVariableDirectionFrom = Convert.ToInt16(pElement.GetAttribute("wdv_f"))
                    .WindVariableDirectionTo = Convert.ToInt16(pElement.GetAttribute("wdv_t"))
                End If
                .WindHasGusts = Convert.ToBoolean(pElement.GetAttribute("wg"))
                ' With no gusts, WindGustSpeed keeps its -32768 default.
                If .WindHasGusts = True Then
                    .WindGustSpeed = Convert.ToInt16(pElement.GetAttribute("wgs"))
                End If
                ' ws_str may be absent from the element, and absence is read as
                ' PhenomenonStrength.None.
                If pElement.HasAttribute("ws_str") Then
                    .WindTurbulenceStrength = CType(Convert.ToByte(pElement.GetAttribute("ws_str")), PhenomenonStrength)
                Else
                    .WindTurbulenceStrength = PhenomenonStrength.None
                End If
                .Visibility = Convert.ToInt32(pElement.GetAttribute("vis"))
                ' Enum values are stored as their numeric byte value, the same form ToXml produces
                ' with Convert.ToByte, so the two must stay in step if the enums change.
                .PrecipitationType = CType(Convert.ToByte(pElement.GetAttribute("precip")), PrecipitationType)
                .PrecipitationStrength = CType(Convert.ToByte(pElement.GetAttribute("precip_str")), PhenomenonStrength)
                .HasThunderstorm = Convert.ToBoolean(pElement.GetAttribute("ts"))
                .Temperature = Convert.ToInt16(pElement.GetAttribute("temp"))
                .DewPoint = Convert.ToInt16(pElement.GetAttribute("dewp"))
                .Pressure = Convert.ToInt16(pElement.GetAttribute("pres"))
                ' Only element children are handled, and they are matched by lower-cased name, so
                ' text or comment nodes and unknown element names are ignored. Several "clouds" or
                ' "wtls" elements all append to their list, and if several "te" elements appear
                ' the last one wins.
                For Each vChildNode As XmlNode In pElement.ChildNodes
                    If vChildNode.NodeType = XmlNodeType.Element Then
                        vElement = CType(vChildNode, XmlElement)
                        Select Case vElement.Name.ToLower()
                            Case "clouds"
                                For Each vSubNode As XmlNode In vElement.ChildNodes
                                    If vSubNode.NodeType = XmlNodeType.Element Then
                                        vSituation.CloudLayers.Add(CloudLayer.FromXml(CType(vSubNode, XmlElement)))
                                    End If
                                Next
                            Case "wtls"
                                For Each vSubNode As XmlNode In vElement.ChildNodes
                                    If vSubNode.NodeType = XmlNodeType.Element Then
                                        vSituation.WindTemperatureLayers.Add(WindTemperatureLayer.FromXml(CType(vSubNode, XmlElement)))
                                    End If
                                Next
                            Case "te"
                                vSituation.TurbulenceEffect = Effects.TurbulenceEffect.FromXml(vElement)
                        End Select
                    End If
                Next
            End With

            Return vSituation
        End Function

#End Region

#Region "Default accessibility"

        ''' <summary>
        ''' Builds the "hour" element that ParseSituation reads. Booleans are written with ToString
        ''' as "True"/"False", which Convert.ToBoolean accepts on the way back.
        ''' </summary>
        Friend Function ToXml(ByVal pDocument As XmlDocument) As XmlElement
            Dim vElement, vSubElement As XmlElement

            vElement = pDocument.CreateElement("hour")
            With vElement
                .SetAttribute("hour", Me.ForecastHours.ToString)
                .SetAttribute("wd", Me.WindDirection.ToString)
                .SetAttribute("ws", Me.WindSpeed.ToString)
                .SetAttribute("wdv", Me.WindHasVariableDirection.ToString)
                If Me.WindHasVariableDirection = True Then
                    .SetAttribute("wdv_f", Me.WindVariableDirectionFrom.ToString)
                    .SetAttribute("wdv_t", Me.WindVariableDirectionTo.ToString)
                End If
                .SetAttribute("wg", Me.WindHasGusts.ToString)
                If Me.WindHasGusts = True Then
                    .SetAttribute("wgs", Me.WindGustSpeed.ToString)
                End If
                ' ws_str is always written here, even though the parser also accepts an element
                ' without it.
                .SetAttribute("ws_str", Convert.ToByte(Me.WindTurbulenceStrength).ToString())
                .SetAttribute("vis", Me.Visibility.ToString)
                .SetAttribute("precip", Convert.ToByte(Me.PrecipitationType).ToString)
                .SetAttribute("precip_str", Convert.ToByte(Me.PrecipitationStrength).ToString)
                .SetAttribute("ts", Me.HasThunderstorm.ToString)
                ' Empty lists produce no container element; the parser then leaves the lists
                ' empty, so the round trip still matches.
                If Me.CloudLayers.Count > 0 Then
                    vSubElement = pDocument.CreateElement("clouds")
                    For Each vLayer As CloudLayer In Me.CloudLayers
                        vSubElement.AppendChild(vLayer.ToXml(pDocument))
                    Next
                    vElement.AppendChild(vSubElement)
                End If
                If Me.WindTemperatureLayers.Count > 0 Then
                    vSubElement = pDocument.CreateElement("wtls")
                    For Each vLayer As WindTemperatureLayer In Me.WindTemperatureLayers
                        vSubElement.AppendChild(vLayer.ToXml(pDocument))
                    Next
                    vElement.AppendChild(vSubElement)
                End If
                If Me.TurbulenceEffect IsNot Nothing Then
                    vElement.AppendChild(Me.TurbulenceEffect.ToXml(pDocument))
                End If
                ' These attributes are set after the child elements are appended. Attribute order
                ' has no effect on the XML, and the parser finds them by name.
                .SetAttribute("temp", Me.Temperature.ToString)
                .SetAttribute("dewp", Me.DewPoint.ToString)
                .SetAttribute("pres", Me.Pressure.ToString)
            End With
            Return vElement
        End Function

        ''' <summary>
        ''' Returns the base of the lowest Broken or Overcast layer. Example: SCT at 2000, BKN at
        ''' 3500 and OVC at 5000 give 3500. With no such layer it returns Integer.MaxValue, which
        ''' sorts above any real height.
        ''' </summary>
        Public Function GetCeiling() As Integer
            Dim vCeilingLayer As CloudLayer = Nothing

            For Each vLayer As CloudLayer In Me.SortedCloudLayers
                If vLayer.CloudCoverage = Phenomena.CloudCoverage.Broken OrElse vLayer.CloudCoverage = Phenomena.CloudCoverage.Overcast Then
                    vCeilingLayer = vLayer
                    Exit For
                End If
            Next
            If vCeilingLayer IsNot Nothing Then
                Return vCeilingLayer.CloudBase
            Else
                Return Integer.MaxValue
            End If
        End Function

        ''' <summary>
        ''' The METAR-style line shown as the title of the high-altitude weather (see BuildReport).
        ''' </summary>
        Public Function HighAltitudeWeatherTitle(ByVal pTime As Date, ByVal pMinimalHeader As Boolean, ByVal pExpanded As Boolean, ByVal pAddElevation As Boolean) As String
            ' Public entry point that passes all three flags through to BuildReport unchanged.
            Return Me.BuildReport(pTime, pMinimalHeader, pExpanded, pAddElevation)
        End Function

        ''' <summary>
        ''' Assembles a METAR-style line in a fixed order: optional station and time header, wind,
        ''' variable-direction range, visibility, intensity and weather, cloud groups (or SKC),
        ''' temperature/dew point and pressure. Example body: 27015G25KT 240V300 8000 -RA BKN025
        ''' 12/M03 Q1013.
        ''' </summary>
        Friend Function BuildReport(ByVal pTime As Date, Optional ByVal pMinimalHeader As Boolean = False, Optional ByVal pExpanded As Boolean = False, Optional ByVal addElevation As Boolean = False) As String
            Dim vString As New System.Text.StringBuilder
            Dim vHasClouds As Boolean = False
            Dim vCLayers As IEnumerable(Of CloudLayer) = Nothing
            Dim vPrecipitation As String = String.Empty

            ' The minimal header leaves out the station code and the DDHHMM time group. A time on
            ' the 5th at 14:50 gives "051450Z".
            If pMinimalHeader = False Then
                vString.Append(Me.Station.Code)
                vString.Append(Space(1))
                vString.Append(pTime.Day.ToString("00"))
                vString.Append(pTime.Hour.ToString("00"))
                vString.Append(pTime.Minute.ToString("00"))
                vString.Append("Z ")
            End If

            ' Direction is padded to three digits and speed to two, so 90 degrees at 5 knots gives
            ' 09005, and gusts add G plus two digits before KT.
            vString.Append(Me.WindDirection.ToString("000"))
            vString.Append(Me.WindSpeed.ToString("00"))
            If Me.WindHasGusts = True Then
                vString.Append("G")
                vString.Append(Me.WindGustSpeed.ToString("00"))
            End If
            vString.Append("KT ")
            If Me.WindHasVariableDirection = True Then
                vString.Append(Me.WindVariableDirectionFrom.ToString("000"))
                vString.Append("V")
                vString.Append(Me.WindVariableDirectionTo.ToString("000"))
                vString.Append(Space(1))
            End If
            ' Visibility of 9999 or more is treated as unlimited. Expanded mode shows kilometres
            ' rounded by the "00" format, so 15000 gives 15KM and 9999 gives 10KM; otherwise it
            ' prints 9999.
            If Me.Visibility >= 9999 Then
                If pExpanded = True Then
                    vString.Append((Me.Visibility / 1000).ToString("00") + "KM ")
                Else
                    vString.Append("9999 ")
                End If
            Else
                vString.Append(Me.Visibility.ToString("0000"))
                vString.Append(Space(1))
            End If
            ' Only Strong (+) and Low (-) add a sign; any other strength, Moderate included, adds
            ' nothing.
            Select Case Me.PrecipitationStrength
                Case PhenomenonStrength.Strong
                    vString.Append("+")
                Case PhenomenonStrength.Low
                    vString.Append("-")
            End Select
            ' TS comes before the precipitation code, so a thunderstorm with strong rain gives
            ' +TSRA. Precipitation types other than rain and snow add no code.
            If Me.HasThunderstorm = True Then
                vPrecipitation = "TS"
            End If
            Select Case Me.PrecipitationType
                Case PrecipitationType.Rain
                    vPrecipitation &= "RA"
                Case PrecipitationType.Snow
                    vPrecipitation &= "SN"
            End Select
            If vPrecipitation.Length > 0 Then
                vString.Append(vPrecipitation & Space(1))
            End If

            vHasClouds = False
            ' Expanded mode lists every layer. Otherwise only layers at or below 10000, or
            ' Cumulonimbus or CumulusCongestus at any height, are kept, and Cirrus is always
            ' dropped. Example: a CB at 12000 stays, a Cirrus at 8000 does not.
            If pExpanded = True Then
                vCLayers = From qLayer In Me.CloudLayers
                           Order By qLayer.CloudBase
            Else
                vCLayers = From qLayer In Me.CloudLayers
                           Where (qLayer.CloudBase <= 10000 OrElse qLayer.CloudType = CloudType.Cumulonimbus OrElse qLayer.CloudType = CloudType.CumulusCongestus) AndAlso qLayer.CloudType <> CloudType.Cirrus
                           Order By qLayer.CloudBase
            End If
            For Each vLayer As CloudLayer In vCLayers
                vHasClouds = True

                Select Case vLayer.CloudCoverage
                    Case CloudCoverage.Few
                        vString.Append("FEW")
                    Case CloudCoverage.Scattered
                        vString.Append("SCT")
                    Case CloudCoverage.Broken
                        vString.Append("BKN")
                    Case CloudCoverage.Overcast
                        vString.Append("OVC")
                End Select
                ' The base is shown in hundreds with three digits, so 2500 gives 025 and 2560
                ' gives 026 after rounding.
                vString.Append((vLayer.CloudBase / 100).ToString("000"))
                ' CB and CU are always added. The single-character suffixes for Cirrus, Stratus
                ' and Cumulus appear only when both pExpanded and addElevation are True, and they
                ' depend on the base measured from sea level (CloudBase plus the station's
                ' ElevationFeet).
                Select Case vLayer.CloudType
                    Case CloudType.Cirrus
                        If pExpanded = True Then
                            If addElevation Then
                                Dim vAbsoluteBase As Integer = vLayer.CloudBase + Me.Station.ElevationFeet
                                ' The three ranges cover every value. Example: base 24000 at a
                                ' 3000 ft station gives 27000, which falls in the middle range and
                                ' adds 2.
                                If vAbsoluteBase < 26000 Then
                                    vString.Append("1")
                                ElseIf (vAbsoluteBase >= 26000) AndAlso (vAbsoluteBase <= 35500) Then
                                    vString.Append("2")
                                ElseIf vAbsoluteBase > 35500 Then
                                    vString.Append("0")
                                End If
                            End If
                        End If
                        Exit Select
                    Case CloudType.Stratus
                        If pExpanded = True Then
                            If addElevation Then
                                If vLayer.CloudBase + Me.Station.ElevationFeet < 7000 Then
                                    ' Below 7000 the parity of the stored base picks the
                                    ' character. Example: 1200 gives 3 and 1300 gives 4. Higher
                                    ' layers add 6 only when there is precipitation of at least
                                    ' Moderate strength, compared by enum order, and 5 otherwise.
                                    If vLayer.CloudBase Mod 2 = 0 Then
                                        vString.Append("3")
                                    Else
                                        vString.Append("4")
                                    End If
                                Else
                                    If Me.PrecipitationType <> Phenomena.PrecipitationType.None AndAlso Me.PrecipitationStrength >= PhenomenonStrength.Moderate Then
                                        vString.Append("6")
                                    Else
                                        vString.Append("5")
                                    End If
                                End If
                            End If
                        End If
                        Exit Select
                    Case CloudType.Cumulus
                        If pExpanded = True Then
                            If addElevation Then
                                ' Cumulus adds 8 when its sea-level base is under 7000 and C
                                ' otherwise.
                                If vLayer.CloudBase + Me.Station.ElevationFeet < 7000 Then
                                    vString.Append("8")
                                Else
                                    vString.Append("C")
                                End If
                            End If
                        End If
                        Exit Select
                    Case CloudType.Cumulonimbus
                        vString.Append("CB")
                        Exit Select
                    Case CloudType.CumulusCongestus
                        vString.Append("CU")
                        Exit Select
                End Select
                vString.Append(Space(1))

            Next
            ' SKC appears whenever no layer passed the filter, which includes a sky with only
            ' Cirrus in non-expanded mode.
            If vHasClouds = False Then
                vString.Append("SKC")
                vString.Append(Space(1))
            End If
            ' Negative values get an M and the absolute value is padded to two digits, so -5/-8
            ' prints M05/M08.
            If Me.Temperature < 0 Then vString.Append("M")
            vString.Append(Math.Abs(Me.Temperature).ToString("00"))
            vString.Append("/")
            If Me.DewPoint < 0 Then vString.Append("M")
            vString.Append(Math.Abs(Me.DewPoint).ToString("00"))
            vString.Append(Space(1))

            vString.Append("Q")
            ' Pressure is written as stored (hPa), padded to four digits, so 1013 gives Q1013.
            vString.Append(Me.Pressure.ToString("0000"))

            Return vString.ToString()
        End Function

        ''' <summary>
        ''' Returns the highest coverage across all layers by comparing enum values, so it depends
        ''' on the enum being declared in increasing order of coverage. With no layers it returns
        ''' Unknown.
        ''' </summary>
        Public Function GetMaximumCloudCoverage() As CloudCoverage
            Dim vCloudCoverage As CloudCoverage = CloudCoverage.Unknown

            For Each vCLayer As CloudLayer In Me.CloudLayers
                If vCLayer.CloudCoverage > vCloudCoverage Then
                    vCloudCoverage = vCLayer.CloudCoverage
                End If
            Next

            Return vCloudCoverage
        End Function

        ''' <summary>
        ''' Result of GetWind: the wind at the requested altitude and the profile layer closest to
        ''' it.
        ''' </summary>
        Public Structure WindInformation
            Private _Direction As Int16
            Private _Speed As Int16
            Private _NearestLayer As WindTemperatureLayer

            Public Property Direction() As Short
                Get
                    Return Me._Direction
                End Get
                Set(ByVal value As Short)
                    Me._Direction = value
                End Set
            End Property

            Public Property Speed() As Short
                Get
                    Return Me._Speed
                End Get
                Set(ByVal value As Short)
                    Me._Speed = value
                End Set
            End Property

            Public Property NearestLayer() As WindTemperatureLayer
                Get
                    Return Me._NearestLayer
                End Get
                Set(ByVal value As WindTemperatureLayer)
                    Me._NearestLayer = value
                End Set
            End Property

            Public Sub New(ByVal pDirection As Int16, ByVal pSpeed As Int16, ByVal pNearestLayer As WindTemperatureLayer)
                Me.Direction = pDirection
                Me.Speed = pSpeed
                Me.NearestLayer = pNearestLayer
            End Sub
        End Structure

        ''' <summary>
        ''' Builds a profile from the surface wind at the station elevation plus the upper-air
        ''' layers. It returns the end values outside that range, a layer's own wind at an exact
        ''' layer altitude, and an interpolated wind in between.
        ''' </summary>
        Public Function GetWind(ByVal pAltitude As Integer) As WindInformation
            ' The surface entry uses the station wind; a negative speed, including the -32768
            ' marker, is stored as 0 so that it fits the layer's byte speed.
            Dim vLayers As New Dictionary(Of Integer, WindTemperatureLayer) From {
                {Station.Elevation, New WindTemperatureLayer(Station.Elevation, Me.Temperature, Me.WindDirection, CByte(IIf(Me.WindSpeed < 0, 0, Me.WindSpeed)), PhenomenonStrength.None)}
            }

            ' Dictionary.Add throws ArgumentException on a repeated key, so two layers at the same
            ' altitude, or a layer at the station elevation, make this method fail.
            For Each vLayer In (From qLayer In Me.WindTemperatureLayers
                                Order By qLayer.Altitude)
                vLayers.Add(vLayer.Altitude, vLayer)
            Next

            ' At or below the lowest altitude, the situation's own WindDirection and WindSpeed are
            ' returned (the speed without the clamp to 0), with the first dictionary value as the
            ' nearest layer.
            If pAltitude <= (From qLayer In vLayers.Values
                             Order By qLayer.Altitude)(0).Altitude Then
                'Return first
                Return New WindInformation(Me.WindDirection, Me.WindSpeed, vLayers.Values(0))
            End If

            ' At or above the highest altitude, the last entry's wind is returned.
            If pAltitude >= (From qLayer In vLayers.Values
                             Order By qLayer.Altitude).Last.Altitude Then
                'return last
                Return New WindInformation(vLayers.Values.Last.WindDirection, vLayers.Values.Last.WindSpeed, vLayers.Values.Last)
            End If

            ' Copies the pairs in the order they were added: the surface first, then layers by
            ' ascending altitude. The bracket search below relies on that order.
            Dim vSortedLayersPairs As New List(Of KeyValuePair(Of Integer, WindTemperatureLayer))
            For Each vLayerPair As KeyValuePair(Of Integer, WindTemperatureLayer) In vLayers
                vSortedLayersPairs.Add(vLayerPair)
            Next

            Dim vLeftPair As KeyValuePair(Of Integer, WindTemperatureLayer) = vSortedLayersPairs(0)
            Dim vRightPair As KeyValuePair(Of Integer, WindTemperatureLayer)
            ' Walks adjacent pairs until one brackets the altitude; an exact match on either end
            ' returns that layer's wind directly.
            For vCount As Integer = 1 To vLayers.Count - 1
                vRightPair = vSortedLayersPairs(vCount)
                If pAltitude >= vLeftPair.Key AndAlso pAltitude <= vRightPair.Key Then
                    If pAltitude = vLeftPair.Key Then
                        Return New WindInformation(vLeftPair.Value.WindDirection, vLeftPair.Value.WindSpeed, vLeftPair.Value)
                    ElseIf pAltitude = vRightPair.Key Then
                        Return New WindInformation(vRightPair.Value.WindDirection, vRightPair.Value.WindSpeed, vRightPair.Value)
                    Else

                        'Interpolation
                        Dim vDistanceOfRightLayer As Decimal = 0
                        Dim vDistanceOfLeftLayer As Decimal = 0
                        Dim vSpeed As Integer = 0
                        Dim vDirection As Single = 0
                        Dim vCalculatedDirection As Integer = 0
                        'Speed
                        vDistanceOfRightLayer = 1 / (vRightPair.Key - pAltitude)
                        ' The inverse-distance weights make this the same as a linear blend of the
                        ' two speeds. Example: 10 kt at 0 and 20 kt at 1000 give 12 kt at 200.
                        vDistanceOfLeftLayer = 1 / (pAltitude - vLeftPair.Key)
                        vSpeed = Convert.ToInt32((vRightPair.Value.WindSpeed * vDistanceOfRightLayer + vLeftPair.Value.WindSpeed * vDistanceOfLeftLayer) / (vDistanceOfLeftLayer + vDistanceOfRightLayer))

                        'Direction
                        vDistanceOfRightLayer = vRightPair.Key - pAltitude
                        ' These distances are reused as plain distances, so the direction moves
                        ' from the lower layer by the fraction left distance over gap, for example
                        ' 0.2 at 200 in a 0 to 1000 gap.
                        vDistanceOfLeftLayer = pAltitude - vLeftPair.Key

                        ' The GeographicalSupporter helpers supply the angular difference and a
                        ' multiplier for the turn; the scaled result is added to the lower layer's
                        ' direction.
                        vDirection = GeographicalSupporter.GetShortestCourseDifference(vRightPair.Value.WindDirection, vLeftPair.Value.WindDirection)
                        vDirection = (vDirection / (vDistanceOfLeftLayer + vDistanceOfRightLayer)) * vDistanceOfLeftLayer
                        vDirection *= GeographicalSupporter.GetCourseChangeFactor(vLeftPair.Value.WindDirection, vRightPair.Value.WindDirection)
                        vCalculatedDirection = vLeftPair.Value.WindDirection + vDirection
                        ' One wrap brings the result back into 0..360, so 350 plus 20 becomes 10
                        ' and -10 becomes 350. Exactly 360 is left as is.
                        If vCalculatedDirection < 0 Then vCalculatedDirection += 360
                        If vCalculatedDirection > 360 Then vCalculatedDirection -= 360

                        ' The nearest layer is the lower one only when the upper one is strictly
                        ' farther, so a midpoint reports the upper layer.
                        If vDistanceOfRightLayer > vDistanceOfLeftLayer Then
                            Return New WindInformation(vCalculatedDirection, vSpeed, vLeftPair.Value)
                        Else
                            Return New WindInformation(vCalculatedDirection, vSpeed, vRightPair.Value)
                        End If
                    End If
                End If
                vLeftPair = vRightPair
            Next

            ' Returned when no pair brackets the altitude, using the no-value marker for both
            ' numbers.
            Return New WindInformation(-32768, -32768, Nothing)
        End Function

        ''' <summary>
        ''' Copies every scalar field onto a new situation for the given station and clones each
        ''' cloud and wind/temperature layer, so the two lists can be changed independently.
        ''' </summary>
        Public Function GetClone(ByVal pStation As WeatherStation) As WeatherSituation
            Dim vClone As New WeatherSituation(pStation, Me.ForecastHours)

            With vClone
                .WindDirection = Me.WindDirection
                .WindSpeed = Me.WindSpeed
                .WindHasVariableDirection = Me.WindHasVariableDirection
                .WindVariableDirectionFrom = Me.WindVariableDirectionFrom
                .WindVariableDirectionTo = Me.WindVariableDirectionTo
                .WindHasGusts = Me.WindHasGusts
                .WindGustSpeed = Me.WindGustSpeed
                .WindTurbulenceStrength = Me.WindTurbulenceStrength
                .Visibility = Me.Visibility
                .PrecipitationType = Me.PrecipitationType
                .PrecipitationStrength = Me.PrecipitationStrength
                .HasThunderstorm = Me.HasThunderstorm
                .Temperature = Me.Temperature
                .DewPoint = Me.DewPoint
                .Pressure = Me.Pressure
                ' The turbulence effect is assigned by reference, not cloned.
                .TurbulenceEffect = Me.TurbulenceEffect
                For Each qLayer As CloudLayer In Me.CloudLayers
                    .CloudLayers.Add(qLayer.GetClone())
                Next
                For Each qLayer As WindTemperatureLayer In Me.WindTemperatureLayers
                    .WindTemperatureLayers.Add(qLayer.GetClone())
                Next
            End With

            Return vClone
        End Function

#End Region

#Region "ILocation implementation"

        Public ReadOnly Property Station() As WeatherStation
            Get
                Return Me._Station
            End Get
        End Property

        ''' <summary>
        ''' The setter changes the station's own coordinates, so every object that refers to that
        ''' station sees the new position.
        ''' </summary>
        Private Property ILocation_Latitude() As Single Implements ILocation.Latitude
            Get
                Return Me.Station.Latitude
            End Get
            Set(ByVal value As Single)
                Me.Station.Latitude = value
            End Set
        End Property

        Private Property ILocation_Longitude() As Single Implements ILocation.Longitude
            Get
                Return Me.Station.Longitude
            End Get
            Set(ByVal value As Single)
                Me.Station.Longitude = value
            End Set
        End Property

        ''' <summary>
        ''' Passes Me as the ILocation, so the distance and course are measured from the station's
        ''' coordinates.
        ''' </summary>
        Public Function GetDistance(ByVal pLocation As ILocation) As Single
            Return GeographicalSupporter.GetDistance(Me, pLocation)
        End Function

        Public Function GetCourse(ByVal pLocation As ILocation) As Single
            Return GeographicalSupporter.GetCourse(Me, pLocation)
        End Function

#End Region

#End Region

        ''' <summary>
        ''' Returns the layer whose altitude is closest to the given one, clamped to the lowest or
        ''' highest layer outside the range, or Nothing when there are no layers. Unlike GetWind,
        ''' the surface is not part of the search.
        ''' </summary>
        Public Function GetNearestWindTemperatureLayer(ByVal pAltitude As Integer) As WindTemperatureLayer
            Dim vWindTemperatureLayers = From qLayer In Me.WindTemperatureLayers
                                         Order By qLayer.Altitude

            ' The query is deferred, so Count, First, Last and ElementAtOrDefault each sort the
            ' list again.
            If vWindTemperatureLayers.Count = 0 Then Return Nothing
            If pAltitude <= vWindTemperatureLayers.First.Altitude Then Return vWindTemperatureLayers.First
            If pAltitude >= vWindTemperatureLayers.Last.Altitude Then Return vWindTemperatureLayers.Last

            Dim vPreviousLayer As WindTemperatureLayer = vWindTemperatureLayers.First
            Dim vNextLayer As WindTemperatureLayer = Nothing
            ' The loop runs one index past the last element, but the clamps above keep the
            ' altitude below the last layer, so a bracket is found before that point.
            For vCount As Integer = 1 To vWindTemperatureLayers.Count
                vNextLayer = vWindTemperatureLayers.ElementAtOrDefault(vCount)
                If pAltitude >= vPreviousLayer.Altitude AndAlso pAltitude <= vNextLayer.Altitude Then
                    ' Ties go to the upper layer. Example: layers at 1000 and 3000 with altitude
                    ' 2000 return the 3000 layer.
                    If Math.Abs(vNextLayer.Altitude - pAltitude) <= Math.Abs(vPreviousLayer.Altitude - pAltitude) Then
                        Return vNextLayer
                    Else
                        Return vPreviousLayer
                    End If
                Else
                    vPreviousLayer = vNextLayer
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Builds a temperature profile with the surface temperature at the station elevation plus
        ''' each layer, then interpolates linearly between the two entries that bracket the
        ''' altitude.
        ''' </summary>
        Public Function GetTemperature(ByVal pAltitude As Integer) As Int16
            Dim vTemperatures As New Dictionary(Of Integer, Int16)
            Dim vSortedTemperatures As New List(Of KeyValuePair(Of Integer, Int16))
            Dim vLeftPair As KeyValuePair(Of Integer, Int16)
            Dim vRightPair As KeyValuePair(Of Integer, Int16)

            vTemperatures.Add(Me.Station.Elevation, Me.Temperature)
            For Each vLayer In (From qLayer In Me.WindTemperatureLayers
                                Order By qLayer.Altitude)
                ' Unlike GetWind, a repeated altitude is skipped rather than added, so the first
                ' value for that altitude wins and the surface value beats a layer at the station
                ' elevation.
                If Not vTemperatures.ContainsKey(vLayer.Altitude) Then
                    vTemperatures.Add(vLayer.Altitude, vLayer.Temperature)
                End If
            Next

            ' At or below the station elevation the surface temperature is returned, even when a
            ' layer lies lower.
            If pAltitude <= Me.Station.Elevation Then Return Me.Temperature
            ' Last needs at least one layer; with an empty list and an altitude above the station,
            ' this call throws InvalidOperationException.
            If pAltitude >= (From qLayer In Me.WindTemperatureLayers
                             Order By qLayer.Altitude).Last.Altitude Then
                Return (From qLayer In Me.WindTemperatureLayers
                        Order By qLayer.Altitude).Last.Temperature
            End If

            For Each vPair In vTemperatures
                vSortedTemperatures.Add(vPair)
            Next

            vLeftPair = vSortedTemperatures(0)
            For vCount As Integer = 1 To vTemperatures.Count - 1
                vRightPair = vSortedTemperatures(vCount)
                If pAltitude >= vLeftPair.Key AndAlso pAltitude <= vRightPair.Key Then
                    ' Linear interpolation. Example: 15 at 0 and 9 at 3000 give 15 + (-6 / 3000) *
                    ' 1000 = 13 at 1000.
                    Return CShort(vLeftPair.Value + (CShort((vRightPair.Value - vLeftPair.Value)) / (vRightPair.Key - vLeftPair.Key)) * (pAltitude - vLeftPair.Key))
                Else
                    vLeftPair = vRightPair
                End If
            Next

            ' Returned only when no pair brackets the altitude; it is the same no-value marker the
            ' fields use.
            Return -32768
        End Function

        ''' <summary>
        ''' Works down from the highest layer and returns the first layer whose temperature differs
        ''' from the next lower one by more than 1. Example: -56 at 12000, -56 at 11000 and -50 at
        ''' 10000 return the 11000 layer.
        ''' </summary>
        Public Function GetTropopauseLayer() As WindTemperatureLayer
            Dim vWtLayers = From qLayer In Me.WindTemperatureLayers
                            Order By qLayer.Altitude Descending

            For vCount As Integer = 0 To vWtLayers.Count - 1
                Dim vNextLayer As WindTemperatureLayer = Nothing
                Dim vCurrentLayer As WindTemperatureLayer = Nothing

                ' Stops before the last index so that vCount + 1 is always a valid element.
                If vCount + 1 > vWtLayers.Count - 1 Then Exit For

                vCurrentLayer = vWtLayers.ElementAtOrDefault(vCount)
                vNextLayer = vWtLayers.ElementAtOrDefault(vCount + 1)

                If Math.Abs(vNextLayer.Temperature - vCurrentLayer.Temperature) > 1 Then
                    Return vCurrentLayer
                End If
            Next

            ' If no step exceeds 1, the highest layer is returned. With no layers at all, First
            ' throws InvalidOperationException.
            Return vWtLayers.First
        End Function

        ''' <summary>
        ''' Reports an inversion when the first stored wind/temperature layer is warmer than the
        ''' surface, and False when there are no layers.
        ''' </summary>
        Public Function IsInversion() As Boolean
            Select Case Me.WindTemperatureLayers.Count
                Case 0
                    Return False
                Case Else
                    ' Item(0) is the first layer in insertion order, not the lowest by altitude.
                    If Me.WindTemperatureLayers.Item(0).Temperature > Me.Temperature Then
                        Return True
                    Else
                        Return False
                    End If
            End Select
        End Function

    End Class

End Namespace
