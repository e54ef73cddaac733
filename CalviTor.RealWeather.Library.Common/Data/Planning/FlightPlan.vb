' Loads a route of waypoints from one of several text or XML layouts, links each waypoint to its
' nearest weather situation, and then flies a climb, cruise and descent profile over it to work
' out altitudes, leg times, winds, temperatures and turbulence. Load detects the layout, runs the
' matching reader, fills in missing end altitudes from station elevations, computes leg distances
' and links weather. ApplyProfile must run after Load, because it relies on those distances, on
' the stored weather collection and on the linked situations. It inserts top-of-climb and
' top-of-descent points into the shared Waypoints list and fills the average properties, which
' CreateWeatherReport, CreateFlightPlan and the wind exports then read.
#Region " Imports directives "

Imports System.Drawing
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports System.Xml
Imports CalviTor.RealWeather.Library.Common.Data.Planning.Profiles
Imports CalviTor.RealWeather.Library.Common.Data.Weather
Imports CalviTor.RealWeather.Library.Common.Data.Weather.Phenomena
Imports CalviTor.RealWeather.Library.Common.Environment
Imports CalviTor.RealWeather.Library.Common.Supporters

#End Region

Namespace Data.Planning

  ''' <summary>
  ''' A route together with the results of flying a profile over it. The New FlightPlan created
  ''' inside each reader holds only waypoints; it becomes usable once Load has attached the weather
  ''' collection, computed the distances and linked the situations.
  ''' </summary>
  Public Class FlightPlan

#Region " Private types "

    ''' <summary>
    ''' The layout reported by GetWaypointFormat; Load chooses the matching reader from it, and
    ''' Unknown makes Load return Nothing.
    ''' </summary>
    Friend Enum WaypointFormat As Byte
      ' This file type isn't supported
      Unknown = 0
      SimpleTxt = 1
      Xml = 2
      ''' <summary>
      ''' Same line-based text family as SimpleTxt, but read by the overload that needs the weather
      ''' collection to turn station codes into departure and destination points.
      ''' </summary>
      StationTxt = 3
      ''' <summary>
      ''' Line-based layout with a waypoint count on the third line; ReadXmlFileOrYear8 reads it,
      ''' whatever its name suggests.
      ''' </summary>
      Route = 4
    End Enum

    ''' <summary>
    ''' One per-mile sample produced by CalculateSteps, holding the true air speed and the altitude
    ''' reached after that mile; it carries no wind data.
    ''' </summary>
    Private Class WindSampleWithTas
      Friend Property Tas As Integer = 0
      Friend Property Altitude As Integer = 0
    End Class

#End Region

#Region " Private class-level members "

    ' Indicates whether this FlightPlan is calculated
    Private _IsCalculated As Boolean = False

    ' Total distance of all segments
    Private _TotalDistance As Integer = 0

    ' Total duration of this FlightPlan in minutes
    Private _TotalMinutes As Integer = 0

    ' Average headwind component
    Private _HeadwindComponent As Integer = 0

    ' Average wind direction of total route
    Private _TotalAverageWindDirection As Integer = 0
    ' Average wind speed of total route in knots
    Private _TotalAverageWindSpeed As Integer = 0
    ' Average temperature of total route
    Private _TotalAverageTemperature As Integer = 0
    ''' <summary>
    ''' Average ISA standard temperature over the same per-mile samples as _TotalAverageTemperature;
    ''' CreateFlightPlan subtracts it from that average to show the ISA deviation.
    ''' </summary>
    Private _TotalAverageIsaTemperature As Integer = 0

    ' Average wind direction during cruise of this FlightPlan
    Private _CruiseAverageWindDirection As Integer = 0
    ' Average wind speed during cruise of this FlightPlan in knots
    Private _CruiseAverageWindSpeed As Integer = 0
    ' Average temperature during cruise of this FlightPlan
    Private _CruiseAverageTemperature As Integer = 0
    ''' <summary>
    ''' Cruise-phase counterpart of _TotalAverageIsaTemperature; ApplyProfile sets it to
    ''' Integer.MinValue when no mile was flown in cruise.
    ''' </summary>
    Private _CruiseAverageIsaTemperature As Integer = 0

    ' All waypoints in this FlightPlan
    Private _Waypoints As New List(Of FlightPlanWaypoint)

    ' The cruise altitude of this FlightPlan
    Private _CruiseAltitude As Integer = 0

    ' The weathercollection which was used for this FlightPlan
    Private _WeatherCollection As Weather.WeatherCollection = Nothing

#End Region

#Region " Public properties "

    ''' <summary>
    ''' Set to True at the end of a successful ApplyProfile; an ApplyProfile call that returns False
    ''' does not clear it.
    ''' </summary>
    Public Property IsCalculated As Boolean
      Get
        Return _IsCalculated
      End Get
      Private Set(ByVal value As Boolean)
        _IsCalculated = value
      End Set
    End Property

    ''' <summary>
    ''' ApplyProfile requires this to be at least the original altitude of the first and last
    ''' waypoint. Of the readers, only the XML reader fills it from the file; the others leave it to
    ''' the caller.
    ''' </summary>
    Public Property CruiseAltitude As Integer
      Get
        Return _CruiseAltitude
      End Get
      Set(ByVal value As Integer)
        _CruiseAltitude = value
      End Set
    End Property

    ''' <summary>
    ''' Integer sum of all leg distances, computed by CalculateDistances; ApplyProfile checks it
    ''' against climb plus descent distance and places the top of descent from it.
    ''' </summary>
    Public Property TotalDistance As Integer
      Get
        Return _TotalDistance
      End Get
      Private Set(ByVal value As Integer)
        _TotalDistance = value
      End Set
    End Property

    ''' <summary>
    ''' Total of the per-leg minutes accumulated in ApplyProfile, rounded to an Integer.
    ''' </summary>
    Public Property TotalMinutes As Integer
      Get
        Return _TotalMinutes
      End Get
      Private Set(ByVal value As Integer)
        _TotalMinutes = value
      End Set
    End Property

    ''' <summary>
    ''' Mean per-mile headwind over the whole route; positive values lower the ground speed, because
    ''' ApplyProfile computes ground speed as TAS minus headwind.
    ''' </summary>
    Public Property HeadwindComponent As Integer
      Get
        Return _HeadwindComponent
      End Get
      Private Set(ByVal value As Integer)
        _HeadwindComponent = value
      End Set
    End Property

    ''' <summary>
    ''' Direction of the averaged unit wind vectors over every sampled mile, in degrees;
    ''' ApplyProfile sets it to 0 when no mile was sampled.
    ''' </summary>
    Public Property TotalAverageWindDirection As Integer
      Get
        Return _TotalAverageWindDirection
      End Get
      Private Set(ByVal value As Integer)
        _TotalAverageWindDirection = value
      End Set
    End Property

    ''' <summary>
    ''' Plain arithmetic mean of the per-mile wind speeds, kept separate from the direction, which
    ''' is averaged as vectors.
    ''' </summary>
    Public Property TotalAverageWindSpeed As Integer
      Get
        Return _TotalAverageWindSpeed
      End Get
      Private Set(ByVal value As Integer)
        _TotalAverageWindSpeed = value
      End Set
    End Property

    ''' <summary>
    ''' Mean temperature of all sampled miles; Integer.MinValue means no sample, and
    ''' CreateFlightPlan then prints n/a.
    ''' </summary>
    Public Property TotalAverageTemperature As Integer
      Get
        Return _TotalAverageTemperature
      End Get
      Private Set(ByVal value As Integer)
        _TotalAverageTemperature = value
      End Set
    End Property

    Public Property TotalAverageIsaTemperature As Integer
      Get
        Return _TotalAverageIsaTemperature
      End Get
      Private Set(ByVal value As Integer)
        _TotalAverageIsaTemperature = value
      End Set
    End Property

    ''' <summary>
    ''' Same vector averaging as TotalAverageWindDirection, limited to miles flown after the top of
    ''' climb and before the top of descent.
    ''' </summary>
    Public Property CruiseAverageWindDirection As Integer
      Get
        Return _CruiseAverageWindDirection
      End Get
      Private Set(ByVal value As Integer)
        _CruiseAverageWindDirection = value
      End Set
    End Property

    Public Property CruiseAverageWindSpeed As Integer
      Get
        Return _CruiseAverageWindSpeed
      End Get
      Private Set(ByVal value As Integer)
        _CruiseAverageWindSpeed = value
      End Set
    End Property

    Public Property CruiseAverageTemperature As Integer
      Get
        Return _CruiseAverageTemperature
      End Get
      Private Set(ByVal value As Integer)
        _CruiseAverageTemperature = value
      End Set
    End Property

    Public Property CruiseAverageIsaTemperature As Integer
      Get
        Return _CruiseAverageIsaTemperature
      End Get
      Private Set(ByVal value As Integer)
        _CruiseAverageIsaTemperature = value
      End Set
    End Property

    ''' <summary>
    ''' Gets a reference to the list of all waypoints of this FlightPlan
    ''' </summary>
    Public ReadOnly Property Waypoints As List(Of FlightPlanWaypoint)
      Get
        ' This is the live list, not a copy: ApplyProfile clears and refills it, so callers
        ' holding the reference see the inserted top-of-climb and top-of-descent points.
        Return _Waypoints
      End Get
    End Property

#End Region

#Region " Public shared methods "

    ''' <summary>
    ''' Builds a ready FlightPlan from a file, or returns Nothing when the format is Unknown or the
    ''' route reader runs out of lines. pCollection is used for every format: it supplies missing
    ''' end altitudes and the situations linked to each waypoint, and the station reader also
    ''' resolves codes with it. The reader must produce at least one waypoint, because First and
    ''' Last throw on an empty list.
    ''' </summary>
    Public Shared Function Load(ByVal pFilePath As String, ByVal pCollection As WeatherCollection) As FlightPlan
      Dim aFlightPlan As FlightPlan = Nothing
      Dim aWaypoint As FlightPlanWaypoint = Nothing
      Dim aWeatherSituation As WeatherSituation = Nothing
      Dim aCounter As Integer = 0

      ' Read the file with the loader for its format
      Select Case GetWaypointFormat(pFilePath)
        ' An unrecognised file gives Nothing, which the check below turns into an early return
        ' before any collection is touched.
        Case WaypointFormat.Unknown
          ' This fileformat isn't recognized
          aFlightPlan = Nothing
        Case WaypointFormat.SimpleTxt
          aFlightPlan = ReadSimpleTextFile(pFilePath)
        Case WaypointFormat.StationTxt
          aFlightPlan = ReadSimpleTextFile(pFilePath, pCollection)
        Case WaypointFormat.Xml
          aFlightPlan = ReadXmlFile(pFilePath)
        Case WaypointFormat.Route
          ' The Route layout uses the same block walk that CheckForRouteFormat has already
          ' validated.
          aFlightPlan = ReadXmlFileOrYear8(pFilePath)
      End Select

      If aFlightPlan Is Nothing Then
        Return Nothing
      End If

      ' Set the collection
      aFlightPlan._WeatherCollection = pCollection

      ' Without an altitude, the first waypoint gets the elevation of the nearest station
      aWaypoint = aFlightPlan.Waypoints.First
      ' Integer.MinValue marks an altitude the file left blank. The altitude is first reset to 0,
      ' so 0 ft is kept and copied into OriginalAltitude when the nearest station is rejected.
      If aWaypoint.Altitude = Integer.MinValue Then
        aWeatherSituation = DirectCast(GeographicalSupporter.GetNearestLocation(aWaypoint, pCollection.Situations, -1, -1, -1, aCounter), WeatherSituation)
        aWaypoint.Altitude = 0
        aWaypoint.OriginalAltitude = 0
        ' The station elevation is used only when aCounter, as GetNearestLocation leaves it, is 3
        ' or less; the elevation is multiplied by FeetByMeters and rounded to an Integer.
        If aCounter <= 3 Then
          aWaypoint.Altitude = Convert.ToInt32(aWeatherSituation.Station.Elevation * GeographicalSupporter.FeetByMeters)
        End If
        aWaypoint.OriginalAltitude = aWaypoint.Altitude
      End If

      ' Also do the same for the last
      aWaypoint = aFlightPlan.Waypoints.Last
      ' Same handling for the destination. With a single waypoint this sees the same object again,
      ' but its altitude is no longer Integer.MinValue, so nothing changes.
      If aWaypoint.Altitude = Integer.MinValue Then
        aWeatherSituation = DirectCast(GeographicalSupporter.GetNearestLocation(aWaypoint, pCollection.Situations, -1, -1, -1, aCounter), WeatherSituation)
        aWaypoint.Altitude = 0
        aWaypoint.OriginalAltitude = 0
        If aCounter <= 3 Then
          aWaypoint.Altitude = Convert.ToInt32(aWeatherSituation.Station.Elevation * GeographicalSupporter.FeetByMeters)
        End If
        aWaypoint.OriginalAltitude = aWaypoint.Altitude
      End If

      ' Calculate the distances between the waypoints
      aFlightPlan.CalculateDistances()

      ' Link each waypoint to its nearest weather situation
      aFlightPlan.DetermineSituationsOnGridPoints()

      ' Return the created FlightPlan
      Return aFlightPlan
    End Function

#End Region

#Region " Private methods "

#Region " Loading of files "

    ''' <summary>
    ''' Reads the comma-separated text layout. Only lines whose lower-cased, trimmed text starts
    ''' with the f1 value become waypoints, in file order; all other lines are ignored.
    ''' </summary>
    Private Shared Function ReadSimpleTextFile(ByVal pFilePath As String) As FlightPlan
      ' Some locals
      Dim aSource() As String = IO.File.ReadAllLines(pFilePath)
      Dim aLine As String = ""
      Dim aSplitted() As String = Nothing
      Dim aFlightPlan As New FlightPlan
      Dim aWaypoint As FlightPlanWaypoint = Nothing

      ' Loop through all lines
      For Each aSourceLine As String In aSource
        ' Get a trimmed version of the sourceline
        aLine = aSourceLine.Trim

        ' Now, lets see if we can do something usefull with this line
        Select Case aLine.ToLower.StartsWith(f1("66,34,62,42,62,57,65"))
          Case True
            ' Only the text between the first and second '=' is kept and split on commas; the
            ' number of fields then decides which column layout applies.
            aSplitted = aLine.Split("="c)(1).Split(","c)
            aWaypoint = New FlightPlanWaypoint

            ' Check the length of the line
            Select Case aSplitted.Length
              ' Six fields: name in 0, latitude in 2, longitude in 3, altitude in 4; fields 1 and
              ' 5 are not read.
              Case 6
                aWaypoint.Name = aSplitted(0).Trim
                aWaypoint.Latitude = ConvertToDegrees(aSplitted(2))
                aWaypoint.Longitude = ConvertToDegrees(aSplitted(3))

                ' Optional check for altitude
                If aSplitted(4).Trim.Length = 0 Then
                  ' Integer.MinValue is the missing-altitude marker. Load replaces it on the first
                  ' and last waypoint, and ApplyProfile later replaces any remaining 0 or
                  ' Integer.MinValue with the cruise altitude.
                  aWaypoint.Altitude = Integer.MinValue
                Else
                  ' The altitude text goes through TextSupporter.CutFrom with the f1 value before
                  ' conversion; Convert.ToInt32 throws if what is left is not a whole number.
                  aWaypoint.Altitude = Convert.ToInt32(TextSupporter.CutFrom(aSplitted(4).Trim, f1("53522")))
                End If
              ' Any other field count uses the wider layout (name in 1, latitude in 5, longitude
              ' in 6, altitude in 7), so at least eight fields are needed or the indexing throws.
              Case Else
                aWaypoint.Name = aSplitted(1).Trim
                aWaypoint.Latitude = ConvertToDegrees(aSplitted(5))
                aWaypoint.Longitude = ConvertToDegrees(aSplitted(6))

                ' Optional check for altitude
                If aSplitted(7).Trim.Length = 0 Then
                  aWaypoint.Altitude = Integer.MinValue
                Else
                  aWaypoint.Altitude = Convert.ToInt32(TextSupporter.CutFrom(aSplitted(7).Trim, f1("53522")))
                End If
            End Select

            ' OriginalAltitude keeps the file value so that ApplyProfile can restore it before
            ' each recalculation.
            aWaypoint.OriginalAltitude = aWaypoint.Altitude
            aFlightPlan.Waypoints.Add(aWaypoint)
        End Select

      Next

      Return aFlightPlan
    End Function

    ''' <summary>
    ''' Reads the station-based text layout: waypoint lines give positions, while departure and
    ''' destination lines give station codes looked up in pCollection. The two stations are added
    ''' around the route only after all lines have been read.
    ''' </summary>
    Private Shared Function ReadSimpleTextFile(ByVal pFilePath As String, ByVal pCollection As Weather.WeatherCollection) As FlightPlan
      ' Some locals
      Dim aSource() As String = IO.File.ReadAllLines(pFilePath)
      Dim aLine As String = ""
      Dim aLineLower As String = ""
      Dim aSplitted() As String = Nothing
      Dim aSplitted2() As String = Nothing
      Dim aFlightPlan As New FlightPlan
      Dim aWaypoint As FlightPlanWaypoint = Nothing
      Dim aStation As WeatherStation = Nothing

      Dim aDepWaypoint As FlightPlanWaypoint = Nothing
      Dim aArrWaypoint As FlightPlanWaypoint = Nothing

      ' Loop through all lines
      For Each aSourceLine As String In aSource
        ' Get a trimmed version of the sourceline
        aLine = aSourceLine.Trim

        ' Now, lets see if we can do something usefull with this line
        aLineLower = aLine.ToLower

        ' Default waypoints
        If aLineLower.StartsWith(f1("83,105,95,118,88,78,62,88")) Then
          ' Waypoint lines put the name in comma field 2, latitude in 4 and longitude in 5. This
          ' layout has no altitude, so every such point starts at Integer.MinValue.
          aSplitted = aLine.Split("="c)
          aSplitted2 = aSplitted(1).Split(","c)

          aWaypoint = New FlightPlanWaypoint
          aWaypoint.Name = aSplitted2(2).Trim
          aWaypoint.Latitude = ConvertToDegrees(aSplitted2(4))
          aWaypoint.Longitude = ConvertToDegrees(aSplitted2(5))

          aWaypoint.Altitude = Integer.MinValue
          aWaypoint.OriginalAltitude = aWaypoint.Altitude

          aFlightPlan.Waypoints.Add(aWaypoint)
        End If

        ' Departure point
        If aLineLower.StartsWith(f1("83,108,95,109,88,78,62,88")) Then
          ' The whole text after '=' is the station code. An unknown code skips to the next line
          ' and keeps any departure found earlier; a later valid departure line replaces an
          ' earlier one.
          aSplitted = aLine.Split("="c)
          aStation = pCollection.GetStationByCode(aSplitted(1))
          If aStation Is Nothing Then
            ' Could not find it
            Continue For
          End If

          aDepWaypoint = New FlightPlanWaypoint
          aDepWaypoint.Name = aStation.Code
          aDepWaypoint.Latitude = aStation.Latitude
          aDepWaypoint.Longitude = aStation.Longitude
          ' The departure altitude is read from ElevationFeet, while the destination below
          ' converts Elevation with FeetByMeters.
          aDepWaypoint.Altitude = aStation.ElevationFeet
          aDepWaypoint.OriginalAltitude = aDepWaypoint.Altitude
        End If

        ' Destination point
        If aLineLower.StartsWith(f1("64,115,115,62,88")) Then
          ' An unknown destination code is ignored, so the last destination line with a known code
          ' wins.
          aSplitted = aLine.Split("="c)
          aStation = pCollection.GetStationByCode(aSplitted(1))
          If aStation IsNot Nothing Then
            aArrWaypoint = New FlightPlanWaypoint
            aArrWaypoint.Name = aStation.Code
            aArrWaypoint.Latitude = aStation.Latitude
            aArrWaypoint.Longitude = aStation.Longitude
            aArrWaypoint.Altitude = Convert.ToInt32(aStation.Elevation * GeographicalSupporter.FeetByMeters)
            aArrWaypoint.OriginalAltitude = aArrWaypoint.Altitude
          End If
        End If
      Next

      ' Enter the departure and destination waypoints
      If aDepWaypoint IsNot Nothing AndAlso (aFlightPlan.Waypoints.Count = 0 OrElse aFlightPlan.Waypoints.First.Name <> aDepWaypoint.Name) Then
        ' The departure goes in front unless the first listed waypoint already has the same name,
        ' so a route that repeats the airport code doesn't get it twice; the destination is
        ' appended under the same rule.
        aFlightPlan.Waypoints.Insert(0, aDepWaypoint)
      End If
      If aArrWaypoint IsNot Nothing AndAlso (aFlightPlan.Waypoints.Count = 0 OrElse aFlightPlan.Waypoints.Last.Name <> aArrWaypoint.Name) Then
        aFlightPlan.Waypoints.Add(aArrWaypoint)
      End If

      ' Return the current flightplan object
      Return aFlightPlan
    End Function

    ''' <summary>
    ''' Reads the XML layout by scanning the root's child elements for the flight-plan element, then
    ''' reading its cruise altitude and its waypoint elements in document order.
    ''' </summary>
    Private Shared Function ReadXmlFile(ByVal pFilePath As String) As FlightPlan
      ' Some locals
      Dim aSource As New XmlDocument
      Dim aElement As XmlElement = Nothing
      Dim aChildElement As XmlElement = Nothing
      Dim aFlightPlan As New FlightPlan
      Dim aWaypoint As FlightPlanWaypoint = Nothing
      Dim aSplitted() As String = Nothing

      ' Load the source document
      aSource.XmlResolver = Nothing
      ' XmlResolver is cleared before Load, so external DTDs and entities are not resolved.
      aSource.Load(pFilePath)

      ' Loop through all childnodes to find the flightplan element
      For Each aNode As XmlNode In aSource.DocumentElement.ChildNodes
        ' Is this a node we can use?
        If aNode.NodeType <> XmlNodeType.Element OrElse DirectCast(aNode, XmlElement).Name.ToLower <> f1("70,37,56") Then
          Continue For
        End If

        ' Every matching element under the root is read, so several of them merge into one
        ' waypoint list.
        aElement = DirectCast(aNode, XmlElement)

        ' Search further for the cruise altitude and the actual points
        For Each aChildNode As XmlNode In aElement
          ' Skip this node if this is no element node
          If aChildNode.NodeType <> XmlNodeType.Element Then
            Continue For
          End If

          ' Lets see what we find here
          Select Case aChildNode.Name.ToLower
            ' Numeric text sets CruiseAltitude, and a later element of this kind overwrites an
            ' earlier one; non-numeric text is skipped without error.
            Case f1("56,33,56,37,56,45")
              ' If this node contains numbers, lets use it as cruise altitude
              If Not IsNumeric(DirectCast(aChildNode, XmlElement).InnerText) Then
                Continue For
              End If
              aFlightPlan.CruiseAltitude = Convert.ToInt32(DirectCast(aChildNode, XmlElement).InnerText)
            ' Each waypoint element is added even when no position child is found, in which case
            ' its coordinates and altitude are not set here.
            Case f1("63,54,58,46,62,55")
              ' This is a waypoint node
              aChildElement = DirectCast(aChildNode, XmlElement)

              ' Create a new waypoint
              aWaypoint = New FlightPlanWaypoint
              With aWaypoint
                .Name = aChildElement.GetAttribute(f1("43885"))

                ' Now, check all childnodes for the position
                For Each aChildNode2 As XmlNode In aChildElement.ChildNodes
                  If aChildNode2.NodeType = XmlNodeType.Element AndAlso DirectCast(aChildNode2, XmlElement).Name.ToLower = f1("52,40,58,62,59,35,56,42,60,51,51") Then
                    ' The position text is split on commas into latitude, longitude and altitude;
                    ' all three fields must exist or indexing throws.
                    aSplitted = DirectCast(aChildNode2, XmlElement).InnerText.Split(","c)

                    ' Get the position of this waypoint
                    .Latitude = ConvertDmsToDegrees(aSplitted(0))
                    .Longitude = ConvertDmsToDegrees(aSplitted(1))

                    ' Optional check for altitude
                    If aSplitted(2).Trim.Length = 0 Then
                      .Altitude = Integer.MinValue
                    Else
                      ' The altitude text is passed through TextSupporter.CutFrom with a different
                      ' f1 value than the text reader uses before it is converted.
                      .Altitude = Convert.ToInt32(TextSupporter.CutFrom(aSplitted(2), f1("53578")))
                    End If

                    .OriginalAltitude = aWaypoint.Altitude
                  End If
                Next
              End With

              ' Add the waypoint to the collection
              aFlightPlan.Waypoints.Add(aWaypoint)
          End Select
        Next
      Next

      Return aFlightPlan
    End Function

    ''' <summary>
    ''' Reads the line-based route layout. The third line holds the waypoint count, and from the
    ''' fifth line on each waypoint is a block whose first line is the name and fourth line the
    ''' coordinates. The first block spans 14 lines, later ones 8. Returns Nothing if the file ends
    ''' before the declared count is reached.
    ''' </summary>
    Private Shared Function ReadXmlFileOrYear8(ByVal pFilePath As String) As FlightPlan
      Dim aFlightPlan As New FlightPlan
      Dim aWaypoint As FlightPlanWaypoint = Nothing
      Dim aName As String = ""
      Dim aCoordinate As String = ""
      Dim aCoordinateSplit() As String = Nothing
      Dim aSource() As String = System.IO.File.ReadAllLines(pFilePath)

      ' Line 3 contains the number of waypoints
      Dim aWaypointCount As Integer = -1

      ' The number of the current waypoint
      Dim aWaypointIndex As Integer = 1

      ' Assigning the third line's text to an Integer relies on implicit conversion and throws on
      ' non-numeric text; CheckForRouteFormat has already tested this before Load reaches here.
      aWaypointCount = aSource(2)

      ' Get the source, skipping the same for each waypoint
      Dim aMaxIndex As Integer = aSource.Count - 1
      ' Index 4 is the fifth line, where the first block starts.
      Dim aIndex As Integer = 4

      Do Until aIndex > aMaxIndex
        ' Get the lines containing the data
        aName = aSource(aIndex)
        aCoordinate = aSource(aIndex + 3)
        ' The coordinate line loses its last space-separated token (the altitude) and its first
        ' two characters, then splits on spaces into hemisphere, latitude, hemisphere, longitude.
        aCoordinateSplit = aCoordinate.Substring(0, aCoordinate.LastIndexOf(Space(1))).Substring(2).Split(CChar(Space(1)))

        ' Create a new waypoint and fill it with data
        aWaypoint = New FlightPlanWaypoint
        With aWaypoint
          .Name = aName

          ' Get the coordinates
          .Latitude = aCoordinateSplit(1).Replace(f1("49,91"), ".")
          ' The latitude text has the f1 value replaced with a period and is converted implicitly
          ' to Single; the sign flips when the preceding hemisphere token matches the f1 value.
          ' Longitude follows the same rule with its own token.
          If aCoordinateSplit(0).ToLower = f1("83,111,117,116,104") Then
            .Latitude *= -1
          End If

          .Longitude = aCoordinateSplit(3).Replace(f1("49,91"), ".")
          If aCoordinateSplit(2).ToLower = f1("87,101,115,116") Then
            .Longitude *= -1
          End If

          ' Only get an altitude for the first and last point
          If aWaypointIndex = 1 OrElse aWaypointIndex = aWaypointCount Then
            ' Only the first and last waypoint take the altitude after the last space; the
            ' waypoints between get no altitude from this reader.
            .Altitude = aCoordinate.Substring(aCoordinate.LastIndexOf(Space(1)) + 1)
            .OriginalAltitude = .Altitude
          End If
        End With

        ' Add the waypoint to the collection
        aFlightPlan.Waypoints.Add(aWaypoint)

        ' Calculate the next waypoint
        If aWaypointIndex = 1 Then
          ' Block stride: the first block is at index 4 with coordinates at 7, and the next index
          ' is 4 + 13 + 1 = 18; the second block has coordinates at 21, and the third starts at 18
          ' + 7 + 1 = 26.
          aIndex += 13
        Else
          aIndex += 7
        End If
        ' Reaching the declared count returns at once, so lines after the last block are ignored.
        If aWaypointIndex = aWaypointCount Then
          ' Return the flightplan
          Return aFlightPlan
        End If
        aWaypointIndex += 1
        aIndex += 1
      Loop

      Return Nothing
    End Function

#End Region

#Region " Format checking methods "

    ''' <summary>
    ''' Each check reads the file again, and the first match wins in this order: SimpleTxt,
    ''' StationTxt, XML, Route. A file matching both text checks is therefore read as SimpleTxt.
    ''' </summary>
    Friend Shared Function GetWaypointFormat(ByVal pFilePath As String) As WaypointFormat
      Dim aFileLines() As String = IO.File.ReadAllLines(pFilePath)

      If CheckForSimpleTxtFormat(aFileLines) Then
        Return WaypointFormat.SimpleTxt
      End If

      If CheckForStationTxtFormat(aFileLines) Then
        Return WaypointFormat.StationTxt
      End If

      If CheckForXmlFormat(pFilePath) Then
        Return WaypointFormat.Xml
      End If

      If CheckForRouteFormat(pFilePath) Then
        Return WaypointFormat.Route
      End If

      ' Unknown format
      Return WaypointFormat.Unknown
    End Function

    ''' <summary>
    ''' True as soon as any lower-cased, trimmed line equals the f1 value exactly; an empty file
    ''' gives False.
    ''' </summary>
    Private Shared Function CheckForSimpleTxtFormat(ByVal pLines As String()) As Boolean
      For Each aLine As String In pLines
        If aLine.ToLower.Trim = f1("25954") Then
          Return True
        End If
      Next

      Return False
    End Function

    ''' <summary>
    ''' Same whole-line test as CheckForSimpleTxtFormat, but with a different marker value.
    ''' </summary>
    Private Shared Function CheckForStationTxtFormat(ByVal pLines As String()) As Boolean
      For Each aLine As String In pLines
        If aLine.ToLower.Trim = f1("46,32,61,32,76,109,100,103") Then
          Return True
        End If
      Next

      Return False
    End Function

    ''' <summary>
    ''' Any load failure counts as not XML. Success also requires a root element with the expected
    ''' name that holds a child element with the expected name.
    ''' </summary>
    Private Shared Function CheckForXmlFormat(ByVal pFilePath As String) As Boolean
      Dim aXml As New XmlDocument
      aXml.XmlResolver = Nothing

      Try
        aXml.Load(pFilePath)
      Catch ex As Exception
        ' This is no XML file
        Return False
      End Try

      ' Loop through all childnodes to get the root element
      For Each aNode As XmlNode In aXml.ChildNodes
        ' Is this a node we can use?
        If Not aNode.NodeType = XmlNodeType.Element Then
          Continue For
        End If

        ' Element names are compared lower-cased, so the match ignores case.
        If Not DirectCast(aNode, XmlElement).Name.ToLower = f1("43,52,62,47,40") Then
          Continue For
        End If

        ' We have found the root element, so lets search further for the expected child element
        For Each aChildNode As XmlNode In aNode.ChildNodes
          If aChildNode.NodeType = XmlNodeType.Element _
             AndAlso DirectCast(aChildNode, XmlElement).Name.ToLower = f1("57,42,56,59,33,53,56,60,51,60,51,62,47") Then
            Return True
          End If
        Next
      Next

      Return False
    End Function

    ''' <summary>
    ''' Walks the blocks with the same stride as ReadXmlFileOrYear8 and returns True only when every
    ''' block up to the declared count has valid hemisphere tokens and numeric coordinates. A file
    ''' that is too short, or any exception, gives False.
    ''' </summary>
    Private Shared Function CheckForRouteFormat(ByVal pFilePath As String) As Boolean
      Dim aLine As String = ""
      Dim aSplitted() As String = Nothing

      Try
        Dim aSource() As String = IO.File.ReadAllLines(pFilePath)
        Dim aWaypointCount As Integer = -1
        Dim aWaypointIndex As Integer = 1

        ' Line 3 must contain the number of waypoints
        If Not IsNumeric(aSource(2)) Then
          Return False
        End If
        aWaypointCount = CInt(aSource(2))

        Dim aMaxIndex As Integer = aSource.Count - 1
        Dim aIndex As Integer = 4

        Do Until aIndex > aMaxIndex
          Dim aName As String = aSource(aIndex)
          aLine = aSource(aIndex + 3)
          ' Same coordinate-line slicing as the reader, so a format that passes here also splits
          ' the same way there.
          aSplitted = aLine.Substring(0, aLine.LastIndexOf(Space(1))).Substring(2).Split(CChar(Space(1)))

          ' Check the hemispheres
          If (aSplitted(0) <> f1("26046") AndAlso aSplitted(0) <> f1("26016")) OrElse (aSplitted(2) <> f1("26018") AndAlso aSplitted(2) <> f1("26020")) Then
            Return False
          End If

          ' Check the coordinates
          If Not IsNumeric(aSplitted(1)) OrElse Not IsNumeric(aSplitted(3)) Then
            Return False
          End If

          If aWaypointIndex = 1 Then
            aIndex += 13
          Else
            aIndex += 7
          End If
          ' True as soon as the block with the declared number passes; a file that ends earlier
          ' leaves the loop and returns False.
          If aWaypointIndex = aWaypointCount Then
            Return True
          End If
          aWaypointIndex += 1
          aIndex += 1
        Loop

        Return False
      Catch ex As Exception
        Return False
      End Try
    End Function

#End Region

#Region " Coordinate conversion "

    ''' <summary>
    ''' Turns a text coordinate into signed decimal degrees. A value without any of the four markers
    ''' is plain decimal; otherwise it is a leading marker character, whole degrees, a separator,
    ''' decimal minutes and one trailing character.
    ''' </summary>
    Private Shared Function ConvertToDegrees(ByVal pValue As String) As Single
      Dim aIndex As Short = 0
      Dim aSign As Short = 1
      Dim aValue As String = pValue.ToLower.Trim

      ' Plain decimal value
      If Not aValue.Contains(f1("26057")) AndAlso Not aValue.Contains(f1("26059")) AndAlso Not aValue.Contains(f1("26061")) AndAlso Not aValue.Contains(f1("26063")) Then
        ' Plain decimal values go through MathematicalSupporter.ConvertToDecimal with the two f1
        ' arguments and are returned unchanged.
        Return Convert.ToSingle(MathematicalSupporter.ConvertToDecimal(aValue, f1("26099"), f1("26101")))
      End If

      ' A value starting with either of these two markers is negative; all others stay positive.
      If aValue.StartsWith(f1("26063")) OrElse aValue.StartsWith(f1("26061")) Then
        aSign = -1
      End If

      ' aIndex is the position of the separator. Degrees are read from the second character up to
      ' it, skipping the leading marker.
      aIndex = CShort(aValue.IndexOf(f1("26097")))
      Dim aDegrees As Single = Convert.ToInt16(aValue.Substring(1, aIndex - 1))
      aValue = aValue.Substring(aIndex + 1)
      ' After the separator, the final character is dropped, leaving only the decimal minutes.
      aValue = aValue.Substring(0, aValue.Length - 1)

      ' Example: degrees 52 and minutes text 30.5 give 52 + 30.5 / 60 = 52.5083, negated for the
      ' two negative markers.
      Return (aDegrees + Convert.ToSingle(MathematicalSupporter.ConvertToDecimal(aValue, f1("26099"), f1("26101")) / 60D)) * aSign
    End Function

    ''' <summary>
    ''' Turns a degrees-minutes-seconds coordinate with a hemisphere marker into signed decimal
    ''' degrees, or converts a plain decimal value. All spaces are removed first, so a value split
    ''' by spaces parses the same way.
    ''' </summary>
    Private Shared Function ConvertDmsToDegrees(ByVal pValue As String) As Single
      Dim aSign As Short = 1
      Dim aValue As String = pValue.ToLower.Trim.Replace(Space(1), String.Empty)

      If aValue.Contains(f1("26103")) OrElse aValue.Contains(f1("26105")) OrElse aValue.Contains(f1("26107")) OrElse aValue.Contains(f1("26109")) Then
        ' With a marker present, the last character is dropped first; the sign is then taken from
        ' the first character, which is dropped too, leaving only the numbers.
        aValue = aValue.Substring(0, aValue.Length - 1)
        If aValue.StartsWith(f1("26109")) OrElse aValue.StartsWith(f1("26107")) Then
          aSign = -1
        End If
        ' The rest is split on the degree sign and the apostrophe; for example 52°30'36 gives 52 +
        ' 30 / 60 + 36 / 3600 = 52.51 degrees.
        aValue = aValue.Substring(1)

        ' Degrees, minutes and seconds
        Return (Convert.ToInt16(aValue.Split("°"c)(0)) +
                Convert.ToSingle(Convert.ToDecimal(aValue.Split("°"c)(1).Split("'"c)(0)) / 60D) +
                Convert.ToSingle(MathematicalSupporter.ConvertToDecimal(aValue.Split("°"c)(1).Split("'"c)(1), f1("26111"), f1("26081")) / 3600D)) * aSign
      End If

      ' Plain decimal value
      Return Convert.ToSingle(MathematicalSupporter.ConvertToDecimal(aValue, f1("26111"), f1("26081")))
    End Function

#End Region

#Region " Routings "

    ''' <summary>
    ''' Walks consecutive waypoint pairs. Each pair stores the course and distance on the earlier
    ''' point and the distance on the later one, and the sum becomes TotalDistance. The last
    ''' waypoint's CourseToNext and DistanceToNext are not touched.
    ''' </summary>
    Private Sub CalculateDistances()
      Dim aIndex As Integer = 1
      Dim aCurrentWaypoint As FlightPlanWaypoint = Nothing
      ' Waypoints(0) throws on an empty list, so callers must have at least one waypoint.
      Dim aPreviousWaypoint As FlightPlanWaypoint = Waypoints(0)
      Dim aTotalDistance As Integer = 0

      ' Loop through all waypoints, except for the first one
      Do Until aIndex > Waypoints.Count - 1
        ' Get the current waypoint
        aCurrentWaypoint = Waypoints(aIndex)

        ' Calculate the distance between the previous and the current one
        aPreviousWaypoint.CourseToNext = GeographicalSupporter.GetCourse(aPreviousWaypoint, aCurrentWaypoint)
        ' DistanceToPrevious mirrors DistanceToNext of the point before, so ApplyProfile can split
        ' a leg by changing both ends.
        aPreviousWaypoint.DistanceToNext = GeographicalSupporter.GetDistance(aPreviousWaypoint, aCurrentWaypoint)
        aCurrentWaypoint.DistanceToPrevious = aPreviousWaypoint.DistanceToNext

        ' Add to the total distance
        aTotalDistance += aCurrentWaypoint.DistanceToPrevious

        aPreviousWaypoint = aCurrentWaypoint
        aIndex += 1
      Loop

      ' Set the total distance travelled
      Me.TotalDistance = aTotalDistance
    End Sub

    ' Calculate the distance needed to descend from the cruise altitude to the destination
    Private Function CalculateDescentDistance(ByVal pProfile As Profiles.Profile) As Integer
      ' Walks descent entries upward from the destination altitude until one contains the cruise
      ' altitude. Example: destination 0 ft, one entry up to 10000 ft at 1500 ft/min and TAS 250,
      ' cruise 8000 ft: 8000 / 1500 = 5.33 min, 250 / 60 * 5.33 = 22.2, stored as 22.
      Dim aAltitude As Integer = Waypoints.Last.Altitude
      Dim aEntry As ProfileEntry = Nothing
      Dim aMinutes As Single = 0
      Dim aDistance As Integer = 0

      Do
        aEntry = pProfile.GetDescentEntry(aAltitude)

        ' Is the cruise altitude within this entry?
        If Me.CruiseAltitude <= aEntry.ToAltitude Then
          ' Descent vertical speeds are taken as absolute values here, so entries may store them
          ' as negative numbers.
          aMinutes = (Me.CruiseAltitude - aAltitude) / System.Math.Abs(aEntry.VerticalSpeed)
          aDistance = aDistance + aEntry.Tas / 60 * aMinutes
          Return aDistance
        End If

        ' Add the distance of this entry
        aMinutes = (aEntry.ToAltitude - aAltitude) / System.Math.Abs(aEntry.VerticalSpeed)
        aDistance = aDistance + aEntry.Tas / 60 * aMinutes
        ' The next lookup starts one foot above this entry's top, so GetDescentEntry moves to the
        ' next band instead of returning the same one.
        aAltitude = aEntry.ToAltitude + 1
      Loop
    End Function

    ' Calculate the distance needed to climb from the departure to the cruise altitude
    Private Function CalculateClimbDistance(ByVal pProfile As Profiles.Profile) As Integer
      ' Same walk upward from the departure altitude. Example: 0 ft; an entry to 10000 ft at 2000
      ' ft/min and TAS 180 gives 5 min and 15 miles; from 10001 ft, an entry at 1500 ft/min and
      ' TAS 250 to a 15000 ft cruise gives 3.33 min and 13.9 miles; the total is stored as 29.
      Dim aAltitude As Integer = Waypoints.First.Altitude
      Dim aEntry As ProfileEntry = Nothing
      Dim aMinutes As Single = 0
      Dim aDistance As Integer = 0

      Do
        aEntry = pProfile.GetClimbEntry(aAltitude)

        ' Is the cruise altitude within this entry?
        If Me.CruiseAltitude <= aEntry.ToAltitude Then
          ' This final band uses the entry's vertical speed as stored, while the full bands below
          ' use its absolute value.
          aMinutes = (Me.CruiseAltitude - aAltitude) / aEntry.VerticalSpeed
          aDistance = aDistance + aEntry.Tas / 60 * aMinutes
          Return aDistance
        End If

        ' Add the distance of this entry
        aMinutes = (aEntry.ToAltitude - aAltitude) / System.Math.Abs(aEntry.VerticalSpeed)
        aDistance = aDistance + aEntry.Tas / 60 * aMinutes
        ' Each full band ends one foot above its ToAltitude, so the following GetClimbEntry call
        ' returns the next band.
        aAltitude = aEntry.ToAltitude + 1
      Loop
    End Function

    ''' <summary>
    ''' Gives each current waypoint its nearest weather situation. _WeatherCollection must already
    ''' be set, which Load does before calling this; ApplyProfile calls it again so that inserted
    ''' points get a link too.
    ''' </summary>
    Private Sub DetermineSituationsOnGridPoints()
      For Each aWaypoint As FlightPlanWaypoint In Waypoints
        ' Determine the nearest situation
        aWaypoint.LinkedSituation = DirectCast(GeographicalSupporter.GetNearestLocation(aWaypoint, _WeatherCollection.Situations, -1, -1, -1, 0), WeatherSituation)
      Next
    End Sub

    ' Calculate the altitude and true air speed for each mile of a segment
    Private Function CalculateSteps(ByVal pFromAltitude As Integer, ByVal pToAltitude As Integer, ByVal pDistance As Integer, ByVal pProfile As Profiles.Profile) As IEnumerable(Of WindSampleWithTas)
      ' Produces one sample per mile of the leg, so the list has pDistance entries (none when
      ' pDistance is 0), and ApplyProfile indexes it by mile.
      Dim aSteps As New List(Of WindSampleWithTas)
      Dim aStep As WindSampleWithTas = Nothing
      Dim aEntry As ProfileEntry = Nothing
      Dim aAltitude As Integer = pFromAltitude
      Dim aMinutes As Single = 0

      ' Climbing
      If pFromAltitude < pToAltitude Then
        For aMile As Integer = 1 To pDistance
          aEntry = pProfile.GetClimbEntry(aAltitude)
          If aAltitude < pToAltitude Then
            ' Minutes per mile are 60 / TAS; at TAS 180 that is 1/3 min, and at 1500 ft/min the
            ' altitude rises 500 ft per mile, capped at pToAltitude. The sample records the
            ' altitude after the climb.
            aMinutes = 1 / (aEntry.Tas / 60)
            aAltitude = aAltitude + aMinutes * aEntry.VerticalSpeed
            If aAltitude > pToAltitude Then
              aAltitude = pToAltitude
            End If
          End If

          aStep = New WindSampleWithTas
          aStep.Altitude = aAltitude
          aStep.Tas = aEntry.Tas
          aSteps.Add(aStep)
        Next
        Return aSteps
      End If

      ' Cruising
      If pFromAltitude = pToAltitude Then
        ' Level legs use a single cruise entry, so every mile has the same TAS and altitude.
        aEntry = pProfile.GetCruiseEntry(aAltitude)
        For aMile As Integer = 1 To pDistance
          aStep = New WindSampleWithTas
          aStep.Altitude = aAltitude
          aStep.Tas = aEntry.Tas
          aSteps.Add(aStep)
        Next
        Return aSteps
      End If

      ' Descending
      If pFromAltitude > pToAltitude Then
        For aMile As Integer = 1 To pDistance
          aEntry = pProfile.GetDescentEntry(aAltitude)
          If aAltitude > pToAltitude Then
            aMinutes = 1 / (aEntry.Tas / 60)
            ' The vertical speed is added, so the altitude only goes down when the descent entry
            ' stores a negative rate; it is clamped so it never ends below pToAltitude.
            aAltitude = aAltitude + aMinutes * aEntry.VerticalSpeed
            If aAltitude < pToAltitude Then
              aAltitude = pToAltitude
            End If
          End If

          aStep = New WindSampleWithTas
          aStep.Altitude = aAltitude
          aStep.Tas = aEntry.Tas
          aSteps.Add(aStep)
        Next
        Return aSteps
      End If

      Return Nothing
    End Function

#End Region

#End Region

#Region " Public methods "

#Region " Profile "

    ''' <summary>
    ''' Fits the profile to the route and computes all results. Returns False, changing nothing,
    ''' when the cruise altitude is below either end or when climb plus descent is longer than the
    ''' route. Otherwise it rebuilds the waypoint list with a top of climb and a top of descent,
    ''' assigns altitudes, integrates winds and times mile by mile, and stores the averages and
    ''' per-waypoint weather.
    ''' </summary>
    Public Function ApplyProfile(ByVal pProfile As Profiles.Profile) As Boolean
      Dim aClimbDistance As Integer = 0
      Dim aDescentDistance As Integer = 0
      Dim aTopOfDescentDistance As Integer = 0
      Dim aDistance As Integer = 0
      Dim aPrevious As FlightPlanWaypoint = Nothing
      Dim aCurrent As FlightPlanWaypoint = Nothing
      Dim aNew As FlightPlanWaypoint = Nothing
      Dim aSource As New List(Of FlightPlanWaypoint)
      Dim aTarget As New List(Of FlightPlanWaypoint)
      Dim aTopOfClimbFound As Boolean = False
      Dim aTopOfDescentFound As Boolean = False
      Dim aClimbDone As Boolean = False
      Dim aDescending As Boolean = False
      Dim aAltitude As Integer = 0
      Dim aAltitudeDifference As Integer = 0
      Dim aRemainingDistance As Integer = 0
      Dim aClimbEntryDistance As Integer = 0
      Dim aDescentEntryDistance As Integer = 0
      Dim aEntry As ProfileEntry = Nothing
      Dim aSituation As WeatherSituation = Nothing
      Dim aHeadwind As Integer = 0
      Dim aTotalHeadwind As Integer = 0
      Dim aHeadwindCount As Integer = 0
      Dim aSeconds As Single = 0
      Dim aTotalMinutes As Single = 0
      Dim aGroundSpeed As Integer = 0
      Dim aWind As Weather.WeatherSituation.WindInformation = Nothing
      Dim aSteps As IEnumerable(Of WindSampleWithTas) = Nothing
      Dim aLocation As Location = Nothing
      Dim aIndex As Integer = 0
      Dim aCruiseWindSpeedSum As Integer = 0
      Dim aCruiseWindVectors As New List(Of PointF)
      Dim aCruiseWindVector As PointF = PointF.Empty
      Dim aTotalWindSpeedSum As Integer = 0
      Dim aTotalWindVectors As New List(Of PointF)
      Dim aTotalWindVector As PointF = PointF.Empty
      Dim aTotalCount As Integer = 0
      Dim aTotalTemperature As Integer = 0
      Dim aTotalIsaTemperature As Integer = 0
      Dim aCruiseCount As Integer = 0
      Dim aCruiseTemperature As Integer = 0
      Dim aCruiseIsaTemperature As Integer = 0
      ' aPhase holds one of three f1 marker values; only the cruise marker makes a mile count
      ' toward the cruise averages.
      Dim aPhase As String = f1("26022")

      ' The cruise altitude must be above departure and destination
      If Me.CruiseAltitude < Waypoints.First.OriginalAltitude OrElse Me.CruiseAltitude < Waypoints.Last.OriginalAltitude Then
        Return False
      End If

      ' Climb and descent must fit in the route
      aClimbDistance = CalculateClimbDistance(pProfile)
      ' Both distances start from the current first and last altitudes, which Load has already
      ' resolved from any Integer.MinValue.
      aDescentDistance = CalculateDescentDistance(pProfile)
      ' Example: a 300 mile route with a 29 mile climb and a 22 mile descent fits; a 45 mile route
      ' with the same profile returns False.
      If aClimbDistance + aDescentDistance > TotalDistance Then
        Return False
      End If

      ' Reset the waypoints and remove the ones inserted by a previous calculation
      For Each aWaypoint As FlightPlanWaypoint In Waypoints
        ' Every waypoint is restored to its file altitude and loses its top flags, so a second
        ' call starts from the same state as the first.
        aWaypoint.Altitude = aWaypoint.OriginalAltitude
        aWaypoint.IsTopOfClimb = False
        aWaypoint.IsTopOfDescent = False
        ' Points inserted by an earlier run are flagged IsNeverUsed and dropped here, so repeated
        ' calls don't pile up extra points.
        If Not aWaypoint.IsNeverUsed Then
          aSource.Add(aWaypoint)
        End If
      Next
      Waypoints.Clear()
      Waypoints.AddRange(aSource)
      ' Distances are recomputed because an earlier insertion split the leg distances of the
      ' original waypoints it sat between.
      CalculateDistances()
      aSource.Clear()
      aSource.AddRange(Waypoints)
      ' The top of descent lies this far from the start; in the 300/29/22 example it is at 278
      ' miles.
      aTopOfDescentDistance = TotalDistance - aDescentDistance

      ' Find or insert the top of climb
      aIndex = 1
      aDistance = 0
      aPrevious = aSource(0)
      aTarget.Add(aPrevious)
      aTopOfClimbFound = False
      Do Until aIndex > aSource.Count - 1
        aCurrent = aSource(aIndex)
        If Not aTopOfClimbFound Then
          ' When the climb ends exactly on an existing waypoint, that waypoint is marked and
          ' nothing is inserted.
          If aDistance + aPrevious.DistanceToNext = aClimbDistance Then
            aCurrent.IsTopOfClimb = True
            aDistance += aPrevious.DistanceToNext
            aTopOfClimbFound = True
          End If
          ' Otherwise a new point splits the leg where the climb ends. Example: legs of 20 and 40
          ' miles with a 29 mile climb: after the first leg the total is 20, and 20 + 40 exceeds
          ' 29, so the point is placed 9 miles along the second leg, leaving 31 miles to the next
          ' waypoint.
          If Not aTopOfClimbFound AndAlso aDistance + aPrevious.DistanceToNext > aClimbDistance Then
            aNew = New FlightPlanWaypoint
            With aNew
              .Name = f1("26026")
              ' GetPointAt is called twice with the same arguments, once for each coordinate of
              ' the split point.
              .Latitude = GeographicalSupporter.GetPointAt(aPrevious, aPrevious.CourseToNext, aClimbDistance - aDistance).Latitude
              .Longitude = GeographicalSupporter.GetPointAt(aPrevious, aPrevious.CourseToNext, aClimbDistance - aDistance).Longitude
              .DistanceToPrevious = aClimbDistance - aDistance
              .DistanceToNext = aPrevious.DistanceToNext - .DistanceToPrevious
              .CourseToNext = aPrevious.CourseToNext
              .IsTopOfClimb = True
              .IsNeverUsed = True
            End With
            ' Both neighbours are shortened to the split so the DistanceToNext and
            ' DistanceToPrevious pairs stay consistent across the inserted point.
            aPrevious.DistanceToNext = aNew.DistanceToPrevious
            aCurrent.DistanceToPrevious = aNew.DistanceToNext
            aTarget.Add(aNew)
            aTopOfClimbFound = True
            ' Adds both halves of the split leg, keeping aDistance equal to the distance flown up
            ' to aCurrent.
            aDistance += aPrevious.DistanceToNext + aNew.DistanceToNext
          End If
          If Not aTopOfClimbFound Then
            aDistance += aPrevious.DistanceToNext
          End If
        Else
          ' After the top is found, the remaining legs are only summed and copied unchanged into
          ' aTarget.
          aDistance += aPrevious.DistanceToNext
        End If
        aTarget.Add(aCurrent)
        aPrevious = aCurrent
        aIndex += 1
      Loop

      ' Find or insert the top of descent
      aSource.Clear()
      aSource.AddRange(aTarget)
      aTarget.Clear()
      aIndex = 1
      aDistance = 0
      aPrevious = aSource(0)
      aTarget.Add(aPrevious)
      aTopOfDescentFound = False
      Do Until aIndex > aSource.Count - 1
        aCurrent = aSource(aIndex)
        If Not aTopOfDescentFound Then
          ' The second pass repeats the split on the list that already holds the top of climb,
          ' this time at aTopOfDescentDistance.
          If aDistance + aPrevious.DistanceToNext = aTopOfDescentDistance Then
            aCurrent.IsTopOfDescent = True
            aDistance += aPrevious.DistanceToNext
            aTopOfDescentFound = True
            ' When the top of descent falls exactly on an inserted top of climb, that one point
            ' plays both roles and its name gets the f1 suffix.
            If aCurrent.IsTopOfClimb AndAlso aCurrent.IsNeverUsed Then
              aCurrent.Name &= f1("26030")
            End If
          End If
          ' The inserted top of descent copies the course of its leg, so the weather pass below
          ' keeps flying the same heading across the split.
          If Not aTopOfDescentFound AndAlso aDistance + aPrevious.DistanceToNext > aTopOfDescentDistance Then
            aNew = New FlightPlanWaypoint
            With aNew
              .Name = f1("26069")
              .Latitude = GeographicalSupporter.GetPointAt(aPrevious, aPrevious.CourseToNext, aTopOfDescentDistance - aDistance).Latitude
              .Longitude = GeographicalSupporter.GetPointAt(aPrevious, aPrevious.CourseToNext, aTopOfDescentDistance - aDistance).Longitude
              .DistanceToPrevious = aTopOfDescentDistance - aDistance
              .DistanceToNext = aPrevious.DistanceToNext - .DistanceToPrevious
              .CourseToNext = aPrevious.CourseToNext
              .IsTopOfDescent = True
              .IsNeverUsed = True
            End With
            aPrevious.DistanceToNext = aNew.DistanceToPrevious
            aCurrent.DistanceToPrevious = aNew.DistanceToNext
            aTarget.Add(aNew)
            aTopOfDescentFound = True
            aDistance += aPrevious.DistanceToNext + aNew.DistanceToNext
          End If
          If Not aTopOfDescentFound Then
            aDistance += aPrevious.DistanceToNext
          End If
        Else
          aDistance += aPrevious.DistanceToNext
        End If
        aTarget.Add(aCurrent)
        aPrevious = aCurrent
        aIndex += 1
      Loop

      ' Calculate the altitude at each waypoint
      aSource.Clear()
      aSource.AddRange(aTarget)
      aTarget.Clear()
      aIndex = 1
      aPrevious = aSource(0)
      aClimbDone = False
      aDescending = False
      ' Altitudes are carried forward leg by leg from the departure altitude.
      aAltitude = aPrevious.Altitude
      Do Until aIndex > aSource.Count - 1
        aCurrent = aSource(aIndex)
        If Not aClimbDone Then
          ' The top of climb is set to the cruise altitude directly; waypoints before it get the
          ' altitude reached partway through the climb bands.
          If aCurrent.IsTopOfClimb Then
            aAltitude = Me.CruiseAltitude
            aCurrent.Altitude = Me.CruiseAltitude
            aClimbDone = True
          Else
            aEntry = pProfile.GetClimbEntry(aAltitude)
            aRemainingDistance = aPrevious.DistanceToNext
            Do
              aAltitudeDifference = aEntry.ToAltitude - aAltitude
              ' Distance needed to finish this band: for 4000 ft to go at 2000 ft/min and TAS 180,
              ' that is 2 min and 6 miles. If the leg is shorter, the altitude rises by the
              ' fraction flown.
              aClimbEntryDistance = aAltitudeDifference / aEntry.VerticalSpeed * (aEntry.Tas / 60)
              If aClimbEntryDistance > aRemainingDistance Then
                aAltitude = aAltitude + aRemainingDistance / (aEntry.Tas / 60) * aEntry.VerticalSpeed
                aCurrent.Altitude = aAltitude
                Exit Do
              End If
              ' The band is finished; one extra foot moves GetClimbEntry into the next band before
              ' the loop continues with the shorter remaining distance.
              aAltitude += aAltitudeDifference + 1
              aRemainingDistance -= aClimbEntryDistance
              aEntry = pProfile.GetClimbEntry(aAltitude)
            Loop
          End If
        End If

        ' Every leg after the top of descent is flown down through the descent bands, from the
        ' band at the current altitude toward its FromAltitude.
        If aPrevious.IsTopOfDescent OrElse aDescending Then
          aDescending = True
          ' The destination always keeps its file altitude, and leaving the loop here skips the
          ' floor check below for it.
          If aCurrent Is aSource.Last Then
            aCurrent.Altitude = aCurrent.OriginalAltitude
            Exit Do
          End If
          aEntry = pProfile.GetDescentEntry(aAltitude)
          aRemainingDistance = aPrevious.DistanceToNext
          Do
            ' Mirrors the climb step: with a negative vertical speed and FromAltitude below the
            ' current altitude, both the difference and the rate are negative, which gives a
            ' positive band distance.
            aAltitudeDifference = aEntry.FromAltitude - aAltitude
            aDescentEntryDistance = aAltitudeDifference / aEntry.VerticalSpeed * (aEntry.Tas / 60)
            If aDescentEntryDistance > aRemainingDistance Then
              aAltitude = aAltitude + aRemainingDistance / (aEntry.Tas / 60) * aEntry.VerticalSpeed
              aCurrent.Altitude = aAltitude
              Exit Do
            End If
            aAltitude += aAltitudeDifference - 1
            aRemainingDistance -= aDescentEntryDistance
            aEntry = pProfile.GetDescentEntry(aAltitude)
          Loop
        End If

        ' Waypoints flown in cruise that have no usable altitude take the cruise altitude; a
        ' nonzero altitude from the file is kept.
        If aCurrent.Altitude = 0 OrElse aCurrent.Altitude = Integer.MinValue Then
          aCurrent.Altitude = Me.CruiseAltitude
        End If
        ' No waypoint may sit below the destination's restored altitude, which also caps how far
        ' the descent bands can take a point.
        If aCurrent.Altitude < Waypoints.Last.Altitude Then
          aCurrent.Altitude = Waypoints.Last.Altitude
        End If
        aPrevious = aCurrent
        aIndex += 1
      Loop

      ' Calculate winds, temperatures and times along the route
      aIndex = 1
      ' Second pass over the new list: each leg is flown one mile at a time along CourseToNext
      ' from the previous waypoint, using the per-mile samples from CalculateSteps.
      aPrevious = aSource(0)
      aTotalMinutes = 0
      aPhase = f1("26022")
      aHeadwindCount = 0
      aTotalHeadwind = 0
      CruiseAverageTemperature = Integer.MinValue
      TotalAverageTemperature = Integer.MinValue
      Do Until aIndex > aSource.Count - 1
        aCurrent = aSource(aIndex)
        aSeconds = 0
        aLocation = New Location(aPrevious.Latitude, aPrevious.Longitude)
        ' Each leg is sampled from the previous waypoint's altitude to the current one, with one
        ' sample per whole mile of DistanceToNext.
        aSteps = CalculateSteps(aPrevious.Altitude, aCurrent.Altitude, aPrevious.DistanceToNext, pProfile)
        For aMile As Integer = 1 To aPrevious.DistanceToNext
          aLocation = GeographicalSupporter.GetPointAt(aLocation, aPrevious.CourseToNext, 1)

          ' Get a new weather situation every 20 miles
          If (aMile - 1) Mod 20 = 0 Then
            ' Weather is refreshed on miles 1, 21, 41 and so on of each leg. The nearest situation
            ' is looked up at the moving location, and the wind is read at aAltitude, which holds
            ' the altitude of the mile sampled before.
            aSituation = DirectCast(GeographicalSupporter.GetNearestLocation(aLocation, _WeatherCollection.Situations, -1, -1, -1, 0), WeatherSituation)
            aWind = aSituation.GetWind(aAltitude)
          End If

          ' The headwind for this mile comes from the leg course and the current wind; its sum and
          ' count give HeadwindComponent.
          aHeadwind = CInt(WeatherSupporter.GetHeadwindComponent(aPrevious.CourseToNext, aWind.Direction, aWind.Speed))
          aTotalHeadwind += aHeadwind
          aHeadwindCount += 1
          aTotalWindSpeedSum += aWind.Speed
          ' Each wind direction is stored as a unit vector (cos, sin), so the average can be taken
          ' across north without wrapping errors.
          aTotalWindVectors.Add(New PointF(CSng(System.Math.Cos(GeographicalSupporter.ToRadians(aWind.Direction))), CSng(System.Math.Sin(GeographicalSupporter.ToRadians(aWind.Direction)))))
          aTotalTemperature += aSituation.GetTemperature(aAltitude)
          aTotalIsaTemperature += WeatherSupporter.GetIsaStandardTemperature(aAltitude)
          aTotalCount += 1
          ' Only miles on legs flown after the top of climb and before the top of descent add to
          ' the cruise sums.
          If aPhase = f1("26073") Then
            aCruiseWindSpeedSum += aWind.Speed
            aCruiseWindVectors.Add(New PointF(CSng(System.Math.Cos(GeographicalSupporter.ToRadians(aWind.Direction))), CSng(System.Math.Sin(GeographicalSupporter.ToRadians(aWind.Direction)))))
            aCruiseTemperature += aSituation.GetTemperature(aAltitude)
            aCruiseIsaTemperature += WeatherSupporter.GetIsaStandardTemperature(aAltitude)
            aCruiseCount += 1
          End If
          ' Ground speed is the sampled TAS minus the headwind. Example: TAS 250 with a 10 kt
          ' headwind gives 240 kt, which is 3600 / 240 = 15 seconds for the mile.
          aGroundSpeed = aSteps.ElementAtOrDefault(aMile - 1).Tas - aHeadwind
          aSeconds += 1 / (aGroundSpeed / 3600)
          aAltitude = aSteps.ElementAtOrDefault(aMile - 1).Altitude
        Next
        ' Each leg's time is stored on the waypoint at its end, in minutes, and added to the route
        ' total.
        aCurrent.DistanceToPreviousMinutes = aSeconds / 60
        aTotalMinutes += aCurrent.DistanceToPreviousMinutes
        ' The phase changes after the leg that ends at the marked point, so it applies to the
        ' following legs.
        If aCurrent.IsTopOfClimb Then
          aPhase = f1("26073")
        End If
        If aCurrent.IsTopOfDescent Then
          aPhase = f1("26077")
        End If
        aPrevious = aCurrent
        aIndex += 1
      Loop

      ' Integer division by zero isn't an issue with "/" here; CInt rounds the mean headwind to
      ' the nearest whole number, with halves going to even.
      HeadwindComponent = CInt(aTotalHeadwind / aHeadwindCount)

      ' Average wind of the total route
      If aTotalWindVectors.Count > 0 Then
        ' Vector mean example: winds from 350° and 10° give cosines of about 0.985 and sines of
        ' about ±0.174, which average to (0.985, 0) and so to 0°; a plain mean of the angles would
        ' give 180°.
        For Each aVector As PointF In aTotalWindVectors
          aTotalWindVector = New PointF(aTotalWindVector.X + aVector.X, aTotalWindVector.Y + aVector.Y)
        Next
        aTotalWindVector = New PointF(aTotalWindVector.X / aTotalWindVectors.Count, aTotalWindVector.Y / aTotalWindVectors.Count)
        ' Atan only covers -90° to 90°, so the sign checks move the result into the right
        ' quadrant. Example: 120° gives (-0.5, 0.866), Atan of -1.732 is -60 degrees, and 180 - 60
        ' restores 120.
        TotalAverageWindDirection = CInt(GeographicalSupporter.GetDegree(CSng(System.Math.Atan(aTotalWindVector.Y / aTotalWindVector.X))))
        If aTotalWindVector.X < 0 AndAlso aTotalWindVector.Y > 0 Then
          TotalAverageWindDirection = 180 - System.Math.Abs(TotalAverageWindDirection)
        End If
        If aTotalWindVector.X < 0 AndAlso aTotalWindVector.Y < 0 Then
          TotalAverageWindDirection = 180 + TotalAverageWindDirection
        End If
        If aTotalWindVector.X > 0 AndAlso aTotalWindVector.Y < 0 Then
          TotalAverageWindDirection = 360 - System.Math.Abs(TotalAverageWindDirection)
        End If
        ' The speed is averaged separately as a scalar, so opposing winds of equal speed still
        ' show that speed.
        TotalAverageWindSpeed = CInt(aTotalWindSpeedSum / aTotalWindVectors.Count)
      Else
        TotalAverageWindDirection = 0
        TotalAverageWindSpeed = 0
      End If

      ' Average wind during cruise
      If aCruiseWindVectors.Count > 0 Then
        For Each aVector As PointF In aCruiseWindVectors
          aCruiseWindVector = New PointF(aCruiseWindVector.X + aVector.X, aCruiseWindVector.Y + aVector.Y)
        Next
        aCruiseWindVector = New PointF(aCruiseWindVector.X / aCruiseWindVectors.Count, aCruiseWindVector.Y / aCruiseWindVectors.Count)
        CruiseAverageWindDirection = CInt(GeographicalSupporter.GetDegree(CSng(System.Math.Atan(aCruiseWindVector.Y / aCruiseWindVector.X))))
        If aCruiseWindVector.X < 0 AndAlso aCruiseWindVector.Y > 0 Then
          CruiseAverageWindDirection = 180 - System.Math.Abs(CruiseAverageWindDirection)
        End If
        If aCruiseWindVector.X < 0 AndAlso aCruiseWindVector.Y < 0 Then
          CruiseAverageWindDirection = 180 + CruiseAverageWindDirection
        End If
        If aCruiseWindVector.X > 0 AndAlso aCruiseWindVector.Y < 0 Then
          CruiseAverageWindDirection = 360 - System.Math.Abs(CruiseAverageWindDirection)
        End If
        CruiseAverageWindSpeed = CInt(aCruiseWindSpeedSum / aCruiseWindVectors.Count)
      Else
        CruiseAverageWindDirection = 0
        CruiseAverageWindSpeed = 0
      End If

      ' Average temperatures
      If aCruiseCount > 0 Then
        ' aCruiseWindVectors.Count equals aCruiseCount, because both grow together on each cruise
        ' mile.
        CruiseAverageTemperature = CInt(aCruiseTemperature / aCruiseWindVectors.Count)
        CruiseAverageIsaTemperature = CInt(aCruiseIsaTemperature / aCruiseWindVectors.Count)
      Else
        CruiseAverageTemperature = Integer.MinValue
        CruiseAverageIsaTemperature = Integer.MinValue
      End If
      If aTotalCount > 0 Then
        TotalAverageTemperature = CInt(aTotalTemperature / aTotalCount)
        TotalAverageIsaTemperature = CInt(aTotalIsaTemperature / aTotalCount)
      Else
        TotalAverageTemperature = Integer.MinValue
        TotalAverageIsaTemperature = Integer.MinValue
      End If

      ' The fractional minutes are summed first and rounded only once here.
      TotalMinutes = CInt(aTotalMinutes)
      ' The committed list now includes the inserted top-of-climb and top-of-descent points, each
      ' flagged IsNeverUsed.
      Waypoints.Clear()
      Waypoints.AddRange(aSource)
      ' Re-linking gives the inserted points their own nearest situation before per-waypoint
      ' weather is read below.
      DetermineSituationsOnGridPoints()

      ' Set the weather at each waypoint
      For Each aWaypoint As FlightPlanWaypoint In Waypoints
        ' The turbulence label comes from the layer nearest the waypoint's final altitude; Strong
        ' and Severe share one label, and any other strength leaves Turbulence unchanged.
        Select Case aWaypoint.LinkedSituation.GetNearestWindTemperatureLayer(aWaypoint.Altitude).TurbulenceStrength
          Case PhenomenonStrength.None
            aWaypoint.Turbulence = f1("26049")
          Case PhenomenonStrength.Low
            aWaypoint.Turbulence = f1("26051")
          Case PhenomenonStrength.Medium
            aWaypoint.Turbulence = f1("26053")
          Case PhenomenonStrength.Strong, PhenomenonStrength.Severe
            aWaypoint.Turbulence = f1("26055")
        End Select
        ' Wind and temperature are read from the linked situation at the waypoint's computed
        ' altitude, not at its file altitude.
        aWind = aWaypoint.LinkedSituation.GetWind(aWaypoint.Altitude)
        aWaypoint.WindDirection = aWind.Direction
        aWaypoint.WindSpeed = aWind.Speed
        aWaypoint.Temperature = aWaypoint.LinkedSituation.GetTemperature(aWaypoint.Altitude)
      Next

      ' Set only after every result and the new waypoint list are in place.
      IsCalculated = True
      Return True
    End Function

#End Region

#Region " Weather report "

    ''' <summary>
    ''' Builds a plain-text block for each waypoint: its linked station with distance and course,
    ''' the weather description for the collection date, and two rows of wind and temperature
    ''' layers. LinkedSituation must be set on every waypoint, which Load and ApplyProfile both do.
    ''' </summary>
    Public Function CreateWeatherReport() As String
      Dim aText As New StringBuilder
      Dim aCourse As Short = 0
      Dim aDistance As Short = 0

      ' Loop through all waypoints
      For Each aWaypoint As FlightPlanWaypoint In Waypoints
        ' Write the name of the waypoint
        aText.AppendLine(aWaypoint.Name)

        ' Write the linked station with its distance and course
        aDistance = GeographicalSupporter.GetDistance(aWaypoint, aWaypoint.LinkedSituation)
        ' Course and distance are measured from the waypoint to its linked situation, so the line
        ' shows how far the weather source is from the point.
        aCourse = GeographicalSupporter.GetCourse(aWaypoint, aWaypoint.LinkedSituation)
        ' The course is appended only when the distance is non-zero, because a station at the
        ' waypoint has no meaningful bearing.
        aText.AppendLine(Space(5) &
                         aWaypoint.LinkedSituation.Station.Name &
                         " (" &
                         aWaypoint.LinkedSituation.Station.Code &
                         ") - " &
                         aDistance.ToString(f1("26090")) &
                         IIf(aDistance = 0, "", " at " & aCourse.ToString(f1("25618"))))

        ' Write the description of the weather
        aText.AppendLine(Space(5) & aWaypoint.LinkedSituation.GetDescription(_WeatherCollection.CollectionDate, False, False, False))

        aText.AppendLine()
        ' The two tables cover layers 0 to 6 and 7 to 13, so every linked situation needs at least
        ' fourteen WindTemperatureLayers or the indexing throws.
        aText.Append(CreateTemperatureReport(aWaypoint, 0, 6))
        aText.AppendLine()
        aText.Append(CreateTemperatureReport(aWaypoint, 7, 13))

        ' Add an empty row
        aText.AppendLine()
      Next

      ' Return the created report
      Return aText.ToString
    End Function

    ''' <summary>
    ''' Returns three lines (altitudes, winds, temperatures) for the given inclusive range of
    ''' layers. Each value is right-aligned in a 12-character column after one leading space, so the
    ''' columns line up between rows.
    ''' </summary>
    Private Function CreateTemperatureReport(ByVal pWaypoint As FlightPlanWaypoint, ByVal pStartIndex As Integer, ByVal pEndIndex As Integer) As String
      Dim aString As String = ""
      Dim aBuilder As New StringBuilder
      aString = Space(1)

      ' Add the altitudes
      For aIndex As Integer = pStartIndex To pEndIndex
        ' For the range 0 to 6, seven columns follow the leading space, giving lines of 85
        ' characters.
        aString = aString & pWaypoint.LinkedSituation.WindTemperatureLayers(aIndex).Altitude.ToString(f1("25622")).PadLeft(12)
      Next
      aBuilder.AppendLine(aString)

      ' Add the winds
      aString = Space(1)
      For aIndex As Integer = pStartIndex To pEndIndex
        aString = aString & (pWaypoint.LinkedSituation.WindTemperatureLayers(aIndex).WindDirection.ToString(f1("25631")) & "° / " & pWaypoint.LinkedSituation.WindTemperatureLayers(aIndex).WindSpeed.ToString(f1("25605"))).PadLeft(12)
      Next
      aBuilder.AppendLine(aString)

      ' Add the temperatures
      aString = Space(1)
      For aIndex As Integer = pStartIndex To pEndIndex
        aString = aString & pWaypoint.LinkedSituation.WindTemperatureLayers(aIndex).Temperature.ToString(f1("25608")).PadLeft(12)
      Next
      aBuilder.AppendLine(aString)

      ' Return the created element
      Return aBuilder.ToString
    End Function

#End Region

#Region " Flightplan export "

    ''' <summary>
    ''' Renders the navigation log: one line per waypoint, with leg figures on every line after the
    ''' first, followed by a totals line and a block of route averages. Run it after ApplyProfile,
    ''' because it reads the times, winds and turbulence that ApplyProfile stores.
    ''' </summary>
    Public Function CreateFlightPlan() As String
      Const iDistanceSpaces As Integer = 12

      Dim aFirstTime As Boolean = True
      Dim aPrevious As FlightPlanWaypoint = Nothing

      Dim aText As New StringBuilder
      Dim aString As String = ""

      Dim aTotalDistance As Integer = 0
      Dim aTotalTime As Integer = 0

      ' Loop through all waypoints
      For Each aWaypoint As FlightPlanWaypoint In Waypoints

        ' Name of the waypoint
        aString = aWaypoint.FullName.PadRight(14)

        ' Altitude of the waypoint
        aString &= aWaypoint.Altitude.ToString(NumberFormats.Distance_WithoutUnit).PadLeft(13)

        ' Bypass line if it's the first time
        If aFirstTime Then
          aFirstTime = False
        Else

          ' Leg figures are read from the previous waypoint (distance, course) and the current one
          ' (time, wind, temperature, turbulence). The time shows as whole hours plus the
          ' remainder, so 95 minutes prints as 1h 35.
          aString = aString & aPrevious.DistanceToNext.ToString(NumberFormats.Distance).PadLeft(iDistanceSpaces)

          ' Distance time
          aString = aString & (Math.Floor(aWaypoint.DistanceToPreviousMinutes / 60).ToString(NumberFormats.Altitude) & "h " & (aWaypoint.DistanceToPreviousMinutes Mod 60).ToString(NumberFormats.Altitude)).PadLeft(iDistanceSpaces)

          ' Course to the waypoint
          aString = aString & aPrevious.CourseToNext.ToString(NumberFormats.Direction).PadLeft(7)

          ' Wind direction
          aString = aString & (aWaypoint.WindDirection.ToString.PadLeft(3) & "° / " & aWaypoint.WindSpeed.ToString.PadLeft(3) & "kts").PadLeft(14)

          ' Temperature
          aString = aString & (aWaypoint.Temperature.ToString & "°C").PadLeft(11)

          ' Turbulence
          aString = aString & aWaypoint.Turbulence.PadLeft(5)

          ' Add to the total distance
          aTotalDistance += aWaypoint.DistanceToPrevious

          ' Add to the total time
          aTotalTime += aWaypoint.DistanceToPreviousMinutes
        End If

        ' Add the current line
        aText.AppendLine(aString)

        ' Set the previous waypoint
        aPrevious = aWaypoint

      Next

      ' Add the totals
      aText.AppendLine(Space(26) & aTotalDistance.ToString(NumberFormats.Distance).PadLeft(13) & (Math.Floor(aTotalTime / 60).ToString(NumberFormats.Altitude) & "h " & (aTotalTime Mod 60).ToString(NumberFormats.Altitude)).PadLeft(12))

      ' Add an empty line
      aText.AppendLine()

      ' Direction and speed are each padded to three characters before the degree sign and the kts
      ' suffix.
      aText.AppendLine(("Average wind / direction").PadRight(30) & (TotalAverageWindDirection.ToString.PadLeft(3) & "° / " & TotalAverageWindSpeed.ToString.PadLeft(3) & "kts").PadLeft(16))
      aText.AppendLine(("Cruise average wind / direction").PadRight(30) & (CruiseAverageWindDirection.ToString.PadLeft(3) & "° / " & CruiseAverageWindSpeed.ToString.PadLeft(3) & "kts").PadLeft(16))
      aText.AppendLine(("Average headwind").PadRight(30) & HeadwindComponent.ToString(NumberFormats.WindSpeed).PadLeft(16))
      ' Integer.MinValue is the no-data marker set by ApplyProfile, and it prints as n/a. The ISA
      ' deviation is average temperature minus average ISA temperature, for example -40 - (-35) =
      ' -5°C.
      If TotalAverageTemperature <> Integer.MinValue Then
        aText.AppendLine(("Average temperature").PadRight(30) & (TotalAverageTemperature.ToString() & "°C").PadLeft(16))
        aText.AppendLine(("Average ISA deviation").PadRight(30) & ((TotalAverageTemperature - TotalAverageIsaTemperature).ToString() & "°C").PadLeft(16))
      Else
        aText.AppendLine(("Average temperature").PadRight(30) & "n/a".PadLeft(16))
        aText.AppendLine(("Average ISA deviation").PadRight(30) & "n/a".PadLeft(16))
      End If
      If CruiseAverageTemperature <> Integer.MinValue Then
        aText.AppendLine(("Cruise average temperature").PadRight(30) & (CruiseAverageTemperature.ToString() & "°C").PadLeft(16))
        aText.AppendLine(("Cruise Average ISA deviation").PadRight(30) & ((CruiseAverageTemperature - CruiseAverageIsaTemperature).ToString() & "°C").PadLeft(15))
      Else
        aText.AppendLine(("Cruise average temperature").PadRight(30) & "n/a".PadLeft(16))
        aText.AppendLine(("Cruise Average ISA deviation").PadRight(30) & "n/a".PadLeft(15))
      End If

      Return aText.ToString
    End Function

#End Region

#Region " Exports "

    ''' <summary>
    ''' Delegates to ExportPmdg777FmcWindData, so both exports write the same file content.
    ''' </summary>
    Public Sub ExportiFlyFmcWindData(ByVal pFilePath As String)
      ' Defaults to Pmdg777 procedure for now
      ExportPmdg777FmcWindData(pFilePath)
    End Sub

    ''' <summary>
    ''' Writes one wind and temperature record per original waypoint at ten fixed levels, joined
    ''' with "-". A failed write is logged and shown in a message box instead of being thrown to the
    ''' caller.
    ''' </summary>
    Public Sub ExportPmdg777FmcWindData(ByVal pFilePath As String)
      Dim aBuilder As New StringBuilder
      Dim aLine As String = ""
      Dim aStandardLevels As New List(Of Integer)
      Dim aData As Weather.WeatherSituation.WindInformation = Nothing

      ' Set the standard levels
      With aStandardLevels
        ' These ten levels are the only ones written; each record holds them in this order.
        .Add(6000)
        .Add(9000)
        .Add(12000)
        .Add(18000)
        .Add(24000)
        .Add(30000)
        .Add(34000)
        .Add(39000)
        .Add(44000)
        .Add(49000)
      End With

      For Each aWeatherPoint As FlightPlanWaypoint In Waypoints
        ' Inserted top-of-climb and top-of-descent points carry IsNeverUsed and are left out of
        ' the export.
        Select Case aWeatherPoint.IsNeverUsed
          Case True
            ' Ignored waypoint
          Case False
            ' Start with the name
            aLine = aWeatherPoint.Name
            For Each aLevel As Integer In aStandardLevels
              ' An extra "//" is written before the 30000 ft group, splitting each record into a
              ' low part and a high part.
              If aLevel = 30000 Then
                aLine = aLine & "//"
              End If

              ' Get the wind information
              aData = aWeatherPoint.LinkedSituation.GetWind(aLevel)
              ' Direction and speed are padded to three digits. The temperature is written
              ' without sign, preceded by "M" when it is below zero.
              aLine = aLine & "/" & aData.Direction.ToString("000") & "/" & aData.Speed.ToString("000") & "/" & IIf(aWeatherPoint.LinkedSituation.GetTemperature(aLevel) < 0, "M", "") & System.Math.Abs(aWeatherPoint.LinkedSituation.GetTemperature(aLevel)).ToString & f1("25368")
            Next

            ' The "-" separator is written only between records, so the file has none at its start
            ' or end.
            If aBuilder.Length > 0 Then
              aBuilder.Append("-")
            End If
            aBuilder.Append(aLine)
        End Select
      Next

      ' Finally, write all to text
      Try
        ' WriteAllText replaces any existing file at pFilePath with the whole built string in one
        ' write.
        IO.File.WriteAllText(pFilePath, aBuilder.ToString)
      Catch ex As Exception
        CommonConfiguration.LogError("Failed to export PMDG 777 FMC winddata", ex, "Failed to export winddata to a file")
        MessageBox.Show(CommonConfiguration.Localize("Failed to export winddata to a file", Nothing), CommonConfiguration.Localize("Failed to export PMDG 777 FMC winddata", Nothing), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      End Try
    End Sub

#End Region

#End Region

  End Class

End Namespace
