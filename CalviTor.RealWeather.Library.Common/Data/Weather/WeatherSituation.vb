' Holds one weather situation for a station, either the current state (ForecastHours 0) or a
' forecast, covering surface wind, visibility, precipitation, clouds, temperature, pressure and a
' list of upper wind/temperature layers. The situation is read from a "situation" XML element by
' _FromXml and written back by ToXml using the same attribute and child names. The query methods
' combine the surface values with the layers: GetWind and GetTemperature interpolate by altitude,
' with the station elevation acting as the ground level, and GetCeiling, GetTropopauseLayer and
' GetNearestWindTemperatureLayer pick single layers. Position is not stored here; the ILocation
' members read and write the station's coordinates, so GetDistance and GetCourse measure from the
' station. ToMetar renders the data as a METAR-like text for debugging.
Imports System.Text
Imports CalviTor.RealWeather.Library.Common.Data.Weather.Effects
Imports CalviTor.RealWeather.Library.Common.Data.Weather.Phenomena
Imports CalviTor.RealWeather.Library.Common.Supporters
Imports System.Xml

Namespace Data.Weather
  ''' <summary>
  ''' ILocation is implemented through private members, so callers reach the position only through
  ''' the interface, and that position is always the station's.
  ''' </summary>
  Public Class WeatherSituation : Implements ILocation


#Region "Getters & Setters"

#Region "Fields"

    ''' <summary>
    ''' Set only by the constructor. Every position, elevation and station code lookup in the class
    ''' goes through this reference, so it must not be Nothing when those members are used.
    ''' </summary>
    Private mStation As WeatherStation = Nothing
    ''' <summary>
    ''' Fixed at construction; GetClone passes it on unchanged.
    ''' </summary>
    Private mForecastHours As Byte = 0

    ''' <summary>
    ''' Both lists are created here and never replaced, so CloudLayers and WindTemperatureLayers
    ''' never return Nothing. Callers add to them directly.
    ''' </summary>
    Private mCloudLayers As List(Of CloudLayer) = New List(Of CloudLayer)
    Private mWindTemperatureLayers As List(Of WindTemperatureLayer) = New List(Of WindTemperatureLayer)

#End Region

#Region "Public Properties"

    Public ReadOnly Property Station() As WeatherStation
      Get
        Return Me.mStation
      End Get
    End Property


    ''' <summary>
    ''' In stunden, 0  momentaufname 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ForecastHours() As Byte
      Get
        Return mForecastHours
      End Get
    End Property
    ''' <summary>
    ''' True only for a ForecastHours value of 0; any forecast offset gives False.
    ''' </summary>
    Public ReadOnly Property IsCurrent() As Boolean
      Get
        Select Case Me.ForecastHours
          Case 0
            Return True
          Case Else
            Return False
        End Select
      End Get
    End Property

#Region "Position (ILocation)"
    ''' <summary>
    ''' The setter writes into the shared station object, so any other situation holding the same
    ''' station sees the new coordinates too.
    ''' </summary>
    Private Property _Latitude() As Single Implements ILocation.Latitude
      Get
        Return Me.Station.Latitude
      End Get
      Set(ByVal value As Single)
        Me.Station.Latitude = value
      End Set
    End Property

    Private Property _Longitude() As Single Implements ILocation.Longitude
      Get
        Return Me.Station.Longitude
      End Get
      Set(ByVal value As Single)
        Me.Station.Longitude = value
      End Set
    End Property
#End Region

#Region "Wind"
    ''' <summary>
    ''' Short.MinValue stays in place until a value is assigned. GetWind clamps a negative speed to
    ''' 0 only for its ground entry.
    ''' </summary>
    Public Property WindDirection() As Short = Short.MinValue

    Public Property WindSpeed() As Short = Short.MinValue


    Public Property WindHasVariableDirection() As Boolean = False

    ''' <summary>
    ''' The from/to pair is written to and read from XML only while WindHasVariableDirection is
    ''' True; otherwise it keeps whatever value it holds.
    ''' </summary>
    Public Property WindVariableDirectionFrom() As Short = 0

    Public Property WindVariableDirectionTo() As Short = 0

    Public Property WindHasGusts() As Boolean = False

    ''' <summary>
    ''' Serialized only while WindHasGusts is True, so after a round trip without gusts it stays at
    ''' its default.
    ''' </summary>
    Public Property WindGustSpeed() As Short = Short.MinValue

    Public Property WindTurbulenceStrength() As PhenomenonStrength = PhenomenonStrength.None
#End Region

#Region "Visibility"
    ''' <summary>
    ''' ToMetar treats 9999 or more as the top of the range and prints either miles or CAVOK instead
    ''' of metres.
    ''' </summary>
    Public Property Visibility() As Integer = Integer.MinValue
#End Region

#Region "Precipitation/Rain/etc"
    Public Property PrecipitationType() As PrecipitationType = PrecipitationType.None

    Public Property PrecipitationStrength() As PhenomenonStrength = PhenomenonStrength.None

    Public Property HasThunderstorm() As Boolean = False
#End Region

#Region "Clouds"
    Public ReadOnly Property CloudLayers() As List(Of CloudLayer)
      Get
        Return Me.mCloudLayers
      End Get
    End Property
    ''' <summary>
    ''' The query is re-run on every enumeration, so it reflects later changes to CloudLayers. It
    ''' yields the lowest base first, which GetCeiling depends on.
    ''' </summary>
    Public ReadOnly Property SortedCloudLayers() As IEnumerable(Of CloudLayer)
      Get
        Return From qLayer As CloudLayer In Me.CloudLayers Order By qLayer.CloudBase Ascending
      End Get
    End Property
#End Region

#Region "Temperature"
    Public Property Temperature() As Short = Short.MinValue

    Public Property DewPoint() As Short = Short.MinValue

    ''' <summary>
    ''' Temperature minus dew point, e.g. 15 and 9 give 6; if neither has been set, the two
    ''' Short.MinValue defaults cancel to 0.
    ''' </summary>
    Public ReadOnly Property Spread() As Short
      Get
        Return Me.Temperature - Me.DewPoint
      End Get
    End Property

#End Region

#Region "Pressure"
    ''' <summary>
    ''' Defaults to 1013 and is printed by ToMetar as "Q" plus four digits.
    ''' </summary>
    Public Property Pressure() As Short = 1013
#End Region

#Region "Tropopause Layers"
    Public ReadOnly Property WindTemperatureLayers() As List(Of WindTemperatureLayer)
      Get
        Return Me.mWindTemperatureLayers
      End Get
    End Property

#End Region

#Region "Turbulence"

    ''' <summary>
    ''' GetClone copies this reference rather than cloning it, so clones share the same
    ''' TurbulenceEffect instance.
    ''' </summary>
    Public Property TurbulenceEffect() As TurbulenceEffect = Nothing
#End Region

#End Region

#End Region

#Region "Methods"

#Region "Constructors / Initialization"
    Public Sub New(ByVal pStation As WeatherStation, ByVal pForecastHours As Byte)
      mStation = pStation
      mForecastHours = pForecastHours
    End Sub
#End Region

#Region "Import/Export"
    ''' <summary>
    ''' GetAttribute returns an empty string for a missing attribute, which the Convert calls reject
    ''' with an exception, so every attribute is required except wind_turb and the two conditional
    ''' groups. Booleans are parsed from the "True"/"False" text that ToXml writes.
    ''' </summary>
    Friend Shared Function _FromXml(ByVal pXmlElement As XmlElement, ByVal pStation As WeatherStation) As WeatherSituation
      ' The station is supplied by the caller; only the forecast hours come from the element.
      Dim _Situation As New WeatherSituation(pStation, Convert.ToByte(pXmlElement.GetAttribute("hours")))

      With _Situation
        'Wind
        .WindDirection = Convert.ToInt16(pXmlElement.GetAttribute("wind_dir"))
        .WindSpeed = Convert.ToInt16(pXmlElement.GetAttribute("wind_speed"))
        .WindHasVariableDirection = Convert.ToBoolean(pXmlElement.GetAttribute("wind_var"))
        ' The expression is True exactly when the flag is set, so the from/to attributes are only
        ' read when ToXml would have written them.
        If Not (.WindHasVariableDirection) = False Then
          .WindVariableDirectionFrom = Convert.ToInt16(pXmlElement.GetAttribute("wind_var_from"))
          .WindVariableDirectionTo = Convert.ToInt16(pXmlElement.GetAttribute("wind_var_to"))
        End If
        .WindHasGusts = Convert.ToBoolean(pXmlElement.GetAttribute("wind_gusts_present"))
        If Not (.WindHasGusts) = False Then
          .WindGustSpeed = Convert.ToInt16(pXmlElement.GetAttribute("wind_gusts"))
        End If

        If pXmlElement.HasAttribute("wind_turb") Then
          ' The strength is stored as its numeric byte value and cast back to the enum.
          .WindTurbulenceStrength = CType(Convert.ToByte(pXmlElement.GetAttribute("wind_turb")), PhenomenonStrength)
        Else
          .WindTurbulenceStrength = PhenomenonStrength.None
        End If

        'Visibility
        .Visibility = Convert.ToInt32(pXmlElement.GetAttribute("visibility"))

        'Precipitation
        .PrecipitationType = CType(Convert.ToByte(pXmlElement.GetAttribute("precip_type")), PrecipitationType)
        .PrecipitationStrength = CType(Convert.ToByte(pXmlElement.GetAttribute("precip_strength")), PhenomenonStrength)
        .HasThunderstorm = Convert.ToBoolean(pXmlElement.GetAttribute("thunderstorm"))

        'Temperature/Dewpoint
        .Temperature = Convert.ToInt16(pXmlElement.GetAttribute("temperature"))
        .DewPoint = Convert.ToInt16(pXmlElement.GetAttribute("dewpoint"))

        'Pressure
        .Pressure = Convert.ToInt16(pXmlElement.GetAttribute("pressure"))


        ' Only element children are examined; text and comment nodes are skipped. Names are
        ' matched case-insensitively, and unrecognised elements are ignored. Layers are appended
        ' in document order, so several "clouds" or "temp" elements would all add to the same
        ' list.
        For Each _Node As XmlNode In pXmlElement.ChildNodes
          If _Node.NodeType = XmlNodeType.Element Then
            Dim _ChildElement As XmlElement = DirectCast(_Node, XmlElement)

            Select Case _ChildElement.Name.ToLower()
              Case "clouds"
                For Each _CloudLayerNode As XmlNode In _ChildElement.ChildNodes
                  If _CloudLayerNode.NodeType = XmlNodeType.Element Then
                    .CloudLayers.Add(Phenomena.CloudLayer._FromXml(DirectCast(_CloudLayerNode, XmlElement)))
                  End If
                Next
              Case "temp"
                For Each _TempLayerNode As XmlNode In _ChildElement.ChildNodes
                  If _TempLayerNode.NodeType = XmlNodeType.Element Then
                    .WindTemperatureLayers.Add(Phenomena.WindTemperatureLayer._FromXml(DirectCast(_TempLayerNode, XmlElement)))
                  End If
                Next
              Case "turbulence"
                ' If several turbulence elements appear, the last one read replaces the earlier
                ' ones.
                _Situation.TurbulenceEffect = TurbulenceEffect._FromXml(_ChildElement)
            End Select

          End If
        Next
      End With

      Return _Situation
    End Function

    ''' <summary>
    ''' Writes the counterpart of _FromXml into an element created by pXmlDoc; the caller must
    ''' attach the returned element. Child lists and turbulence are written only when present, which
    ''' matches _FromXml treating them as optional.
    ''' </summary>
    Friend Function ToXml(ByVal pXmlDoc As XmlDocument) As XmlElement
      Dim _XmlElement As XmlElement = pXmlDoc.CreateElement("situation")
      With _XmlElement
        ' Boolean values go out through ToString as "True"/"False", the form Convert.ToBoolean
        ' accepts on reading.
        .SetAttribute("hours", Me.ForecastHours.ToString())
        'WIND
        .SetAttribute("wind_dir", Me.WindDirection.ToString())
        .SetAttribute("wind_speed", Me.WindSpeed.ToString())
        .SetAttribute("wind_var", Me.WindHasVariableDirection.ToString())

        ' The optional attributes are emitted under the same flags _FromXml checks, keeping the
        ' two methods symmetric.
        If (Me.WindHasVariableDirection = True) Then
          .SetAttribute("wind_var_from", Me.WindVariableDirectionFrom.ToString())
          .SetAttribute("wind_var_to", Me.WindVariableDirectionTo.ToString())
        End If

        .SetAttribute("wind_gusts_present", Me.WindHasGusts.ToString())

        If (Me.WindHasGusts = True) Then
          .SetAttribute("wind_gusts", Me.WindGustSpeed.ToString())
        End If

        ' wind_turb is always written, even for None, so a re-read never relies on the
        ' missing-attribute fallback.
        .SetAttribute("wind_turb", Convert.ToByte(Me.WindTurbulenceStrength).ToString())

        'Visibility
        .SetAttribute("visibility", Me.Visibility.ToString())

        'Precipitation
        .SetAttribute("precip_type", Convert.ToByte(Me.PrecipitationType).ToString())
        .SetAttribute("precip_strength", Convert.ToByte(Me.PrecipitationStrength).ToString())
        .SetAttribute("thunderstorm", Me.HasThunderstorm.ToString())

        'CLOUDS
        If (Me.CloudLayers.Count > 0) Then
          Dim _CloudsXml As XmlElement = pXmlDoc.CreateElement("clouds")
          For Each _CurrentCloudLayer As CloudLayer In Me.CloudLayers
            _CloudsXml.AppendChild(_CurrentCloudLayer.ToXmlElement(pXmlDoc))
          Next
          _XmlElement.AppendChild(_CloudsXml)
        End If

        'Wind/Temperature Layers
        If (Me.WindTemperatureLayers.Count > 0) Then
          Dim _TempkXml As XmlElement = pXmlDoc.CreateElement("temp")
          For Each _CurrentCloudLayer As WindTemperatureLayer In Me.WindTemperatureLayers
            _TempkXml.AppendChild(_CurrentCloudLayer.ToXmlElement(pXmlDoc))
          Next
          _XmlElement.AppendChild(_TempkXml)
        End If

        'Turbulence
        If (Me.TurbulenceEffect IsNot Nothing) Then
          _XmlElement.AppendChild(Me.TurbulenceEffect.ToXml(pXmlDoc))
        End If

        'TEMP/DEWP
        .SetAttribute("temperature", Me.Temperature.ToString())
        .SetAttribute("dewpoint", Me.DewPoint.ToString())

        'QNH
        .SetAttribute("pressure", Me.Pressure.ToString())

      End With
      Return _XmlElement
    End Function

#End Region

    ''' <summary>
    ''' Walks layers from the lowest base up and returns the first Broken or Overcast base, e.g. FEW
    ''' 1500, BKN 3000, OVC 5000 gives 3000. Returns Integer.MaxValue when no layer is Broken or
    ''' Overcast, including when there are no layers at all.
    ''' </summary>
    Public Function GetCeiling() As Integer
      Dim _LowestCloudBase As Integer = Integer.MaxValue

      For Each _CloudLayer As CloudLayer In Me.SortedCloudLayers
        Select Case _CloudLayer.CloudCoverage
          Case Phenomena.CloudCoverage.Broken
            _LowestCloudBase = _CloudLayer.CloudBase
            Exit For
          Case Phenomena.CloudCoverage.Overcast
            _LowestCloudBase = _CloudLayer.CloudBase
            Exit For
        End Select
      Next

      Return _LowestCloudBase
    End Function


    ''' <summary>
    ''' for debug
    ''' </summary>
    ''' <returns>METAR-like string</returns>
    ''' <remarks></remarks>
    Friend Function ToMetar(ByVal pDate As DateTime, Optional ByVal pIncludeStation As Boolean = False, Optional ByVal pUseMiles As Boolean = False, Optional ByVal pUseFeet As Boolean = False) As String
      Dim _MetarString As New StringBuilder

      Dim _SortiertByCloudbase As IEnumerable(Of CloudLayer)

      Dim _StringBeginnBeijahresaenderung As String = String.Empty


      'station
      If pIncludeStation = True Then
        _MetarString.Append(Me.Station.Code)
        _MetarString.Append(Space(1))

        ' Day, hour and minute are each two digits, e.g. the 5th at 09:30 gives "050930Z".
        _MetarString.Append(pDate.Day.ToString("00"))
        _MetarString.Append(pDate.Hour.ToString("00"))
        _MetarString.Append(pDate.Minute.ToString("00"))
        _MetarString.Append("Z ")
      End If


      'WIND
      _MetarString.Append(Me.WindDirection.ToString("000"))
      _MetarString.Append(Me.WindSpeed.ToString("00"))

      If (Me.WindHasGusts) Then
        _MetarString.Append("G")
        _MetarString.Append(Me.WindGustSpeed.ToString("00"))
      End If

      _MetarString.Append("KT ")
      ' The variable-direction group follows the KT group, e.g. "240V300 ".
      If (Me.WindHasVariableDirection) Then
        _MetarString.Append(Me.WindVariableDirectionFrom.ToString("000"))
        _MetarString.Append("V")
        _MetarString.Append(Me.WindVariableDirectionTo.ToString("000"))
        _MetarString.Append(Space(1))
      End If
      'Visibility
      If (Me.Visibility >= 9999) Then
        If pUseMiles Then
          _MetarString.Append((Me.Visibility / 1609.344).ToString("00") + "SM")
        Else
          _MetarString.Append("CAVOK")
        End If
        _MetarString.Append(Space(1))

      Else
        _MetarString.Append(Me.Visibility.ToString("0000"))
        _MetarString.Append(Space(1))
      End If

      ' The intensity sign is written before the weather group; any strength other than Low or
      ' Strong adds nothing.
      Select Case PrecipitationStrength
        Case PhenomenonStrength.Low
          _MetarString.Append("-")
        Case PhenomenonStrength.Strong
          _MetarString.Append("+")
      End Select

      ' The thunderstorm and precipitation codes are concatenated, e.g. thunderstorm with rain
      ' gives "TSRA". The group is appended only if at least one part applies.
      If (Me.HasThunderstorm) Then
        _StringBeginnBeijahresaenderung = "TS"
      End If

      Select Case Me.PrecipitationType
        Case PrecipitationType.Rain
          _StringBeginnBeijahresaenderung &= "RA"
        Case PrecipitationType.Snow
          _StringBeginnBeijahresaenderung &= "SN"
      End Select

      If (_StringBeginnBeijahresaenderung.Length > 0) Then
        _MetarString.Append(_StringBeginnBeijahresaenderung & Space(1))
      End If

      Dim _HasClouds As Boolean = False

      ' Miles mode lists every layer. Otherwise a layer is kept if its base is at most 10000 or it
      ' is Cumulonimbus or CumulusCongestus, and Cirrus is always dropped, e.g. a Cumulonimbus at
      ' 12000 stays while Cirrus at 8000 goes.
      If pUseMiles = True Then
        _SortiertByCloudbase = From qLayer As CloudLayer In Me.CloudLayers
                               Order By qLayer.CloudBase Ascending
      Else
        _SortiertByCloudbase = From qLayer As CloudLayer In Me.CloudLayers
                               Where (qLayer.CloudBase <= 10000 OrElse qLayer.CloudType = CloudType.Cumulonimbus OrElse qLayer.CloudType = CloudType.CumulusCongestus) AndAlso qLayer.CloudType <> CloudType.Cirrus
                               Order By qLayer.CloudBase Ascending
      End If

      For Each _CloudLayer As CloudLayer In _SortiertByCloudbase
        _HasClouds = True
        Select Case _CloudLayer.CloudCoverage
          Case Phenomena.CloudCoverage.Few
            _MetarString.Append("FEW")
          Case Phenomena.CloudCoverage.Scattered
            _MetarString.Append("SCT")
          Case Phenomena.CloudCoverage.Broken
            _MetarString.Append("BKN")
          Case Phenomena.CloudCoverage.Overcast
            _MetarString.Append("OVC")
        End Select

        ' The base is divided by 100 and padded to three digits, e.g. 2500 gives "025".
        _MetarString.Append((_CloudLayer.CloudBase / 100).ToString("000"))

        ' CB and TCU suffixes are always added. The Cirrus, Stratus and Cumulus suffixes appear
        ' only when both pUseMiles and pUseFeet are set, and they depend on the base plus the
        ' station's ElevationFeet.
        Select Case _CloudLayer.CloudType
          Case Phenomena.CloudType.Cirrus 'CIRRUS
            If pUseMiles = True Then
              If pUseFeet = True Then
                Dim _CeilingAMSL As Integer = _CloudLayer.CloudBase + Station.ElevationFeet
                ' Example: a base of 20000 with an elevation of 1000 gives 21000, which is below
                ' 26000, so "AC" is appended.
                If _CeilingAMSL < 26000 Then
                  _MetarString.Append("AC")
                ElseIf _CeilingAMSL >= 26000 AndAlso _CeilingAMSL <= 35500 Then
                  _MetarString.Append("TC")
                ElseIf _CeilingAMSL > 35500 Then
                  _MetarString.Append("MXC")
                End If
              End If
            End If
          Case Phenomena.CloudType.Stratus 'STRTUS
            If pUseMiles = True Then
              If pUseFeet = True Then
                If _CloudLayer.CloudBase + Station.ElevationFeet < 7000 Then
                  ' Below 7000 the suffix alternates on whether the base value is even or odd.
                  If _CloudLayer.CloudBase Mod 2 = 0 Then
                    _MetarString.Append("RW")
                  Else
                    _MetarString.Append("RR")
                  End If
                Else
                  If PrecipitationType <> 0 AndAlso CByte(PrecipitationStrength) >= 2 Then
                    _MetarString.Append("ST")
                  Else
                    _MetarString.Append("SC")
                  End If
                End If
              End If
            End If
          Case Phenomena.CloudType.Cumulus 'CUMULUS
            If pUseMiles = True Then
              If pUseFeet = True Then
                If _CloudLayer.CloudBase + Station.ElevationFeet < 7000 Then
                  _MetarString.Append("FG")
                Else
                  _MetarString.Append("NP")
                End If
              End If
            End If
          Case Phenomena.CloudType.Cumulonimbus
            _MetarString.Append("CB")
          Case Phenomena.CloudType.CumulusCongestus
            _MetarString.Append("TCU")
        End Select
        _MetarString.Append(Space(1))
      Next

      ' NSC is written when no layer passed the filter above, not only when the list is empty.
      If _HasClouds = False Then
        _MetarString.Append("NSC")
        _MetarString.Append(Space(1))
      End If

      ' Negative values get an "M" prefix and are printed by absolute value in two digits, e.g. -3
      ' and -7 give "M03/M07".
      If Me.Temperature < 0 Then
        _MetarString.Append("M")
      End If

      _MetarString.Append(Math.Abs(Me.Temperature).ToString("00"))
      _MetarString.Append("/")

      If Me.DewPoint < 0 Then
        _MetarString.Append("M")
      End If
      _MetarString.Append(Math.Abs(Me.DewPoint).ToString("00"))
      _MetarString.Append(Space(1))

      _MetarString.Append("Q")
      _MetarString.Append(Me.Pressure.ToString("0000"))

      Return _MetarString.ToString()
    End Function
    ''' <summary>
    ''' Relies on the enum's numeric order, returning the highest coverage present. Returns Unknown
    ''' when there are no layers or none ranks above Unknown.
    ''' </summary>
    Public Function GetMaximumCloudCoverage() As CloudCoverage
      Dim _MaximaleBewoelkung As CloudCoverage = CloudCoverage.Unknown
      For Each _CloudLayer As Phenomena.CloudLayer In Me.CloudLayers
        If _CloudLayer.CloudCoverage > _MaximaleBewoelkung Then
          _MaximaleBewoelkung = _CloudLayer.CloudCoverage
        End If
      Next
      Return _MaximaleBewoelkung
    End Function

    ''' <summary>
    ''' Builds an altitude-keyed table that starts with a synthetic ground entry at the station
    ''' elevation (surface temperature, surface direction, speed clamped to at least 0), followed by
    ''' the layers in ascending altitude. Dictionary.Add rejects repeated keys, so layer altitudes
    ''' must differ from each other and from the station elevation. At least one layer must exist,
    ''' because First and Last are called on the sorted layers.
    ''' </summary>
    Public Function GetWind(ByVal pAltitude As Integer) As WindInformation

      Dim _AltitudeValueSet As New Dictionary(Of Integer, WindTemperatureLayer)

      'Beginn der Höhenwerte
      'Die Werte beziehen sich immer auf MSL

      Dim _IsMoeglicheMitteilung1 As IEnumerable(Of WindTemperatureLayer) = From qLayer As WindTemperatureLayer In Me.WindTemperatureLayers Order By qLayer.Altitude Ascending

      _AltitudeValueSet.Add(CType(Station.Elevation, Integer), New WindTemperatureLayer(0, Temperature, WindDirection, CByte(IIf(WindSpeed < 0, 0, WindSpeed)), 0))

      For Each _CurrentPart In _IsMoeglicheMitteilung1
        _AltitudeValueSet.Add(_CurrentPart.Altitude, _CurrentPart)
      Next

      ' Any altitude up to the lowest layer returns the raw surface wind with the ground entry.
      ' The Values(0) lookup takes the entry added first, which is the ground entry, so no
      ' interpolation happens below the lowest layer.
      If (pAltitude <= _IsMoeglicheMitteilung1.First.Altitude) Then
        Return New WindInformation(WindDirection, WindSpeed, _AltitudeValueSet.Values(0))
      ElseIf (pAltitude >= _IsMoeglicheMitteilung1.Last.Altitude) Then
        Return New WindInformation(_IsMoeglicheMitteilung1.Last.WindDirection, _IsMoeglicheMitteilung1.Last.WindSpeed, _IsMoeglicheMitteilung1.Last)
      End If

      Dim _ValuePartList As New List(Of KeyValuePair(Of Integer, WindTemperatureLayer))


      For Each _CurrentPart In _AltitudeValueSet
        _ValuePartList.Add(_CurrentPart)
      Next

      Dim _Part1 As New KeyValuePair(Of Integer, WindTemperatureLayer)
      Dim _Part2 As New KeyValuePair(Of Integer, WindTemperatureLayer)

      _Part1 = _ValuePartList(0)

      ' Walks consecutive pairs in the order they were added: ground, then each layer upward.
      For i As Integer = 1 To (_AltitudeValueSet.Count - 1)
        _Part2 = _ValuePartList(i)

        If (pAltitude >= _Part1.Key AndAlso pAltitude <= _Part2.Key) Then
          ' The exact-match returns come before the weighting so that neither distance below can
          ' be zero in a division.
          If (pAltitude = _Part1.Key) Then
            Return New WindInformation(_Part1.Value.WindDirection, _Part1.Value.WindSpeed, _Part1.Value)
          End If
          If (pAltitude = _Part2.Key) Then
            Return New WindInformation(_Part2.Value.WindDirection, _Part2.Value.WindSpeed, _Part2.Value)
          End If

          ' The speed is an inverse-distance weighted mean. Example: 20 kt at 3000 and 40 kt at
          ' 6000, queried at 4000, gives weights 1/1000 and 1/2000, so (20·0.001 + 40·0.0005) /
          ' 0.0015 ≈ 26.7, which rounds to 27.
          Dim _Quotient2 As Decimal = New Decimal(1 / (_Part2.Key - pAltitude))
          Dim _Quotient1 As Decimal = New Decimal(1 / (pAltitude - _Part1.Key))

          Dim _WindSpeed As Integer = CInt(((_Part2.Value.WindSpeed * _Quotient2) + (_Part1.Value.WindSpeed * _Quotient1)) / (_Quotient2 + _Quotient1))

          ' The direction moves linearly from the lower entry: the shortest course difference is
          ' scaled by the fraction d1/(d1+d2). For example, a 1/3 fraction of a 60° difference
          ' gives 20° before multiplying by the course-change factor.
          _Quotient2 = New Decimal((_Part2.Key - pAltitude))
          _Quotient1 = New Decimal((pAltitude - _Part1.Key))
          Dim _ChangeInCourseDeg As Single = GeographicalSupporter.GetShortestCourseDifference(_Part2.Value.WindDirection, _Part1.Value.WindDirection)

          _ChangeInCourseDeg = (_ChangeInCourseDeg / (_Quotient2 + _Quotient1)) * _Quotient1

          _ChangeInCourseDeg *= GeographicalSupporter.GetCourseChangeFactor(_Part1.Value.WindDirection, _Part2.Value.WindDirection)

          Dim _WindDirectionInDegrees As Integer

          _WindDirectionInDegrees = _Part1.Value.WindDirection + _ChangeInCourseDeg

          ' Brings the result back toward 0–360, e.g. 350 + 20 = 370 becomes 10 and -15 becomes
          ' 345.
          If _WindDirectionInDegrees < 0 Then
            _WindDirectionInDegrees += 360
          End If
          If _WindDirectionInDegrees > 360 Then
            _WindDirectionInDegrees -= 360
          End If


          ' The reported layer is the nearer of the pair; when the distances are equal, the upper
          ' layer (_Part2) is chosen.
          If (_Quotient2 > _Quotient1) Then
            Return New WindInformation(CShort(_WindDirectionInDegrees), CShort(_WindSpeed), _Part1.Value)
          Else
            Return New WindInformation(CShort(_WindDirectionInDegrees), CShort(_WindSpeed), _Part2.Value)
          End If

        End If
        _Part1 = _Part2
      Next

      ' Reached only when no consecutive pair brackets the altitude; both values are
      ' Short.MinValue and no layer is given.
      Return New WindInformation(Short.MinValue, Short.MinValue, Nothing) 'Return wegen erforderlich
    End Function

    ''' <summary>
    ''' Copies every scalar value, clones each cloud and wind/temperature layer individually, and
    ''' attaches the copy to pStation with the same forecast hours. The TurbulenceEffect is shared,
    ''' not cloned.
    ''' </summary>
    Public Function GetClone(ByVal pStation As WeatherStation) As WeatherSituation
      Dim _NewSituation As New WeatherSituation(pStation, Me.ForecastHours)
      With _NewSituation
        'Wind
        .WindDirection = Me.WindDirection
        .WindSpeed = Me.WindSpeed
        .WindHasVariableDirection = Me.WindHasVariableDirection
        .WindVariableDirectionFrom = Me.WindVariableDirectionFrom
        .WindVariableDirectionTo = Me.WindVariableDirectionTo
        .WindHasGusts = Me.WindHasGusts
        .WindGustSpeed = Me.WindGustSpeed
        .WindTurbulenceStrength = Me.WindTurbulenceStrength

        'Visibility
        .Visibility = Me.Visibility

        'Precipitation
        .PrecipitationType = Me.PrecipitationType
        .PrecipitationStrength = Me.PrecipitationStrength
        .HasThunderstorm = Me.HasThunderstorm

        'Temperature/Dewpoint
        .Temperature = Me.Temperature
        .DewPoint = Me.DewPoint

        'Pressure
        .Pressure = Me.Pressure

        'Turbulence
        .TurbulenceEffect = Me.TurbulenceEffect

        'Clouds
        For Each _CurrentLayer As CloudLayer In Me.CloudLayers
          .CloudLayers.Add(_CurrentLayer.GetClone())
        Next
        For Each _CurrentLayer As Phenomena.WindTemperatureLayer In Me.WindTemperatureLayers
          .WindTemperatureLayers.Add(_CurrentLayer.GetClone())
        Next
      End With
      Return _NewSituation
    End Function

#Region "Distance / Course"
    ''' <summary>
    ''' Both measurements pass this instance as an ILocation, so they use the station's coordinates.
    ''' </summary>
    Public Function GetDistance(ByVal pLocation As ILocation) As Single
      Return GeographicalSupporter.GetDistance(Me, pLocation)
    End Function
    Public Function GetCourse(ByVal pLocation As ILocation) As Single
      Return GeographicalSupporter.GetCourse(Me, pLocation)
    End Function
#End Region


    ''' <summary>
    ''' Uses only the stored layers, without a ground entry. Returns Nothing when the list is empty
    ''' and clamps to the lowest or highest layer outside their range. Otherwise it returns
    ''' whichever of the bracketing pair is closer, with ties going to the upper one, e.g. layers at
    ''' 3000 and 6000 queried at 4500 give 6000.
    ''' </summary>
    Public Function GetNearestWindTemperatureLayer(ByVal pAltitude As Integer) As WindTemperatureLayer

      Dim _WindTemperatureLayersInclusiveBodenwerte As IEnumerable(Of WindTemperatureLayer) = From qLayer As WindTemperatureLayer In Me.WindTemperatureLayers Order By qLayer.Altitude Ascending

      Dim _WindTemperatureLayerList As IEnumerable(Of WindTemperatureLayer) = _WindTemperatureLayersInclusiveBodenwerte

      If (_WindTemperatureLayerList.Count = 0) Then
        Return Nothing
      End If

      If pAltitude <= _WindTemperatureLayerList.First.Altitude Then
        Return _WindTemperatureLayerList.First
      End If

      If pAltitude >= _WindTemperatureLayerList.Last.Altitude Then
        Return _WindTemperatureLayerList.Last
      End If


      Dim i As Integer = 0

      Dim _Part1 As WindTemperatureLayer
      Dim _Part2 As WindTemperatureLayer = Nothing

      _Part1 = _WindTemperatureLayerList.First

      For i = 1 To (_WindTemperatureLayerList.Count - 1)
        _Part2 = _WindTemperatureLayerList(i)

        If (pAltitude >= _Part1.Altitude AndAlso pAltitude <= _Part2.Altitude) Then
          If (Math.Abs(_Part2.Altitude - pAltitude) <= Math.Abs(_Part1.Altitude - pAltitude)) Then
            Return _Part2
          Else
            Return _Part1
          End If
        End If
        _Part1 = _Part2
      Next
    End Function
    ''' <summary>
    ''' Interpolates linearly between a ground entry (station elevation, surface temperature) and
    ''' the layers sorted by altitude. Unlike GetWind, layers whose altitude repeats an existing key
    ''' are skipped. At least one layer is needed for the Last call, unless the altitude is at or
    ''' below the station elevation.
    ''' </summary>
    Public Function GetTemperature(ByVal pAltitude As Integer) As Short

      Dim _AltitudeValueSet As New Dictionary(Of Integer, Short)
      Dim _ValuePartList As New List(Of KeyValuePair(Of Integer, Short))
      Dim _WindTemperatureLayersInclusiveBodenwerte As IEnumerable(Of WindTemperatureLayer) = From qLayer As WindTemperatureLayer In Me.WindTemperatureLayers Order By qLayer.Altitude Ascending

      _AltitudeValueSet.Add(CType(Station.Elevation, Integer), Temperature)

      For Each _CurrentPart In _WindTemperatureLayersInclusiveBodenwerte
        If _AltitudeValueSet.ContainsKey(_CurrentPart.Altitude) = False Then
          _AltitudeValueSet.Add(_CurrentPart.Altitude, _CurrentPart.Temperature)
        End If
      Next

      ' Checked before the table is used, so any altitude at or below the station elevation
      ' returns the surface temperature.
      If pAltitude <= Station.Elevation Then
        Return Temperature
      End If


      If pAltitude >= _WindTemperatureLayersInclusiveBodenwerte.Last.Altitude Then
        Return _WindTemperatureLayersInclusiveBodenwerte.Last.Temperature
      End If


      For Each _CurrentPart In _AltitudeValueSet
        _ValuePartList.Add(_CurrentPart)
      Next

      Dim _Part1 As New KeyValuePair(Of Integer, Short)
      Dim _Part2 As New KeyValuePair(Of Integer, Short)

      _Part1 = _ValuePartList(0)

      For i As Integer = 1 To (_AltitudeValueSet.Count - 1)
        _Part2 = _ValuePartList(i)

        If (pAltitude >= _Part1.Key AndAlso pAltitude <= _Part2.Key) Then
          ' Example: 15° at 500 and 5° at 5500, queried at 3000, gives 15 + (-10/5000)·2500 = 10.
          ' The fractional result is converted back to Short on return.
          Return _Part1.Value + (((_Part2.Value - _Part1.Value) / (_Part2.Key - _Part1.Key)) * (pAltitude - _Part1.Key))
        End If
        _Part1 = _Part2
      Next
      ' Reached only when no consecutive pair brackets the altitude.
      Return Short.MinValue
    End Function


#Region "Tropopause"
    ''' <summary>
    ''' Scans layers from the highest altitude downward and returns the first one whose temperature
    ''' differs from the next lower layer by more than 1 degree. Example: -56 at 40000, -56 at 35000
    ''' and -45 at 30000 returns the 35000 layer. If no such step exists, or there is only one
    ''' layer, the highest layer is returned. The list must not be empty, because First is then
    ''' called.
    ''' </summary>
    Public Function GetTropopauseLayer() As WindTemperatureLayer
      Dim _Schutzzaehler2 As Integer = 0
      Dim _AktuellerPart As WindTemperatureLayer = Nothing
      Dim _TropopauseLayer As WindTemperatureLayer = Nothing

      Dim _IsMoeglicheMitteilung1 As IEnumerable(Of WindTemperatureLayer) = From qLayer As WindTemperatureLayer In Me.WindTemperatureLayers Order By qLayer.Altitude Descending

      ' The loop stops before the last index, so it only compares pairs that both exist.
      Do Until _Schutzzaehler2 + 1 > _IsMoeglicheMitteilung1.Count - 1
        _AktuellerPart = _IsMoeglicheMitteilung1(_Schutzzaehler2)
        If (Math.Abs(_IsMoeglicheMitteilung1(_Schutzzaehler2 + 1).Temperature - _AktuellerPart.Temperature) > 1) Then
          _TropopauseLayer = _AktuellerPart
          Exit Do
        End If
        _Schutzzaehler2 += 1
      Loop

      If _TropopauseLayer Is Nothing Then
        _TropopauseLayer = _IsMoeglicheMitteilung1.First
      End If
      Return _TropopauseLayer
    End Function
#End Region

#Region "Inversion"
    ''' <summary>
    ''' Compares the first layer in stored order, not sorted by altitude, with the surface
    ''' temperature, e.g. a surface of 5 and a first layer of 8 give True. With no layers, the
    ''' result is False.
    ''' </summary>
    Public Function IsInversion() As Boolean
      Select Case Me.WindTemperatureLayers.Count
        Case 0
          Return False
        Case Else
          If (Me.WindTemperatureLayers(0).Temperature > Me.Temperature) Then
            Return True
          Else
            Return False
          End If
      End Select
    End Function
#End Region

#End Region

#Region "Wind Information"
    ''' <summary>
    ''' Returned by GetWind: the direction and speed at the requested altitude, plus the layer
    ''' nearest to it. NearestLayer is Nothing only in GetWind's fallback result.
    ''' </summary>
    Public Structure WindInformation
      Public Property Direction() As Short

      Public Property Speed() As Short

      Public Property NearestLayer() As WindTemperatureLayer

      Public Sub New(ByVal pDirection As Short, ByVal pSpeed As Short, ByVal pNearestLayer As WindTemperatureLayer)
        Me.Direction = pDirection
        Me.Speed = pSpeed
        Me.NearestLayer = pNearestLayer
      End Sub
    End Structure
#End Region


  End Class
End Namespace
