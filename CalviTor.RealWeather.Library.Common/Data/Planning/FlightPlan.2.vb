' Loads a route from one of four flight-plan layouts, links every waypoint to the nearest weather
' situation of a WeatherCollection, and computes a flown vertical profile with winds, temperatures
' and flight times. Load detects the layout with DetectFormat, runs the matching parser, attaches
' the collection, resolves missing endpoint altitudes, then fills leg courses, distances and
' nearest weather. ApplyProfile must come after Load because it reads the attached collection and
' the leg distances. It rebuilds the waypoint list with TOC and TOD points and sets altitudes and
' summary averages. CreateFlightPlan, CreateWeatherReport and the wind-data export only read the
' waypoints and totals that these steps leave behind.
Imports System.Drawing
Imports CalviTor.RealWeather.Library.Common.Data.Planning.Profiles
Imports CalviTor.RealWeather.Library.Common.Data.Weather
Imports CalviTor.RealWeather.Library.Common.Supporters
Imports System.Windows.Forms
Imports CalviTor.RealWeather.Library.Common.Environment
Imports CalviTor.RealWeather.Library.Common.Data.Weather.Phenomena
Imports CalviTor.RealWeather.Library.Common.Data
Imports System.Xml
Imports System.IO
Imports System.Text

Namespace Data.Planning
Public Class FlightPlan

#Region "Private Fields"

    ''' <summary>
    ''' Holds the true airspeed and altitude after one distance step of a leg.
    ''' CalculateProfileCalculations returns one per step, and the wind loop in ApplyProfile reads
    ''' them by step index.
    ''' </summary>
    Private Class ProfileSample

#Region "Private Fields"

        Private mTrueAirspeed As Integer
        Private mAltitude As Integer

#End Region

#Region "Public Constructors"

        ''' <summary>
        ''' Zeros both values; every sample built in this file has both set right after it is
        ''' created.
        ''' </summary>
        Public Sub New()
            Me.TrueAirspeed = 0
            Me.Altitude = 0
        End Sub

#End Region

#Region "Public Properties"

        Friend Property TrueAirspeed() As Integer
            Get
                Return Me.mTrueAirspeed
            End Get
            Set(ByVal value As Integer)
                Me.mTrueAirspeed = value
            End Set
        End Property

        Friend Property Altitude() As Integer
            Get
                Return Me.mAltitude
            End Get
            Set(ByVal value As Integer)
                Me.mAltitude = value
            End Set
        End Property

#End Region

    End Class

    ''' <summary>
    ''' Only ApplyProfile sets this, after all its passes finish. A plan that has just been loaded
    ''' keeps False even though its legs and weather are already assigned.
    ''' </summary>
    Private mIsCalculated As Boolean = False
    ''' <summary>
    ''' Sum of the leg distances from CalculateLegs. ApplyProfile compares climb plus descent
    ''' distance against it before changing anything.
    ''' </summary>
    Private mTotalDistance As Integer = 0
    ''' <summary>
    ''' Filled from a Single sum of per-leg minutes, so storing it rounds to whole minutes.
    ''' </summary>
    Private mTotalMinutes As Integer = 0
    ''' <summary>
    ''' Mean headwind over every sampled distance step of the last profile run.
    ''' </summary>
    Private mHeadwindComponent As Integer = 0
    Private mTotalAverageWindDirection As Integer = 0
    Private mTotalAverageWindSpeed As Integer = 0
    ''' <summary>
    ''' ApplyProfile stores Integer.MinValue here when no step was sampled. CreateFlightPlan checks
    ''' for that value and prints a resource text instead of a number.
    ''' </summary>
    Private mTotalAverageTemperature As Integer = 0
    Private mTotalAverageIsaTemperature As Integer = 0
    Private mCruiseAverageWindDirection As Integer = 0
    Private mCruiseAverageWindSpeed As Integer = 0
    Private mCruiseAverageTemperature As Integer = 0
    Private mCruiseAverageIsaTemperature As Integer = 0
    ''' <summary>
    ''' Ordered route: index 0 is the departure and the last entry the arrival. ApplyProfile swaps
    ''' the contents for a list that may hold inserted TOC/TOD points, and its first pass drops
    ''' those points again.
    ''' </summary>
    Private mWaypoints As New List(Of FlightPlanWaypoint)
    ''' <summary>
    ''' Target level for ApplyProfile, which refuses to run when this is below the stored Sequence
    ''' altitude of either end of the route.
    ''' </summary>
    Private mCruiseAltitude As Integer
    ''' <summary>
    ''' Weather source attached by Load. AssignNearestSituations, the wind loop of ApplyProfile and
    ''' CreateWeatherReport read it, so a plan made with New has none until Load sets it.
    ''' </summary>
    Private mCollection As WeatherCollection

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Only the Xml parser sets this from the file (cruisingalt). The other parsers leave the
    ''' constructor's 0, so callers must set it before ApplyProfile.
    ''' </summary>
    Public Property CruiseAltitude() As Integer
        Get
            Return Me.mCruiseAltitude
        End Get
        Set(ByVal value As Integer)
            Me.mCruiseAltitude = value
        End Set
    End Property

    ''' <summary>
    ''' The setter is private, so only ApplyProfile can mark the plan as calculated.
    ''' </summary>
    Public Property IsCalculated() As Boolean
        Get
            Return Me.mIsCalculated
        End Get
        Private Set(ByVal b As Boolean)
            Me.mIsCalculated = b
        End Set
    End Property

    Public Property TotalDistance() As Integer
        Get
            Return Me.mTotalDistance
        End Get
        Private Set(ByVal value As Integer)
            Me.mTotalDistance = value
        End Set
    End Property

    Public Property TotalMinutes() As Integer
        Get
            Return Me.mTotalMinutes
        End Get
        Private Set(ByVal value As Integer)
            Me.mTotalMinutes = value
        End Set
    End Property

    Public Property HeadwindComponent() As Integer
        Get
            Return Me.mHeadwindComponent
        End Get
        Private Set(ByVal value As Integer)
            Me.mHeadwindComponent = value
        End Set
    End Property

    Public Property TotalAverageWindDirection() As Integer
        Get
            Return Me.mTotalAverageWindDirection
        End Get
        Private Set(ByVal value As Integer)
            Me.mTotalAverageWindDirection = value
        End Set
    End Property

    Public Property TotalAverageWindSpeed() As Integer
        Get
            Return Me.mTotalAverageWindSpeed
        End Get
        Private Set(ByVal value As Integer)
            Me.mTotalAverageWindSpeed = value
        End Set
    End Property

    Public Property TotalAverageTemperature() As Integer
        Get
            Return Me.mTotalAverageTemperature
        End Get
        Private Set(ByVal value As Integer)
            Me.mTotalAverageTemperature = value
        End Set
    End Property

    Public Property TotalAverageIsaTemperature() As Integer
        Get
            Return Me.mTotalAverageIsaTemperature
        End Get
        Private Set(ByVal value As Integer)
            Me.mTotalAverageIsaTemperature = value
        End Set
    End Property

    Public Property CruiseAverageWindDirection() As Integer
        Get
            Return Me.mCruiseAverageWindDirection
        End Get
        Private Set(ByVal value As Integer)
            Me.mCruiseAverageWindDirection = value
        End Set
    End Property

    Public Property CruiseAverageWindSpeed() As Integer
        Get
            Return Me.mCruiseAverageWindSpeed
        End Get
        Private Set(ByVal value As Integer)
            Me.mCruiseAverageWindSpeed = value
        End Set
    End Property

    Public Property CruiseAverageTemperature() As Integer
        Get
            Return Me.mCruiseAverageTemperature
        End Get
        Private Set(ByVal value As Integer)
            Me.mCruiseAverageTemperature = value
        End Set
    End Property

    Public Property CruiseAverageIsaTemperature() As Integer
        Get
            Return Me.mCruiseAverageIsaTemperature
        End Get
        Private Set(ByVal value As Integer)
            Me.mCruiseAverageIsaTemperature = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the live list, so callers change the plan directly. Totals, times and averages do
    ''' not follow such edits until ApplyProfile runs again.
    ''' </summary>
    Public ReadOnly Property Waypoints() As List(Of FlightPlanWaypoint)
        Get
            Return Me.mWaypoints
        End Get
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Reads the file, picks a parser through DetectFormat, attaches pCollection, resolves endpoint
    ''' altitudes, then computes legs and nearest situations. Returns Nothing when the layout is
    ''' unknown or the parser gives Nothing. DetectFormat and the chosen parser each read the file
    ''' again. The endpoint code uses First and Last, so the parsed plan must have at least one
    ''' waypoint.
    ''' </summary>
    Public Shared Function Load(ByVal pFilePath As String, ByVal pCollection As WeatherCollection) As FlightPlan
        Dim lFlightPlan As FlightPlan = Nothing
        Dim lWaypoint As FlightPlanWaypoint = Nothing
        Dim lSituation As WeatherSituation = Nothing
        Dim lNearestDistance As Integer = 0

        ' Only the StationCodes parser needs the collection, because its departure and arrival
        ' come from station codes looked up in it.
        Select Case DetectFormat(pFilePath)

            Case PlanFormat.Unknown
                lFlightPlan = Nothing
            Case PlanFormat.Delimited
                lFlightPlan = ParseFlight1FlightPlan(pFilePath)
            Case PlanFormat.StationCodes
                lFlightPlan = ParseFs2004FlightPlan(pFilePath, pCollection)
            Case PlanFormat.Xml
                lFlightPlan = ParseFsxFlightPlan(pFilePath)
            Case PlanFormat.FixedColumns
                lFlightPlan = ParseKingAir350FlightPlan(pFilePath)

        End Select

        If lFlightPlan Is Nothing Then
            Return Nothing
        Else
            ' This is set before the endpoint lookups and before AssignNearestSituations, which
            ' reads this field rather than the argument.
            lFlightPlan.mCollection = pCollection
        End If

        lWaypoint = lFlightPlan.Waypoints.First

        ' Integer.MinValue means the file gave no altitude. The endpoint falls back to 0, or to
        ' the nearest station's elevation unless lNearestDistance ends above 3 after the lookup.
        If lWaypoint.Altitude = Integer.MinValue Then

            ' Searches the collection for the situation nearest the departure point. The last
            ' argument returns that situation's distance, and the check below uses it to decide
            ' whether the station elevation applies.
            lSituation = DirectCast(GeographicalSupporter.GetNearestLocation(lWaypoint, pCollection.Situations, -1, -1, -1, lNearestDistance), WeatherSituation)
            lWaypoint.Altitude = 0
            lWaypoint.Sequence = 0

            If lNearestDistance <= 3 Then
                lWaypoint.Altitude = lSituation.Station.ElevationFeet
            End If

            ' Sequence gets the same value because ApplyProfile restores Altitude from Sequence.
            ' Without this the resolved elevation would turn back into Integer.MinValue on each
            ' profile run.
            lWaypoint.Sequence = lWaypoint.Altitude

        End If

        ' The arrival point is resolved the same way; this second lookup overwrites
        ' lNearestDistance.
        lWaypoint = lFlightPlan.Waypoints.Last

        If lWaypoint.Altitude = Integer.MinValue Then

            lSituation = DirectCast(GeographicalSupporter.GetNearestLocation(lWaypoint, pCollection.Situations, -1, -1, -1, lNearestDistance), WeatherSituation)
            lWaypoint.Altitude = 0
            lWaypoint.Sequence = 0

            If lNearestDistance <= 3 Then
                lWaypoint.Altitude = lSituation.Station.ElevationFeet
            End If

            lWaypoint.Sequence = lWaypoint.Altitude

        End If

        ' Course, distance per leg and TotalDistance must exist before ApplyProfile can check the
        ' route length and split legs.
        lFlightPlan.CalculateLegs()

        ' Each waypoint gets its nearest situation, so a weather report is possible even before a
        ' profile is applied.
        lFlightPlan.AssignNearestSituations()

        Return lFlightPlan

    End Function

    ''' <summary>
    ''' Applies an aircraft profile in four passes over working lists. The passes are: place the
    ''' TOC, place the TOD, set altitudes along the climb and descent, then sample wind and
    ''' temperature per distance step to get times and averages. Returns False and leaves the route
    ''' untouched when cruise is below either end's Sequence or when climb and descent do not fit in
    ''' the route. Otherwise it installs the new list, sets IsCalculated and returns True.
    ''' </summary>
    Public Function ApplyProfile(ByVal pProfile As Profile) As Boolean

        Dim lWithinBeforeCruiseLevelDistance As Integer = 0
        Dim lWithinAfterCruiseLevelDistance As Integer = 0
        Dim lTempWithinDistance As Integer = 0

        ' Example: a departure Sequence of 1500 with CruiseAltitude 1000 fails here, while equal
        ' values pass.
        If Me.CruiseAltitude < Me.Waypoints.First.Sequence OrElse Me.CruiseAltitude < Me.Waypoints.Last.Sequence Then
            Return False
        End If

        ' Both distances are measured from the endpoint altitudes currently stored, before the
        ' reset loop below.
        lWithinBeforeCruiseLevelDistance = Me.CalculateClimbDistance(pProfile)
        lWithinAfterCruiseLevelDistance = Me.CalculateDescentDistance(pProfile)

        ' Example: climb 60 plus descent 90 on a route of 120 exceeds TotalDistance, so the method
        ' returns before any waypoint is modified.
        If lWithinBeforeCruiseLevelDistance + lWithinAfterCruiseLevelDistance > Me.TotalDistance Then
            Return False
        End If

        Dim lLastWaypoint As FlightPlanWaypoint = Nothing
        Dim lWaypoint As FlightPlanWaypoint = Nothing
        Dim lNewWaypoint As FlightPlanWaypoint = Nothing
        Dim lWithinBeforeCruiseLevelDistanceReached As Integer = 0

        Dim lSourceWaypoints As New List(Of FlightPlanWaypoint)
        Dim lTargetWaypoints As New List(Of FlightPlanWaypoint)

        Dim lWaypointCount As Integer = 0

        Dim lWaypointBeforeCruiseLevelReached As Boolean = False
        Dim lTotalMinutes As Single = 0

        ' Restores each altitude from Sequence, clears the TOC/TOD marks and drops flagged points.
        ' Only this method creates flagged points, so a repeated call starts from the loaded
        ' route.
        For Each lWaypoint In Me.Waypoints
            lWaypoint.Altitude = lWaypoint.Sequence
            lWaypoint.IsMarkedPrimary = False
            lWaypoint.IsMarkedSecondary = False
            If lWaypoint.IsFlagged = False Then
                lSourceWaypoints.Add(lWaypoint)
            End If
        Next

        Me.Waypoints.Clear()
        Me.Waypoints.AddRange(lSourceWaypoints)

        ' Legs are recomputed because removing an inserted point must merge its two split legs
        ' back into one course and distance.
        Me.CalculateLegs()

        lSourceWaypoints.Clear()
        lSourceWaypoints.AddRange(Me.Waypoints)

        ' Distance from departure at which descent must begin; for example, a route of 300 with a
        ' descent of 90 puts it at 210.
        lTempWithinDistance = Me.TotalDistance - lWithinAfterCruiseLevelDistance

        '-----------------------------------------------------------
        ' Handle waypoints before cruise level 
        '-----------------------------------------------------------

        lWaypointCount = 1
        ' Running distance from the departure to the start of the current leg.
        lWithinBeforeCruiseLevelDistanceReached = 0

        lLastWaypoint = lSourceWaypoints.Item(0)
        lTargetWaypoints.Add(lLastWaypoint)

        lWaypointBeforeCruiseLevelReached = False

        ' Walks each leg from lLastWaypoint to lWaypoint, copying points into lTargetWaypoints and
        ' placing the end of climb once. Example: with a climb distance of 50 and legs of 30 and
        ' 40, the total is 30 after the first leg. On the second leg 30 + 40 = 70 exceeds 50, so a
        ' TOC goes 20 along that leg, the leg is split 20/20, and later points are copied
        ' unchanged.
        Do While lWaypointCount <= lSourceWaypoints.Count - 1

            lWaypoint = lSourceWaypoints.Item(lWaypointCount)

            If Not lWaypointBeforeCruiseLevelReached Then

                ' When a waypoint lies exactly at the climb distance, no point is inserted; that
                ' waypoint itself becomes the primary-marked one.
                If lWithinBeforeCruiseLevelDistanceReached + lLastWaypoint.DistanceToNext = lWithinBeforeCruiseLevelDistance Then

                    lWaypoint.IsMarkedPrimary = True
                    lWithinBeforeCruiseLevelDistanceReached += lLastWaypoint.DistanceToNext
                    lWaypointBeforeCruiseLevelReached = True

                End If

                ' The leg passes the climb distance, so a flagged point is placed along the leg's
                ' course at the remaining distance, and the leg is split around it.
                If Not lWaypointBeforeCruiseLevelReached AndAlso lWithinBeforeCruiseLevelDistanceReached + lLastWaypoint.DistanceToNext > lWithinBeforeCruiseLevelDistance Then
                    lNewWaypoint = New FlightPlanWaypoint
                    With lNewWaypoint
                        .Name = "TOC"
                        ' GetPointAt is evaluated twice with identical arguments, once for each
                        ' coordinate.
                        .Latitude = GeographicalSupporter.GetPointAt(lLastWaypoint, lLastWaypoint.CourseToNext, lWithinBeforeCruiseLevelDistance - lWithinBeforeCruiseLevelDistanceReached).Latitude
                        .Longitude = GeographicalSupporter.GetPointAt(lLastWaypoint, lLastWaypoint.CourseToNext, lWithinBeforeCruiseLevelDistance - lWithinBeforeCruiseLevelDistanceReached).Longitude
                        .DistanceToPrevious = lWithinBeforeCruiseLevelDistance - lWithinBeforeCruiseLevelDistanceReached
                        .DistanceToNext = lLastWaypoint.DistanceToNext - .DistanceToPrevious
                        .CourseToNext = lLastWaypoint.CourseToNext
                        .IsMarkedPrimary = True
                        .IsFlagged = True
                    End With
                    ' Shortening the previous leg and the next point's back distance keeps
                    ' distances around the new point consistent. The previous point's CourseToNext
                    ' still holds because the new point lies on that course.
                    lLastWaypoint.DistanceToNext = lNewWaypoint.DistanceToPrevious
                    lWaypoint.DistanceToPrevious = lNewWaypoint.DistanceToNext
                    lTargetWaypoints.Add(lNewWaypoint)
                    lWaypointBeforeCruiseLevelReached = True
                    ' The two halves add up to the original leg, so the running total equals the
                    ' distance to lWaypoint again.
                    lWithinBeforeCruiseLevelDistanceReached += lLastWaypoint.DistanceToNext + lNewWaypoint.DistanceToNext
                End If

                If Not lWaypointBeforeCruiseLevelReached Then
                    lWithinBeforeCruiseLevelDistanceReached += lLastWaypoint.DistanceToNext
                End If

            Else
                lWithinBeforeCruiseLevelDistanceReached += lLastWaypoint.DistanceToNext
            End If

            ' When a new point was created, it was added just before this, so it comes before
            ' lWaypoint in the target list.
            lTargetWaypoints.Add(lWaypoint)
            lLastWaypoint = lWaypoint

            lWaypointCount += 1

        Loop

        ' The climb pass output, including any TOC and its split distances, becomes the input of
        ' the descent pass.
        lSourceWaypoints.Clear()
        lSourceWaypoints.AddRange(lTargetWaypoints)
        lTargetWaypoints.Clear()

        '-----------------------------------------------------------
        ' Handle waypoints after cruise level
        '-----------------------------------------------------------

        lWaypointCount = 1
        ' The same counter is reused as the running distance of the descent pass.
        lWithinBeforeCruiseLevelDistanceReached = 0

        lLastWaypoint = lSourceWaypoints.Item(0)
        lTargetWaypoints.Add(lLastWaypoint)

        Dim lWaypointAfterStarted As Boolean = False

        Do While lWaypointCount <= lSourceWaypoints.Count - 1

            lWaypoint = lSourceWaypoints.Item(lWaypointCount)

            If Not lWaypointAfterStarted Then

                ' An existing point exactly at the descent start is marked secondary. If it is
                ' also a flagged primary point, which is the TOC inserted above, its name becomes
                ' "TOCTOD".
                If lWithinBeforeCruiseLevelDistanceReached + lLastWaypoint.DistanceToNext = lTempWithinDistance Then

                    lWaypoint.IsMarkedSecondary = True
                    lWithinBeforeCruiseLevelDistanceReached += lLastWaypoint.DistanceToNext
                    lWaypointAfterStarted = True
                    If lWaypoint.IsMarkedPrimary AndAlso lWaypoint.IsFlagged Then
                        lWaypoint.Name &= "TOD"
                    End If

                End If

                ' Same split as in the climb pass, measured to the descent start; the inserted
                ' point is named "INTERNAL_TOD".
                If Not lWaypointAfterStarted AndAlso lWithinBeforeCruiseLevelDistanceReached + lLastWaypoint.DistanceToNext > lTempWithinDistance Then
                    lNewWaypoint = New FlightPlanWaypoint
                    With lNewWaypoint
                        .Name = "INTERNAL_TOD"
                        .Latitude = GeographicalSupporter.GetPointAt(lLastWaypoint, lLastWaypoint.CourseToNext, lTempWithinDistance - lWithinBeforeCruiseLevelDistanceReached).Latitude
                        .Longitude = GeographicalSupporter.GetPointAt(lLastWaypoint, lLastWaypoint.CourseToNext, lTempWithinDistance - lWithinBeforeCruiseLevelDistanceReached).Longitude
                        .DistanceToPrevious = lTempWithinDistance - lWithinBeforeCruiseLevelDistanceReached
                        .DistanceToNext = lLastWaypoint.DistanceToNext - .DistanceToPrevious
                        .CourseToNext = lLastWaypoint.CourseToNext
                        .IsMarkedSecondary = True
                        .IsFlagged = True
                    End With
                    lLastWaypoint.DistanceToNext = lNewWaypoint.DistanceToPrevious
                    lWaypoint.DistanceToPrevious = lNewWaypoint.DistanceToNext
                    lTargetWaypoints.Add(lNewWaypoint)
                    lWaypointAfterStarted = True
                    lWithinBeforeCruiseLevelDistanceReached += lLastWaypoint.DistanceToNext + lNewWaypoint.DistanceToNext
                End If

                If Not lWaypointAfterStarted Then
                    lWithinBeforeCruiseLevelDistanceReached += lLastWaypoint.DistanceToNext
                End If

            Else
                lWithinBeforeCruiseLevelDistanceReached += lLastWaypoint.DistanceToNext
            End If

            lTargetWaypoints.Add(lWaypoint)
            lLastWaypoint = lWaypoint

            lWaypointCount += 1

        Loop

        lSourceWaypoints.Clear()
        lSourceWaypoints.AddRange(lTargetWaypoints)
        lTargetWaypoints.Clear()

        '-----------------------------------------------------------
        ' Handle heights 
        '-----------------------------------------------------------

        lWaypointCount = 1
        ' Third pass: the departure keeps its restored altitude, and lCurrentAltitude tracks the
        ' aircraft from there along the route.
        lLastWaypoint = lSourceWaypoints.Item(0)

        Dim lCruiseLevelReachedBefore As Boolean = False
        Dim lDescendPointReached As Boolean = False
        Dim lCurrentAltitude As Integer = lLastWaypoint.Altitude
        Dim lAltitudeDifference As Integer = 0
        Dim lAchievableClimb As Integer = 0
        Dim lPossibleClimb As Integer = 0
        Dim lRemainingDistanceForClimb As Integer = 0

        Dim lCurrentProfileEntry As ProfileEntry = Nothing

        Do While lWaypointCount <= lSourceWaypoints.Count - 1

            lWaypoint = lSourceWaypoints.Item(lWaypointCount)

            ' Until the primary-marked point is reached, each waypoint's altitude is the climb
            ' achieved over the leg leading to it.
            If Not lCruiseLevelReachedBefore Then

                If lWaypoint.IsMarkedPrimary Then

                    ' The primary point gets cruise altitude directly, whatever the step-by-step
                    ' climb would have given.
                    lCurrentAltitude = Me.CruiseAltitude
                    lWaypoint.Altitude = Me.CruiseAltitude
                    lCruiseLevelReachedBefore = True

                Else

                    ' The climb consumes the leg band by band. FindPrimaryEntry returns the entry
                    ' covering the current altitude, and the inner loop moves to the next band
                    ' while leg distance remains.
                    lCurrentProfileEntry = pProfile.FindPrimaryEntry(lCurrentAltitude)
                    lRemainingDistanceForClimb = lLastWaypoint.DistanceToNext

                    Do While True

                        lAltitudeDifference = lCurrentProfileEntry.ToAltitude - lCurrentAltitude
                        ' Distance needed to finish this band is (altitude left / VerticalSpeed) ×
                        ' (Tas / 60), rounded to Integer. Example: 6000 left, VerticalSpeed 2000
                        ' and Tas 240 give 3 × 4 = 12.
                        lPossibleClimb = lAltitudeDifference / lCurrentProfileEntry.VerticalSpeed * (lCurrentProfileEntry.Tas / 60)

                        If lPossibleClimb > lRemainingDistanceForClimb Then
                            ' The leg ends inside the band, so the climb is distance / (Tas / 60)
                            ' × VerticalSpeed. Continuing the example with 10 left, 10 / 4 × 2000
                            ' = 5000 is gained.
                            lCurrentAltitude += lRemainingDistanceForClimb / (lCurrentProfileEntry.Tas / 60) * lCurrentProfileEntry.VerticalSpeed
                            lWaypoint.Altitude = lCurrentAltitude
                            Exit Do
                        Else
                            ' The band is used up. Adding one more than the difference puts the
                            ' altitude just above ToAltitude, so the next FindPrimaryEntry returns
                            ' the next band, and the distance used is taken off.
                            lCurrentAltitude += lAltitudeDifference + 1
                            lRemainingDistanceForClimb -= lPossibleClimb
                            lCurrentProfileEntry = pProfile.FindPrimaryEntry(lCurrentAltitude)
                        End If

                    Loop

                End If
            End If

            ' Descent applies to the leg after the secondary-marked point and, through
            ' lDescendPointReached, to every leg after that.
            If lLastWaypoint.IsMarkedSecondary OrElse lDescendPointReached Then

                lDescendPointReached = True

                ' The arrival takes its stored altitude and the pass stops here, so the
                ' adjustments below are not applied to it.
                If lWaypoint Is lSourceWaypoints.Last Then
                    lWaypoint.Altitude = lWaypoint.Sequence
                    Exit Do
                End If

                ' Mirrors the climb with tertiary entries, working down toward each band's
                ' FromAltitude.
                lCurrentProfileEntry = pProfile.FindTertiaryEntry(lCurrentAltitude)
                lRemainingDistanceForClimb = lLastWaypoint.DistanceToNext

                Do While True

                    ' lAltitudeDifference is negative here, so lAchievableClimb is a positive
                    ' distance only when the entry's VerticalSpeed is negative too.
                    lAltitudeDifference = lCurrentProfileEntry.FromAltitude - lCurrentAltitude
                    lAchievableClimb = lAltitudeDifference / lCurrentProfileEntry.VerticalSpeed * (lCurrentProfileEntry.Tas / 60)

                    If lAchievableClimb > lRemainingDistanceForClimb Then
                        lCurrentAltitude += lRemainingDistanceForClimb / (lCurrentProfileEntry.Tas / 60) * lCurrentProfileEntry.VerticalSpeed
                        lWaypoint.Altitude = lCurrentAltitude
                        Exit Do
                    Else
                        ' Going one below FromAltitude makes the next FindTertiaryEntry select the
                        ' band beneath.
                        lCurrentAltitude += lAltitudeDifference - 1
                        lRemainingDistanceForClimb -= lAchievableClimb
                        lCurrentProfileEntry = pProfile.FindTertiaryEntry(lCurrentAltitude)
                    End If

                Loop

            End If

            ' Waypoints between climb and descent keep their restored altitude. A missing value
            ' (Integer.MinValue) or zero is replaced by cruise altitude.
            If lWaypoint.Altitude = 0 OrElse lWaypoint.Altitude = Integer.MinValue Then
                lWaypoint.Altitude = Me.CruiseAltitude
            End If

            ' Me.Waypoints still holds the list from before the passes; its last entry is the
            ' arrival with its restored altitude, and no point is allowed below it.
            If lWaypoint.Altitude < Me.Waypoints.Last.Altitude Then
                lWaypoint.Altitude = Me.Waypoints.Last.Altitude
            End If

            lLastWaypoint = lWaypoint
            lWaypointCount += 1

        Loop

        '-----------------------------------------------------------
        ' Calculate winds, temperatures, deviations and totals
        '-----------------------------------------------------------

        lWaypointCount = 1
        ' Fourth pass: steps along each leg one distance unit at a time and looks up weather every
        ' 20 steps. It accumulates headwind, wind, temperature and time.
        lLastWaypoint = lSourceWaypoints.Item(0)
        lTotalMinutes = 0.0!
        Dim lCurrentLocation As Location = Nothing
        Dim lPointHeadwind As Integer = 0
        Dim lTotalHeadwindSum As Integer = 0
        Dim lPointCount As Integer = 0
        ' Carries the wind from the last lookup through the steps between refreshes.
        Dim lWindInformation As New WeatherSituation.WindInformation
        Dim lLastSituation As WeatherSituation = Nothing
        Dim lPointsOnCruiseLevel As IEnumerable(Of ProfileSample) = Nothing
        Dim lMinutesPerPoint As Single = 0
        Dim lGroundSpeedPerPoint As Integer = 0
        Dim lTotalAverageWindSum As Integer = 0
        Dim lCruiseAverageWindSum As Integer = 0
        ' Wind directions are kept as unit vectors so their mean can be taken without the wrap at
        ' 360.
        Dim lTotalVectors As New List(Of PointF)
        Dim lTotalAverageVector As PointF = PointF.Empty
        Dim lCruiseVectors As New List(Of PointF)
        Dim lCruiseVector As PointF = PointF.Empty
        Dim lCruiseTemperatureSum As Integer = 0
        Dim lCruiseIsaTemperatureSum As Integer = 0
        Dim lTotalTemperatureSum As Integer = 0
        Dim lTotalIsaTemperatureSum As Integer = 0
        Dim lTotalPointCount As Integer = 0
        Dim lCruiseAveragePointCount As Integer = 0
        ' Phase of the current leg: "TOTAL" before the primary point, "CRUISE" after it and
        ' "DESCEND" after the secondary point. Only "CRUISE" steps feed the cruise sums, while
        ' every step feeds the total sums.
        Dim lCurrentLevelFlyType As String = "TOTAL"

        ' Sentinels until the averages are known; both branches below overwrite them.
        Me.CruiseAverageTemperature = Integer.MinValue
        Me.TotalAverageTemperature = Integer.MinValue

        Do While lWaypointCount <= lSourceWaypoints.Count - 1

            lWaypoint = lSourceWaypoints.Item(lWaypointCount)
            lMinutesPerPoint = 0

            lCurrentLocation = New Location(lLastWaypoint.Latitude, lLastWaypoint.Longitude)

            ' One sample per distance unit of the leg, giving the altitude and TAS the aircraft
            ' has at each step.
            lPointsOnCruiseLevel = CalculateProfileCalculations(lLastWaypoint.Altitude, lWaypoint.Altitude, lLastWaypoint.DistanceToNext, pProfile)

            ' A leg of length 0 yields no steps and adds no time.
            Dim lCount As Integer = lLastWaypoint.DistanceToNext
            For lCounter As Integer = 1 To lCount Step 1

                ' Moves one unit along the leg's course before sampling, so the first sample lies
                ' one unit past the leg's start.
                lCurrentLocation = GeographicalSupporter.GetPointAt(lCurrentLocation, lLastWaypoint.CourseToNext, 1)

                ' Steps 1, 21, 41 and so on refresh the nearest situation and its wind. The steps
                ' between reuse them, while temperature is still read from the held situation at
                ' each step.
                If (lCounter - 1) Mod 20 = 0 Then
                    lLastSituation = DirectCast(GeographicalSupporter.GetNearestLocation(lCurrentLocation, Me.mCollection.Situations, -1, -1, -1, 0), WeatherSituation)
                    lWindInformation = lLastSituation.GetWind(lCurrentAltitude)
                End If

                ' Headwind component of this step's wind relative to the leg's course; it lowers
                ' the ground speed below.
                lPointHeadwind = WeatherSupporter.GetHeadwindComponent(lLastWaypoint.CourseToNext, lWindInformation.Direction, lWindInformation.Speed)
                lTotalHeadwindSum += lPointHeadwind
                lPointCount += 1
                lTotalAverageWindSum += lWindInformation.Speed
                ' Stores (cos, sin) of the wind direction; speed is summed separately.
                lTotalVectors.Add(New PointF(Math.Cos(GeographicalSupporter.ToRadians(lWindInformation.Direction)), Math.Sin(GeographicalSupporter.ToRadians(lWindInformation.Direction))))

                ' Temperature and the standard temperature are taken at the same altitude, so
                ' their averages can be subtracted later to give a deviation.
                lTotalTemperatureSum += lLastSituation.GetTemperature(lCurrentAltitude)
                lTotalIsaTemperatureSum += WeatherSupporter.GetIsaStandardTemperature(lCurrentAltitude)
                lTotalPointCount += 1

                If lCurrentLevelFlyType = "CRUISE" Then
                    lCruiseAverageWindSum += lWindInformation.Speed
                    lCruiseVectors.Add(New PointF(Math.Cos(GeographicalSupporter.ToRadians(lWindInformation.Direction)), Math.Sin(GeographicalSupporter.ToRadians(lWindInformation.Direction))))
                    lCruiseTemperatureSum += lLastSituation.GetTemperature(lCurrentAltitude)
                    lCruiseIsaTemperatureSum += WeatherSupporter.GetIsaStandardTemperature(lCurrentAltitude)
                    lCruiseAveragePointCount += 1
                End If

                ' Ground speed is this step's sample TAS minus the headwind component.
                lGroundSpeedPerPoint = lPointsOnCruiseLevel(lCounter - 1).TrueAirspeed - lPointHeadwind
                ' Adds 1 / (ground speed / 3600) = 3600 / ground speed per step. Example: a ground
                ' speed of 300 gives 12 per step, 100 steps give 1200, and dividing by 60 below
                ' stores 20.
                lMinutesPerPoint += 1 / (lGroundSpeedPerPoint / 3600)
                ' The altitude reached at this step is used for the next step's wind and
                ' temperature lookups.
                lCurrentAltitude = lPointsOnCruiseLevel(lCounter - 1).Altitude

            Next

            lWaypoint.DistanceToPreviousMinutes = lMinutesPerPoint / 60
            ' The route total is summed as Single and only rounded when stored in TotalMinutes.
            lTotalMinutes += lWaypoint.DistanceToPreviousMinutes

            ' A phase change takes effect from the leg after this waypoint. A point marked both
            ' ways ends up as "DESCEND" because that check runs last.
            If lWaypoint.IsMarkedPrimary Then
                lCurrentLevelFlyType = "CRUISE"
            End If

            If lWaypoint.IsMarkedSecondary Then
                lCurrentLevelFlyType = "DESCEND"
            End If

            lLastWaypoint = lWaypoint
            lWaypointCount += 1

        Loop

        ' Mean headwind over all steps, rounded when assigned to Integer.
        Me.HeadwindComponent = lTotalHeadwindSum / lPointCount

        If lTotalVectors.Count > 0 Then

            For Each lVector As PointF In lTotalVectors
                lTotalAverageVector = New PointF(lTotalAverageVector.X + lVector.X, lTotalAverageVector.Y + lVector.Y)
            Next

            ' Mean of the unit vectors; its direction is the average wind direction.
            lTotalAverageVector = New PointF(lTotalAverageVector.X / lTotalVectors.Count, lTotalAverageVector.Y / lTotalVectors.Count)
            ' Direction comes from the arctangent of Y / X, then a quadrant correction, since Atan
            ' only returns -90 to 90. Example: winds from 350 and 10 average to about (0.985, 0),
            ' atan gives 0, so the result is 0 rather than the arithmetic mean of 180.
            Me.TotalAverageWindDirection = GeographicalSupporter.GetDegree(Math.Atan(lTotalAverageVector.Y / lTotalAverageVector.X))

            ' For X < 0 and Y > 0 the atan is negative. For example, 135 gives (-0.707, 0.707),
            ' atan -45, and 180 - 45 = 135.
            If lTotalAverageVector.X < 0 AndAlso lTotalAverageVector.Y > 0 Then
                Me.TotalAverageWindDirection = 180 - Math.Abs(Me.TotalAverageWindDirection)
            End If

            ' For X < 0 and Y < 0 the atan is positive, so 225 gives atan 45 and 180 + 45.
            If lTotalAverageVector.X < 0 AndAlso lTotalAverageVector.Y < 0 Then
                Me.TotalAverageWindDirection = 180 + Me.TotalAverageWindDirection
            End If

            ' For X > 0 and Y < 0 the atan is negative, so 315 gives atan -45 and 360 - 45.
            If lTotalAverageVector.X > 0 AndAlso lTotalAverageVector.Y < 0 Then
                Me.TotalAverageWindDirection = 360 - Math.Abs(Me.TotalAverageWindDirection)
            End If

            ' Speed is the plain mean of step speeds, not the length of the mean vector.
            Me.TotalAverageWindSpeed = lTotalAverageWindSum / lTotalVectors.Count
        Else
            Me.TotalAverageWindDirection = 0
            Me.TotalAverageWindSpeed = 0
        End If

        ' Same averaging as above, limited to steps flown in the "CRUISE" phase.
        If lCruiseVectors.Count > 0 Then

            For Each lVector As PointF In lCruiseVectors
                lCruiseVector = New PointF(lCruiseVector.X + lVector.X, lCruiseVector.Y + lVector.Y)
            Next

            lCruiseVector = New PointF(lCruiseVector.X / lCruiseVectors.Count, lCruiseVector.Y / lCruiseVectors.Count)
            Me.CruiseAverageWindDirection = GeographicalSupporter.GetDegree(Math.Atan(lCruiseVector.Y / lCruiseVector.X))

            If lCruiseVector.X < 0 AndAlso lCruiseVector.Y > 0 Then
                Me.CruiseAverageWindDirection = 180 - Math.Abs(Me.CruiseAverageWindDirection)
            End If

            If lCruiseVector.X < 0 AndAlso lCruiseVector.Y < 0 Then
                Me.CruiseAverageWindDirection = 180 + Me.CruiseAverageWindDirection
            End If

            If lCruiseVector.X > 0 AndAlso lCruiseVector.Y < 0 Then
                Me.CruiseAverageWindDirection = 360 - Math.Abs(Me.CruiseAverageWindDirection)
            End If

            Me.CruiseAverageWindSpeed = lCruiseAverageWindSum / lCruiseVectors.Count

        Else

            Me.CruiseAverageWindDirection = 0
            Me.CruiseAverageWindSpeed = 0

        End If

        If lCruiseAveragePointCount > 0 Then

            ' lCruiseVectors.Count equals lCruiseAveragePointCount because both grow on the same
            ' cruise steps.
            Me.CruiseAverageTemperature = lCruiseTemperatureSum / lCruiseVectors.Count
            Me.CruiseAverageIsaTemperature = lCruiseIsaTemperatureSum / lCruiseVectors.Count

        Else

            Me.CruiseAverageTemperature = Integer.MinValue
            Me.CruiseAverageIsaTemperature = Integer.MinValue

        End If

        If lTotalPointCount > 0 Then

            ' Sums are Integer, and the division result is rounded when stored.
            Me.TotalAverageTemperature = lTotalTemperatureSum / lTotalPointCount
            Me.TotalAverageIsaTemperature = lTotalIsaTemperatureSum / lTotalPointCount

        Else

            Me.TotalAverageTemperature = Integer.MinValue
            Me.TotalAverageIsaTemperature = Integer.MinValue

        End If

        Me.TotalMinutes = lTotalMinutes

        '-----------------------------------------------------------
        ' Apply new list
        '-----------------------------------------------------------

        Me.Waypoints.Clear()
        ' Installs the list with inserted points. CalculateLegs is not rerun, so the split
        ' distances from the passes remain.
        Me.Waypoints.AddRange(lSourceWaypoints)

        ' Inserted points need a situation too before the per-waypoint weather below is read.
        Me.AssignNearestSituations()

        For Each lWaypoint In Me.Waypoints
            ' The turbulence label comes from the nearest layer of the waypoint's own situation at
            ' its assigned altitude. Strong and Severe share "HIGH", and any other strength leaves
            ' the previous value.
            Select Case lWaypoint.Weather.GetNearestWindTemperatureLayer(lWaypoint.Altitude).TurbulenceStrength
                Case PhenomenonStrength.None
                    lWaypoint.Turbulence = "---"
                Case PhenomenonStrength.Low
                    lWaypoint.Turbulence = "LOW"
                Case PhenomenonStrength.Medium
                    lWaypoint.Turbulence = "MED"
                Case PhenomenonStrength.Strong, PhenomenonStrength.Severe
                    lWaypoint.Turbulence = "HIGH"
            End Select

            ' Per-waypoint wind and temperature come from that waypoint's own nearest situation,
            ' not from the step samples used for the averages.
            lWindInformation = lWaypoint.Weather.GetWind(lWaypoint.Altitude)
            lWaypoint.WindDirection = lWindInformation.Direction
            lWaypoint.WindSpeed = lWindInformation.Speed
            lWaypoint.Temperature = lWaypoint.Weather.GetTemperature(lWaypoint.Altitude)
        Next

        Me.IsCalculated = True

        Return True

    End Function

    ''' <summary>
    ''' Builds a text report per waypoint: its name, the station of its assigned situation with
    ''' distance and course from the waypoint to it, the situation's report text, and two blocks of
    ''' wind/temperature layers. It needs weather assigned to every waypoint and at least 14 layers
    ''' per situation.
    ''' </summary>
    Public Function CreateWeatherReport() As String

        Dim hOutput As New StringBuilder

        Dim hCourseToNext As Short = 0
        Dim hDistanceToNext As Short = 0

        For Each hWaypoint As FlightPlanWaypoint In Me.Waypoints

            hOutput.AppendLine(hWaypoint.Name)

            ' Distance and course run from the waypoint to the station of its situation, not to
            ' the next waypoint.
            hDistanceToNext = GeographicalSupporter.GetDistance(hWaypoint, hWaypoint.Weather)
            hCourseToNext = GeographicalSupporter.GetCourse(hWaypoint, hWaypoint.Weather)

            ' When the station is 0 away, the course part is left out.
            hOutput.AppendLine(Space(5) & hWaypoint.Weather.Station.Name & "/" & hWaypoint.Weather.Station.Code & " - DIST: " & hDistanceToNext.ToString("000NM") & IIf(hDistanceToNext = 0, "", " - CRS: " & hCourseToNext.ToString("000°")))
            ' The collection's date is passed so the report is built relative to it.
            hOutput.AppendLine(Space(5) & hWaypoint.Weather.BuildReport(Me.mCollection.CollectionDate, False, False, False))

            hOutput.AppendLine()
            ' Layers 0 to 6 form the first block and 7 to 13 the second, seven columns each.
            hOutput.Append(Me.FormatLayerBlock(hWaypoint, 0, 6))
            hOutput.AppendLine()
            hOutput.Append(Me.FormatLayerBlock(hWaypoint, 7, 13))
            hOutput.AppendLine()

        Next

        Return hOutput.ToString

    End Function

    ''' <summary>
    ''' Returns three rows for layers pFrom to pTo: altitude, wind as direction@speed, and signed
    ''' temperature. Each column is right-aligned in 12 characters after one leading space.
    ''' </summary>
    Private Function FormatLayerBlock(ByVal pWaypoint As FlightPlanWaypoint, ByVal pFrom As Integer, ByVal pTo As Integer) As String
        Dim hWindInformation As String = ""
        Dim hOutput As New StringBuilder

        hWindInformation = Space(1)

        For lCounter As Integer = pFrom To pTo
            hWindInformation &= pWaypoint.Weather.WindTemperatureLayers(lCounter).Altitude.ToString("00000").PadLeft(12)
        Next

        hOutput.AppendLine(hWindInformation)
        hWindInformation = Space(1)

        For lCounter As Integer = pFrom To pTo
            ' The direction gets three digits and the speed three digits plus "KT", so wind 90 at
            ' 5 reads "090@005KT".
            hWindInformation &= (pWaypoint.Weather.WindTemperatureLayers(lCounter).WindDirection.ToString("000") & "@" & pWaypoint.Weather.WindTemperatureLayers(lCounter).WindSpeed.ToString("000KT")).PadLeft(12)
        Next

        hOutput.AppendLine(hWindInformation)
        hWindInformation = Space(1)

        For lCounter As Integer = pFrom To pTo
            ' The first section of the format covers positive and zero values and the second
            ' covers negatives, so 5 prints "+05°C" and -12 prints "-12°C".
            hWindInformation &= pWaypoint.Weather.WindTemperatureLayers(lCounter).Temperature.ToString("+00°C;-00°C").PadLeft(12)
        Next

        hOutput.AppendLine(hWindInformation)

        Return hOutput.ToString

    End Function

    ''' <summary>
    ''' Builds a fixed-width navigation log with one line per waypoint, then totals and averages.
    ''' The first line holds only name and altitude; every later line adds the leg from the previous
    ''' waypoint and this waypoint's weather.
    ''' </summary>
    Public Function CreateFlightPlan() As String

        Dim lFirst As Boolean = True
        Dim lLastWaypoint As FlightPlanWaypoint = Nothing
        Dim hOutput As New StringBuilder
        Dim hLine As String = ""

        For Each hWaypoint As FlightPlanWaypoint In Me.Waypoints

            ' Name and altitude columns are padded to 14 and 13 characters so later columns line
            ' up.
            hLine = hWaypoint.FullName.PadRight(14)
            hLine &= hWaypoint.Altitude.ToString("00000").PadLeft(13)

            If lFirst Then
                lFirst = False
            Else
                ' The leg distance comes from the previous waypoint's DistanceToNext, because
                ' CalculateLegs and the split passes store it there.
                hLine &= lLastWaypoint.DistanceToNext.ToString("000NM").PadLeft(12)
                ' Minutes are split into hours and minutes; for example, 135 prints "02:15".
                hLine &= (Math.Floor(hWaypoint.DistanceToPreviousMinutes / 60).ToString("00") & ":" & (hWaypoint.DistanceToPreviousMinutes Mod 60).ToString("00")).PadLeft(12)
                hLine &= lLastWaypoint.CourseToNext.ToString("000°").PadLeft(7)
                ' Direction and speed are each padded to three characters, so wind 90 at 5 prints
                ' " 90@  5kt".
                hLine &= (hWaypoint.WindDirection.ToString.PadLeft(3) & "@" & hWaypoint.WindSpeed.ToString.PadLeft(3) & "kt").PadLeft(14)

                hLine &= (hWaypoint.Temperature.ToString & "°C").PadLeft(11)
                hLine &= hWaypoint.Turbulence.PadLeft(5)
            End If

            hOutput.AppendLine(hLine)
            lLastWaypoint = hWaypoint

        Next

        ' Totals line, indented so that distance and time fall under the leg columns.
        hOutput.AppendLine(Space(26) & Me.TotalDistance.ToString("0000NM").PadLeft(13) & (Math.Floor(Me.TotalMinutes / 60).ToString("00") & ":" & (Me.TotalMinutes Mod 60).ToString("00")).PadLeft(12))
        hOutput.AppendLine()
        hOutput.AppendLine("TOTAL AVERAGE WIND: " & (Me.TotalAverageWindDirection.ToString().PadLeft(3) & "@" & Me.TotalAverageWindSpeed.ToString().PadLeft(3) & "kt").PadLeft(16))
        hOutput.AppendLine("CRUISE AVERAGE WIND: " & (Me.CruiseAverageWindDirection.ToString().PadLeft(3) & "@" & Me.CruiseAverageWindSpeed.ToString().PadLeft(3) & "kt").PadLeft(16))
        hOutput.AppendLine("HEADWIND COMPONENT: " & Me.HeadwindComponent.ToString("000kt").PadLeft(16))

        ' ApplyProfile sets Integer.MinValue when no step contributed. A plan that never ran
        ' ApplyProfile still holds the field's initial 0 and prints it.
        If Me.TotalAverageTemperature <> Integer.MinValue Then
            hOutput.AppendLine("TOTAL AVERAGE TEMP: " & (Me.TotalAverageTemperature.ToString & ChrW(176) & "C").PadLeft(16))
            ' Deviation is the average temperature minus the average standard temperature at the
            ' same sampled altitudes.
            hOutput.AppendLine("TOTAL AVERAGE DEV : " & (((Me.TotalAverageTemperature - Me.TotalAverageIsaTemperature).ToString) & ChrW(176) & "C").PadLeft(16))
        Else
            hOutput.AppendLine("TOTAL AVERAGE TEMP: " & ResourceStrings.Lookup(26762).PadLeft(16))
            hOutput.AppendLine("TOTAL AVERAGE DEV : " & ResourceStrings.Lookup(26762).PadLeft(16))
        End If

        If Me.CruiseAverageTemperature <> Integer.MinValue Then
            hOutput.AppendLine("CRUISE AVERAGE TEMP : " & (Me.CruiseAverageTemperature.ToString & ChrW(176) & "C").PadLeft(16))
            hOutput.AppendLine("CRUISE AVERAGE DEV  : " & (((Me.CruiseAverageTemperature - Me.CruiseAverageIsaTemperature).ToString) & ChrW(176) & "C").PadLeft(15))
        Else
            hOutput.AppendLine("CRUISE AVERAGE TEMP : " & ResourceStrings.Lookup(26762).PadLeft(16))
            hOutput.AppendLine("CRUISE AVERAGE DEV  : " & ResourceStrings.Lookup(26762).PadLeft(15))
        End If

        Return hOutput.ToString

    End Function

    ''' <summary>
    ''' Delegates to the other wind-data exporter, so both write identical files.
    ''' </summary>
    Public Sub ExportiFlyFmcWindData(ByVal pFilePath As String)
        ExportPmdg777FmcWindData(pFilePath)
    End Sub

    ''' <summary>
    ''' Writes wind data as one line. Each non-flagged waypoint (inserted TOC/TOD points are
    ''' skipped) adds its name and then direction, speed and temperature at ten fixed altitudes, and
    ''' waypoints are joined by '-'. A write failure is logged and shown in a message box, and
    ''' nothing is thrown to the caller.
    ''' </summary>
    Public Sub ExportPmdg777FmcWindData(ByVal pFilePath As String)

        Dim hOutput As New StringBuilder
        Dim hLine As String = ""
        Dim hLayers As New List(Of Integer)
        Dim hWind As New WeatherSituation.WindInformation

        hLayers.Add(6000)
        hLayers.Add(9000)
        hLayers.Add(12000)
        hLayers.Add(18000)
        hLayers.Add(24000)
        hLayers.Add(30000)
        hLayers.Add(34000)
        hLayers.Add(39000)
        hLayers.Add(44000)
        hLayers.Add(49000)

        For Each hWaypoint As FlightPlanWaypoint In Me.Waypoints

            If hWaypoint.IsFlagged = False Then

                hLine = hWaypoint.Name

                For Each hLayer As Integer In hLayers

                    ' ",30000" is appended just before the 30000 entry, so that part reads
                    ' ",30000;" followed by that layer's values.
                    If hLayer = 30000 Then
                        hLine &= ",30000"
                    End If

                    ' Wind and temperature are read from the waypoint's situation at the fixed
                    ' layer altitude, not at the waypoint's own altitude.
                    hWind = hWaypoint.Weather.GetWind(hLayer)
                    ' A layer with wind 270 at 45 and temperature -40 adds ";270/045/-40" followed
                    ' by the looked-up resource suffix.
                    hLine &= ";" & hWind.Direction.ToString("000") & "/" & hWind.Speed.ToString("000") & "/" & hWaypoint.Weather.GetTemperature(hLayer).ToString & ResourceStrings.Lookup(26821)

                Next

                ' The separator goes only between waypoints, never before the first one.
                If hOutput.Length > 0 Then
                    hOutput.Append("-")
                End If

                hOutput.Append(hLine)

            End If

        Next

        Try
            System.IO.File.WriteAllText(pFilePath, hOutput.ToString())
        Catch ex As Exception
            CommonConfiguration.LogError("Common", ex, "An error occurred when trying to write to the PMDG 777 FMC wind data file.")
            MessageBox.Show(CommonConfiguration.Localize("The flight plan could not be stored. Please see error log file for more information.", Nothing), CommonConfiguration.Localize("Error", Nothing), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

#End Region

#Region "Public Constructors"

    ''' <summary>
    ''' Creates an empty plan with no weather collection; only Load attaches one.
    ''' </summary>
    Public Sub New()
        Me.CruiseAltitude = 0
        Me.mCollection = Nothing
    End Sub

#End Region

#Region "Private Methods"

#Region "Loading from FMS-file"

    ''' <summary>
    ''' The layouts DetectFormat can report; Load maps each one except Unknown to its parser.
    ''' </summary>
    Friend Enum PlanFormat As Byte
        Unknown = 0
        Delimited = 1
        Xml = 2
        StationCodes = 3
        FixedColumns = 4
    End Enum

    ''' <summary>
    ''' Parses the Delimited layout: each line starting with "wpt=" in any case becomes a waypoint
    ''' from its comma-separated fields. Other lines are ignored and CruiseAltitude stays 0.
    ''' </summary>
    Private Shared Function ParseFlight1FlightPlan(ByVal pPath As String) As FlightPlan

        Dim lLines As String() = File.ReadAllLines(pPath)
        Dim lLine As String = ""
        Dim lHalfs As String() = Nothing
        Dim lFlightPlan As New FlightPlan

        Dim lWaypoint As FlightPlanWaypoint = Nothing

        For Each lCurrentLine As String In lLines

            lLine = lCurrentLine.Trim

            If lLine.ToLower.StartsWith("wpt=") Then

                ' Only the text between the first and second '=' is split into fields.
                lHalfs = lLine.Split("="c)(1).Split(","c)
                lWaypoint = New FlightPlanWaypoint

                ' With six fields, name, latitude, longitude and altitude are at 0, 2, 3 and 4.
                ' Any other count reads them from 1, 5, 6 and 7, so a record with fewer than eight
                ' fields raises an index error.
                Select Case lHalfs.Length

                    Case 6

                        lWaypoint.Name = lHalfs(0).Trim
                        lWaypoint.Latitude = CoordinateFromString(lHalfs(2))
                        lWaypoint.Longitude = CoordinateFromString(lHalfs(3))

                        ' An empty altitude becomes Integer.MinValue. Load resolves that for the
                        ' endpoints, and ApplyProfile turns it into cruise altitude in between.
                        If lHalfs(4).Trim.Length = 0 Then
                            lWaypoint.Altitude = Integer.MinValue
                        Else
                            ' The text passes through CutFrom with "FL" before integer conversion,
                            ' so a non-numeric remainder throws.
                            lWaypoint.Altitude = Convert.ToInt32(Supporters.TextSupporter.CutFrom(lHalfs(4).Trim, "FL"))
                        End If

                    Case Else

                        lWaypoint.Name = lHalfs(1).Trim
                        lWaypoint.Latitude = CoordinateFromString(lHalfs(5))
                        lWaypoint.Longitude = CoordinateFromString(lHalfs(6))

                        If lHalfs(7).Trim.Length = 0 Then
                            lWaypoint.Altitude = Integer.MinValue
                        Else
                            lWaypoint.Altitude = Convert.ToInt32(Supporters.TextSupporter.CutFrom(lHalfs(7).Trim, "FL"))
                        End If

                End Select

                ' Sequence keeps the parsed altitude so ApplyProfile can restore it at the start
                ' of each run.
                lWaypoint.Sequence = lWaypoint.Altitude
                lFlightPlan.Waypoints.Add(lWaypoint)

            End If

        Next

        Return lFlightPlan

    End Function

    ''' <summary>
    ''' Parses the StationCodes layout. Waypoint lines give a name and coordinates without altitude,
    ''' and origination and destination lines give station codes resolved in pCollection for
    ''' position and elevation. Unknown codes are skipped, and when several such lines resolve, the
    ''' last one wins.
    ''' </summary>
    Private Shared Function ParseFs2004FlightPlan(ByVal pPath As String, ByVal pCollection As WeatherCollection) As FlightPlan

        Dim lLines As String() = File.ReadAllLines(pPath)
        Dim lLine As String = ""
        Dim lSubLine As String = ""
        Dim lHalfs As String() = Nothing
        Dim lCoordinates As String() = Nothing
        Dim lFlightPlan As New FlightPlan

        Dim lWaypoint As FlightPlanWaypoint = Nothing
        Dim lStation As WeatherStation = Nothing

        Dim lOriginationWaypoint As FlightPlanWaypoint = Nothing
        Dim lDestinationWaypoint As FlightPlanWaypoint = Nothing

        For Each lCurrentLine As String In lLines

            lLine = lCurrentLine.Trim
            ' Only the lowercased copy is used for matching, so names and codes keep their
            ' original case.
            lSubLine = lLine.ToLower

            If lSubLine.StartsWith("[waypoint") Then
                lHalfs = lLine.Split("="c)
                lCoordinates = lHalfs(1).Split(","c)
                lWaypoint = New FlightPlanWaypoint
                ' Fields come from the comma-separated text after '=': name at index 2, latitude
                ' at 4 and longitude at 5.
                lWaypoint.Name = lCoordinates(2).Trim
                lWaypoint.Latitude = CoordinateFromString(lCoordinates(4))
                lWaypoint.Longitude = CoordinateFromString(lCoordinates(5))
                ' No altitude is read for listed waypoints; Load resolves the endpoints and
                ' ApplyProfile fills the others.
                lWaypoint.Altitude = Integer.MinValue
                lWaypoint.Sequence = lWaypoint.Altitude
                lFlightPlan.Waypoints.Add(lWaypoint)
            End If

            If lSubLine.StartsWith("[origination") Then

                lHalfs = lLine.Split("="c)
                lStation = pCollection.GetStationByCode(lHalfs(1))

                If lStation Is Nothing Then
                    Continue For
                End If

                lOriginationWaypoint = New FlightPlanWaypoint
                lOriginationWaypoint.Name = lStation.Code
                lOriginationWaypoint.Latitude = lStation.Latitude
                lOriginationWaypoint.Longitude = lStation.Longitude
                ' The departure takes ElevationFeet, while the arrival below converts Elevation
                ' with FeetByMeters.
                lOriginationWaypoint.Altitude = lStation.ElevationFeet
                lOriginationWaypoint.Sequence = lOriginationWaypoint.Altitude

            End If

            If lSubLine.StartsWith("[destination") Then

                lHalfs = lLine.Split("="c)
                lStation = pCollection.GetStationByCode(lHalfs(1))

                If lStation Is Nothing Then
                    Continue For
                End If

                lDestinationWaypoint = New FlightPlanWaypoint
                lDestinationWaypoint.Name = lStation.Code
                lDestinationWaypoint.Latitude = lStation.Latitude
                lDestinationWaypoint.Longitude = lStation.Longitude
                lDestinationWaypoint.Altitude = lStation.Elevation * GeographicalSupporter.FeetByMeters
                lDestinationWaypoint.Sequence = lDestinationWaypoint.Altitude

            End If

        Next

        If Not lOriginationWaypoint Is Nothing Then
            ' The departure goes in front unless the first listed waypoint already has its name,
            ' so the same point is not listed twice; the arrival is appended under the same rule.
            If lFlightPlan.Waypoints.Count = 0 OrElse lFlightPlan.Waypoints.First.Name <> lOriginationWaypoint.Name Then
                lFlightPlan.Waypoints.Insert(0, lOriginationWaypoint)
            End If
        End If

        If Not lDestinationWaypoint Is Nothing Then
            If lFlightPlan.Waypoints.Count = 0 OrElse lFlightPlan.Waypoints.Last.Name <> lDestinationWaypoint.Name Then
                lFlightPlan.Waypoints.Add(lDestinationWaypoint)
            End If
        End If

        Return lFlightPlan

    End Function

    ''' <summary>
    ''' Parses the Xml layout. For each child of the root named flightplan.flightplan (any case), it
    ''' reads cruisingalt into CruiseAltitude and turns every atcwaypoint into a waypoint from its
    ''' id attribute and worldposition.
    ''' </summary>
    Private Shared Function ParseFsxFlightPlan(ByVal pPath As String) As FlightPlan

        Dim lDocument As XmlDocument = New XmlDocument
        Dim lElementNode As XmlElement = Nothing
        Dim lWaypointElementNode As XmlElement = Nothing
        Dim lFlightPlan As New FlightPlan
        Dim lWaypoint As FlightPlanWaypoint = Nothing
        Dim lWaypointCoordinates As String() = Nothing

        ' With no resolver, Load does not fetch external entities or DTDs referenced by the file.
        lDocument.XmlResolver = Nothing
        lDocument.Load(pPath)

        For Each lCurrentNode As XmlNode In lDocument.DocumentElement.ChildNodes

            If lCurrentNode.NodeType <> XmlNodeType.Element OrElse DirectCast(lCurrentNode, XmlElement).Name.ToLower <> "flightplan.flightplan" Then
                Continue For
            End If

            lElementNode = DirectCast(lCurrentNode, XmlElement)

            For Each lCurrentSubNode As XmlNode In lElementNode

                If lCurrentSubNode.NodeType <> XmlNodeType.Element Then
                    Continue For
                End If

                Select Case lCurrentSubNode.Name.ToLower

                    Case "cruisingalt"
                        ' A non-numeric cruising altitude is ignored, leaving the constructor's 0.
                        If IsNumeric(DirectCast(lCurrentSubNode, XmlElement).InnerText) Then
                            lFlightPlan.CruiseAltitude = Convert.ToInt32(DirectCast(lCurrentSubNode, XmlElement).InnerText)
                        End If
                    Case "atcwaypoint"
                        lWaypointElementNode = DirectCast(lCurrentSubNode, XmlElement)
                        lWaypoint = New FlightPlanWaypoint
                        With lWaypoint
                            .Name = lWaypointElementNode.GetAttribute("id")
                            For Each lCurrentSubSubNode As XmlNode In lWaypointElementNode.ChildNodes
                                If lCurrentSubSubNode.NodeType = XmlNodeType.Element AndAlso DirectCast(lCurrentSubSubNode, XmlElement).Name.ToLower = "worldposition" Then
                                    ' worldposition is split by commas into latitude, longitude
                                    ' and altitude texts. The coordinates go through
                                    ' CoordinateFromDecimalMinutes, and the altitude goes through
                                    ' CutFrom with "+A" before integer conversion.
                                    lWaypointCoordinates = DirectCast(lCurrentSubSubNode, XmlElement).InnerText.Split(","c)
                                    .Latitude = CoordinateFromDecimalMinutes(lWaypointCoordinates(0))
                                    .Longitude = CoordinateFromDecimalMinutes(lWaypointCoordinates(1))
                                    If lWaypointCoordinates(2).Trim.Length = 0 Then
                                        .Altitude = Integer.MinValue
                                    Else
                                        .Altitude = Convert.ToInt32(Supporters.TextSupporter.CutFrom(lWaypointCoordinates(2), "+A"))
                                    End If
                                    ' Sequence is assigned only when a worldposition exists,
                                    ' matching the altitude read from it.
                                    .Sequence = lWaypoint.Altitude
                                End If
                            Next
                        End With
                        ' The waypoint is added even when it has no worldposition child; its
                        ' coordinates and altitude are then left unset by this parser.
                        lFlightPlan.Waypoints.Add(lWaypoint)

                End Select

            Next

        Next

        Return lFlightPlan

    End Function

    Private Shared Function ParseKingAir350FlightPlan(ByVal pPath As String) As FlightPlan

        Dim lFpf As FlightPlan = New FlightPlan
        Dim lWp As FlightPlanWaypoint = Nothing
        Dim lTemp As String = ""
        Dim lCount2 As String = ""
        Dim lSplits2 As String() = Nothing
        Dim lFpl As String() = File.ReadAllLines(pPath)
        Dim lNum As Integer = -1
        Dim lCounter As Integer = 1

        lNum = CInt(lFpl(2))

        Dim lMax As Integer = lFpl.Count - 1
        Dim lCount3 As Integer = 4

        Do While lCount3 <= lMax
            lTemp = lFpl(lCount3)
            lCount2 = lFpl(lCount3 + 3)
            ' Drops the last space-separated token (the altitude) and the first two characters,
            ' then splits on spaces into hemisphere, latitude, hemisphere and longitude.
            lSplits2 = lCount2.Substring(0, lCount2.LastIndexOf(Space(1))).Substring(2).Split(Space(1))
            lWp = New FlightPlanWaypoint

            With lWp
                .Name = lTemp
                ' Invariant culture makes '.' the decimal separator whatever the system locale is.
                .Latitude = Convert.ToSingle(lSplits2(1), Globalization.CultureInfo.InvariantCulture)
                If lSplits2(0).ToLower = "s" Then .Latitude = .Latitude * -1
                .Longitude = Convert.ToSingle(lSplits2(3), Globalization.CultureInfo.InvariantCulture)
                If lSplits2(2).ToLower = "w" Then .Longitude = .Longitude * -1
                ' Only the first and last records take the trailing altitude token; this parser
                ' leaves altitude and Sequence unset for points in between.
                If lCounter = 1 OrElse lCounter = lNum Then
                    .Altitude = CInt(lCount2.Substring(lCount2.LastIndexOf(Space(1)) + 1))
                    .Sequence = .Altitude
                End If
            End With

            lFpf.Waypoints.Add(lWp)

            ' Skips the rest of the record: 13 more lines after the first record and 7 after later
            ' ones, plus the 1 added below.
            If lCounter = 1 Then
                lCount3 += 13
            Else
                lCount3 += 7
            End If

            If lCounter = lNum Then

                Return lFpf

            End If

            lCounter += 1
            lCount3 += 1
        Loop

        Return Nothing

    End Function

    ''' <summary>
    ''' Checks layouts in a fixed order and returns the first match: Delimited, StationCodes, Xml,
    ''' FixedColumns. The two line-based checks share one read of the file, and the other two load
    ''' it themselves. Errors from this first read are not caught here.
    ''' </summary>
    Friend Shared Function DetectFormat(ByVal pPath As String) As PlanFormat

        Dim hLines As String() = File.ReadAllLines(pPath)

        If IsFlight1FlightPlan(hLines) Then
            Return PlanFormat.Delimited
        End If

        If IsFlightSimulator2004FlightPlan(hLines) Then
            Return PlanFormat.StationCodes
        End If

        If IsFlightSimulatorXFlightPlan(pPath) Then
            Return PlanFormat.Xml
        End If

        If IsKingAir350FlightPlan(pPath) Then
            Return PlanFormat.FixedColumns
        End If

        Return PlanFormat.Unknown

    End Function

    ''' <summary>
    ''' Matches when any line, trimmed and lowercased, equals the looked-up resource text.
    ''' </summary>
    Private Shared Function IsFlight1FlightPlan(ByVal pLines As String()) As Boolean
        For Each lLine As String In pLines
            If lLine.ToLower.Trim = ResourceStrings.Lookup(28223) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Same whole-line match as the Delimited check, against a different resource text.
    ''' </summary>
    Private Shared Function IsFlightSimulator2004FlightPlan(ByVal pLines As String()) As Boolean
        For Each lLine As String In pLines
            If lLine.ToLower.Trim = ResourceStrings.Lookup(28210) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' A load failure (not XML, or unreadable) means no match. Otherwise the root needs a
    ''' flightplan.flightplan child that itself has a child element named like the looked-up
    ''' resource text.
    ''' </summary>
    Private Shared Function IsFlightSimulatorXFlightPlan(ByVal pPath As String) As Boolean
        Dim lDocument As XmlDocument = New XmlDocument
        lDocument.XmlResolver = Nothing
        Try
            lDocument.Load(pPath)
        Catch ex As Exception
            Return False
        End Try
        For Each lCurrentNode As XmlNode In lDocument.DocumentElement.ChildNodes
            If lCurrentNode.NodeType <> XmlNodeType.Element Then
                Continue For
            End If
            If DirectCast(lCurrentNode, XmlElement).Name.ToLower = "flightplan.flightplan" Then
                For Each lChildNode As XmlNode In lCurrentNode.ChildNodes
                    If lChildNode.NodeType = XmlNodeType.Element AndAlso DirectCast(lChildNode, XmlElement).Name.ToLower = ResourceStrings.Lookup(28245) Then
                        Return True
                    End If
                Next
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Walks the file with the same record stride as the FixedColumns parser. It accepts only when
    ''' every counted record has exact upper-case N/S and E/W markers and numeric coordinates. Any
    ''' exception, such as a missing line or a short coordinate line, yields False.
    ''' </summary>
    Private Shared Function IsKingAir350FlightPlan(ByVal pPath As String) As Boolean
        Dim lTemp2 As String = ""
        Dim lSplits1 As String() = Nothing
        Try
            Dim lLines As String() = File.ReadAllLines(pPath)
            Dim lNum As Integer = -1
            Dim lCounter As Integer = 1
            Dim lTemp As String

            ' A non-numeric count line rules the format out before any record is read.
            If Not IsNumeric(lLines(2)) Then
                Return False
            End If

            lNum = CInt(lLines(2))
            Dim lMax As Integer = lLines.Count - 1
            Dim lIndex As Integer = 4

            Do While lIndex <= lMax
                lTemp = lLines(lIndex)
                lTemp2 = lLines(lIndex + 3)
                lSplits1 = lTemp2.Substring(0, lTemp2.LastIndexOf(Space(1))).Substring(2).Split(Space(1))

                If (lSplits1(0) <> "N" AndAlso lSplits1(0) <> "S") OrElse (lSplits1(2) <> "E" AndAlso lSplits1(2) <> "W") Then
                    Return False
                End If

                If Not IsNumeric(lSplits1(1)) OrElse Not IsNumeric(lSplits1(3)) Then
                    Return False
                End If

                If lCounter = 1 Then
                    lIndex += 13
                Else
                    lIndex += 7
                End If

                ' Success needs all lNum records to pass; running past the last line gives False
                ' below.
                If lCounter = lNum Then
                    Return True
                End If

                lCounter += 1
                lIndex += 1
            Loop

            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Node Retrieval"

    ''' <summary>
    ''' For each consecutive pair, stores course and distance on the earlier waypoint and copies the
    ''' distance to DistanceToPrevious on the later one. Distances are summed into TotalDistance. A
    ''' single-waypoint plan gets a total of 0.
    ''' </summary>
    Private Sub CalculateLegs()

        Dim lCounter As Integer = 1
        Dim lCurrentWaypoint As FlightPlanWaypoint = Nothing
        Dim lLastWaypoint As FlightPlanWaypoint = Me.Waypoints(0)
        Dim lTotalDistance As Integer = 0

        Do While lCounter <= Me.Waypoints.Count - 1

            lCurrentWaypoint = Me.Waypoints(lCounter)
            lLastWaypoint.CourseToNext = GeographicalSupporter.GetCourse(lLastWaypoint, lCurrentWaypoint)
            lLastWaypoint.DistanceToNext = GeographicalSupporter.GetDistance(lLastWaypoint, lCurrentWaypoint)
            lCurrentWaypoint.DistanceToPrevious = lLastWaypoint.DistanceToNext

            lTotalDistance += lCurrentWaypoint.DistanceToPrevious
            lLastWaypoint = lCurrentWaypoint
            lCounter += 1

        Loop

        Me.TotalDistance = lTotalDistance
    End Sub

    ''' <summary>
    ''' Distance needed to descend from the arrival altitude to cruise, found by walking upward
    ''' through tertiary bands. Each band adds (altitude span / |VerticalSpeed|) × (Tas / 60), and
    ''' the band holding CruiseAltitude counts only up to it. Example: arrival 0, one band up to
    ''' 10000 with VerticalSpeed -2000 and Tas 240, cruise 8000 gives 8000 / 2000 = 4, times 4 = 16.
    ''' The loop ends only when a band reaching CruiseAltitude is found.
    ''' </summary>
    Private Function CalculateDescentDistance(ByVal pProfile As Profile) As Integer

        Dim lLastAltitude As Integer = Me.Waypoints.Last.Altitude
        Dim lProfileEntry As ProfileEntry = Nothing
        Dim lSecondsOnLevel As Single = 0
        Dim lTotalDistanceOnLevel As Integer = 0

        Do

            lProfileEntry = pProfile.FindTertiaryEntry(lLastAltitude)

            If Me.CruiseAltitude <= lProfileEntry.ToAltitude Then
                lSecondsOnLevel = (Me.CruiseAltitude - lLastAltitude) / Math.Abs(lProfileEntry.VerticalSpeed)
                ' Adding a Single to the Integer total rounds each band's contribution.
                lTotalDistanceOnLevel += lProfileEntry.Tas / 60 * lSecondsOnLevel
                Exit Do
            Else
                lSecondsOnLevel = (lProfileEntry.ToAltitude - lLastAltitude) / Math.Abs(lProfileEntry.VerticalSpeed)
            End If

            lTotalDistanceOnLevel += lProfileEntry.Tas / 60 * lSecondsOnLevel
            ' The next band starts one above ToAltitude so FindTertiaryEntry returns it; that one
            ' unit is not counted.
            lLastAltitude = lProfileEntry.ToAltitude + 1

        Loop

        Return lTotalDistanceOnLevel
    End Function

    ''' <summary>
    ''' Same upward walk from the departure altitude with primary entries, giving the distance
    ''' needed to climb to cruise.
    ''' </summary>
    Private Function CalculateClimbDistance(ByVal pProfile As Profile) As Integer

        Dim lLastAltitude As Integer = Me.Waypoints.First.Altitude
        Dim lProfileEntry As ProfileEntry = Nothing
        Dim lSecondsOnLevel As Single = 0
        Dim lTotalDistanceOnLevel As Integer = 0

        Do

            lProfileEntry = pProfile.FindPrimaryEntry(lLastAltitude)

            If Me.CruiseAltitude <= lProfileEntry.ToAltitude Then
                lSecondsOnLevel = (Me.CruiseAltitude - lLastAltitude) / lProfileEntry.VerticalSpeed
                lTotalDistanceOnLevel += lProfileEntry.Tas / 60 * lSecondsOnLevel
                Exit Do
            Else
                lSecondsOnLevel = (lProfileEntry.ToAltitude - lLastAltitude) / Math.Abs(lProfileEntry.VerticalSpeed)
            End If

            lTotalDistanceOnLevel += lProfileEntry.Tas / 60 * lSecondsOnLevel
            ' Moves just past this band's top so FindPrimaryEntry selects the next band.
            lLastAltitude = lProfileEntry.ToAltitude + 1

        Loop

        Return lTotalDistanceOnLevel

    End Function

    ''' <summary>
    ''' Gives each waypoint the situation closest to its position in the attached collection, so
    ''' Load must have set mCollection first.
    ''' </summary>
    Private Sub AssignNearestSituations()

        For Each lWaypoint As FlightPlanWaypoint In Me.Waypoints
            lWaypoint.Weather = DirectCast(GeographicalSupporter.GetNearestLocation(lWaypoint, Me.mCollection.Situations, -1, -1, -1, 0), WeatherSituation)
        Next

    End Sub

    ''' <summary>
    ''' Returns one sample per distance unit, going from pStartingHeight toward pEndingHeight.
    ''' Climbing uses primary entries and descending uses tertiary ones, changing altitude by
    ''' VerticalSpeed / (Tas / 60) per unit and stopping at the end height. A level leg repeats the
    ''' alternate entry's TAS. Example: 1000 to 2800 with VerticalSpeed 2000 and Tas 240 gives 1500,
    ''' 2000, 2500, 2800, 2800 and so on.
    ''' </summary>
    Private Function CalculateProfileCalculations(ByVal pStartingHeight As Integer, ByVal pEndingHeight As Integer, ByVal pDistance As Integer, ByVal pProfile As Profile) As IEnumerable(Of ProfileSample)

        Dim lOutput As New List(Of ProfileSample)
        Dim lEntry As ProfileSample = Nothing
        Dim lProfileEntry As ProfileEntry = Nothing
        Dim lCurrentAltitude As Integer = pStartingHeight
        Dim lSecondsForOnePoint As Single = 0

        If pStartingHeight < pEndingHeight Then

            For lCounter As Integer = 1 To pDistance

                lProfileEntry = pProfile.FindPrimaryEntry(lCurrentAltitude)

                ' Once the end height is reached, the altitude stays there while the TAS still
                ' follows the entry found at that altitude.
                If lCurrentAltitude < pEndingHeight Then
                    lSecondsForOnePoint = 1 / (lProfileEntry.Tas / 60)
                    lCurrentAltitude += lSecondsForOnePoint * lProfileEntry.VerticalSpeed
                    If lCurrentAltitude > pEndingHeight Then
                        lCurrentAltitude = pEndingHeight
                    End If
                End If

                lEntry = New ProfileSample
                lEntry.Altitude = lCurrentAltitude
                lEntry.TrueAirspeed = lProfileEntry.Tas
                lOutput.Add(lEntry)

            Next

            Return lOutput

        ElseIf pStartingHeight = pEndingHeight Then

            ' On a level leg the entry is looked up once, since the altitude never changes.
            lProfileEntry = pProfile.FindAlternateEntry(lCurrentAltitude)

            For lCounter As Integer = 1 To pDistance
                lEntry = New ProfileSample
                lEntry.Altitude = lCurrentAltitude
                lEntry.TrueAirspeed = lProfileEntry.Tas
                lOutput.Add(lEntry)
            Next

            Return lOutput

        ElseIf pStartingHeight > pEndingHeight Then

            For lCounter As Integer = 1 To pDistance

                lProfileEntry = pProfile.FindTertiaryEntry(lCurrentAltitude)

                ' Same stepping as the climb, except the altitude is capped from below at the end
                ' height.
                If lCurrentAltitude > pEndingHeight Then
                    lSecondsForOnePoint = 1 / (lProfileEntry.Tas / 60)
                    lCurrentAltitude += lSecondsForOnePoint * lProfileEntry.VerticalSpeed
                    If lCurrentAltitude < pEndingHeight Then
                        lCurrentAltitude = pEndingHeight
                    End If
                End If

                lEntry = New ProfileSample
                lEntry.Altitude = lCurrentAltitude
                lEntry.TrueAirspeed = lProfileEntry.Tas
                lOutput.Add(lEntry)

            Next

            Return lOutput

        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Parses a coordinate. With a hemisphere letter, a leading s or w makes it negative, degrees
    ''' are the characters between the first character and the first '.', and minutes are what
    ''' follows that '.' minus its last character. Example: "s12.30'" gives 12 + 30 / 60 = 12.5,
    ''' negated to -12.5. Without a letter, the text is converted as a plain decimal.
    ''' </summary>
    Private Shared Function CoordinateFromString(ByVal pString As String) As Single

        Dim lDecimalPosition As Short = 0
        Dim lStationMultiplicator As Short = 1
        Dim lTempString As String = Nothing
        Dim lDegrees As Single = 0
        Dim lCoordinate As Single = 0
        Dim lMinutes As Decimal = 0

        lTempString = pString.ToLower.Trim

        ' The letter test searches the whole lowercased text, while the sign only looks at its
        ' first character.
        If lTempString.Contains("s") OrElse lTempString.Contains("w") OrElse lTempString.Contains("n") OrElse lTempString.Contains("e") Then

            If lTempString.StartsWith("s") OrElse lTempString.StartsWith("w") Then
                lStationMultiplicator = -1
            End If

            lDecimalPosition = lTempString.IndexOf(".")
            lDegrees = Convert.ToInt16(lTempString.Substring(1, lDecimalPosition - 1))
            lTempString = lTempString.Substring(lDecimalPosition + 1)
            lTempString = lTempString.Substring(0, lTempString.Length - 1)
            lMinutes = MathematicalSupporter.ConvertToDecimal(lTempString, ",", ".")
            lCoordinate = (lDegrees + (lMinutes / 60)) * lStationMultiplicator

        Else

            lCoordinate = Convert.ToSingle(MathematicalSupporter.ConvertToDecimal(lTempString, ",", "."))

        End If

        Return lCoordinate

    End Function

    ''' <summary>
    ''' Parses degrees, minutes and seconds. Spaces are removed, the trailing character is dropped,
    ''' the sign comes from a leading s or w, and the rest is split at ° and '. Example: N12° 30'
    ''' 36.00" gives 12 + 30 / 60 + 36 / 3600 = 12.51. Without a letter, the text is converted as a
    ''' plain number.
    ''' </summary>
    Private Shared Function CoordinateFromDecimalMinutes(ByVal pString As String) As Single

        Dim lStationMultiplicator As Short = 1
        Dim lDegreeSplits As String() = Nothing
        Dim lMinuteSplits As String() = Nothing
        Dim lTempString As String = Nothing
        Dim lDegrees As Single = 0
        Dim lMinutes As Single = 0
        Dim lSeconds As Single = 0
        Dim lCoordinate As Single = 0

        lTempString = pString.ToLower.Trim.Replace(Space(1), String.Empty)

        If lTempString.Contains("s") OrElse lTempString.Contains("w") OrElse lTempString.Contains("n") OrElse lTempString.Contains("e") Then

            lTempString = lTempString.Substring(0, lTempString.Length - 1)

            If lTempString.StartsWith("s") OrElse lTempString.StartsWith("w") Then
                lStationMultiplicator = -1
            End If

            lTempString = lTempString.Substring(1)
            lDegreeSplits = lTempString.Split("°"c)
            ' The part after ° is split at the apostrophe into minutes and the seconds text.
            lMinuteSplits = lDegreeSplits(1).Split("'"c)
            lDegrees = Convert.ToInt16(lDegreeSplits(0))
            lMinutes = Convert.ToDecimal(lMinuteSplits(0)) / 60
            lSeconds = MathematicalSupporter.ConvertToDecimal(lMinuteSplits(1), """", ".""") / 3600
            lCoordinate = (lDegrees + lMinutes + lSeconds) * lStationMultiplicator

        Else

            lCoordinate = Convert.ToSingle(MathematicalSupporter.ConvertToDecimal(lTempString, """", "."""))

        End If

        Return lCoordinate

    End Function

#End Region

#End Region

End Class
End Namespace
