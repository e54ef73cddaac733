Imports CalviTor.RealWeather.Library.Common.Data

Namespace Supporters
Public Class GeographicalSupporter
  ''' <summary>
  ''' Feet per meter.
  ''' </summary>
  Public Const FeetByMeters As Decimal = 3.2808399D

#Region "Methods"

#Region "GetDistance"
  ''' <summary>
  ''' Gets the distance between 2 points in nautical miles.
  ''' </summary>
  Public Shared Function GetDistance(pLatitude1 As Single, pLongitude1 As Single, pLatitude2 As Single, pLongitude2 As Single) As Single
    Dim a As Single = 2 * Math.Asin(Math.Sqrt( _
                  Math.Pow(Math.Sin((GetRadian(pLatitude1) - GetRadian(pLatitude2)) / 2), 2) + _
                  Math.Cos(GetRadian(pLatitude1)) * Math.Cos(GetRadian(pLatitude2)) * _
                  Math.Pow(Math.Sin(((-1 * GetRadian(pLongitude1)) - (-1 * GetRadian(pLongitude2))) / 2), 2)))
    Return CSng(60 * 180 / Math.PI * a) 'One degree is 60 nautic miles
  End Function

  ''' <summary>
  ''' Gets the distance between 2 locations.
  ''' </summary>
  Public Shared Function GetDistance(pLocation1 As ILocation, pLocation2 As ILocation) As Single
    Return GetDistance(pLocation1.Latitude, pLocation1.Longitude, pLocation2.Latitude, pLocation2.Longitude)
  End Function

  ''' <summary>
  ''' Gets the maximum degree difference between 2 locations.
  ''' </summary>
  Public Shared Function GetMaxDegreeDifference(pLocation1 As ILocation, pLocation2 As ILocation) As Single
    Dim degreeLatitude As Single = Math.Abs((pLocation1.Latitude + 90) - (pLocation2.Latitude + 90))
    Dim degreeLongitude As Single = Math.Abs((pLocation1.Longitude + 180) - (pLocation2.Longitude + 180))
    If degreeLongitude > 180 Then degreeLongitude = 360 - degreeLongitude
    Dim degree As Single
    If degreeLatitude > degreeLongitude Then
      degree = degreeLatitude
    Else
      degree = degreeLongitude
    End If
    Return degree
  End Function
#End Region

#Region "GetNearestLocation"
  ''' <summary>
  ''' Gets the location nearest to the one specified inside an enumeration.
  ''' </summary>
  Public Shared Function GetNearestLocation(pLocation As ILocation, pLocations As IEnumerable(Of ILocation), Optional pReferenceCourse As Single = -1, Optional pMaxCourseDifference As Single = -1, Optional pMaxDegreeDifference As Single = -1, Optional ByRef pDistance As Single = Nothing) As ILocation
    Dim shortestDistance As Single = Single.MaxValue
    Dim minCourse As Single = 0
    Dim maxCourse As Single = 0
    Dim result As ILocation = Nothing

    If pReferenceCourse <> -1 Then
      minCourse = pReferenceCourse - pMaxCourseDifference
      If minCourse < 0 Then minCourse += 360
      maxCourse = pReferenceCourse + pMaxCourseDifference
      If maxCourse > 360 Then maxCourse -= 360
    End If

    For Each Location As ILocation In pLocations
      If Location Is pLocation Then
        'skip
      Else
        If pMaxDegreeDifference > 0 Then
          If GetMaxDegreeDifference(Location, pLocation) > pMaxDegreeDifference Then
            Continue For
          End If
        End If
        Dim distance As Single = GetDistance(pLocation, Location)
        If distance < shortestDistance Then
          Dim course As Single = GetCourse(pLocation, Location)
          If pReferenceCourse = -1 Then 'Not necessary
            shortestDistance = distance
            result = Location
          Else 'Necessary
            If (minCourse < maxCourse AndAlso course > minCourse AndAlso course <= maxCourse) OrElse (minCourse > maxCourse AndAlso (course > minCourse OrElse course <= maxCourse)) Then
              shortestDistance = distance
              result = Location
            End If
          End If
        End If
      End If
    Next

    pDistance = shortestDistance

    If result Is Nothing AndAlso pMaxDegreeDifference > 0 Then
      result = GetNearestLocation(pLocation, pLocations, pReferenceCourse, pMaxCourseDifference, -1, pDistance)
    End If
    Return result
  End Function
#End Region

#Region "GetCourse"
  ''' <summary>
  ''' Gets the course between 2 points in degree.
  ''' </summary>
  Public Shared Function GetCourse(pLatitude1 As Single, pLongitude1 As Single, pLatitude2 As Single, pLongitude2 As Single) As Single
    Dim c As Single = (Math.Atan2(Math.Sin(-1 * GetRadian(pLongitude1) - -1 * GetRadian(pLongitude2)) * Math.Cos(GetRadian(pLatitude2)), Math.Cos(GetRadian(pLatitude1)) * Math.Sin(GetRadian(pLatitude2)) - Math.Sin(GetRadian(pLatitude1)) * Math.Cos(GetRadian(pLatitude2)) * Math.Cos(-1 * GetRadian(pLongitude1) - -1 * GetRadian(pLongitude2))) Mod (2 * Math.PI))
    c = GetDegree(c)
    If c < 0 Then c += 360
    Return c
  End Function

  ''' <summary>
  ''' Gets the course between 2 locations in degree.
  ''' </summary>
  Public Shared Function GetCourse(pLocation1 As ILocation, pLocation2 As ILocation) As Single
    Return GetCourse(pLocation1.Latitude, pLocation1.Longitude, pLocation2.Latitude, pLocation2.Longitude)
  End Function

  ''' <summary>
  ''' Converts a coordinate degree to radian.
  ''' </summary>
  Friend Shared Function GetRadian(coordinate As Single) As Single
    Return CSng(Math.PI / 180 * coordinate)
  End Function
#End Region

  ''' <summary>
  ''' Converts radians to degrees.
  ''' </summary>
  Public Shared Function GetDegree(pRadian As Single) As Single
    Return CSng(180 / Math.PI * pRadian)
  End Function

#Region "GetPointAt"
  ''' <summary>
  ''' Gets the coordinates of a point at the given course and distance from the given location.
  ''' </summary>
  Public Shared Function GetPointAt(pLatitude As Single, pLongitude As Single, pCourse As Single, pDistance As Single) As Location
    Dim latitude As Single = GetRadian(pLatitude)
    Dim longitude As Single = GetRadian(pLongitude)
    Dim d, l, b As Single
    d = 0
    l = (GetRadian(pDistance) / 60)
    b = GetRadian(pCourse)
    Dim newLat, newLong, testint As Single
    newLat = 0
    newLong = 0
    testint = 0
    newLat = Math.Asin(Math.Sin(latitude) * Math.Cos(l) + Math.Cos(latitude) * Math.Sin(l) * Math.Cos(b))
    testint = Math.Atan2(Math.Sin(b) * Math.Sin(l) * Math.Cos(latitude), Math.Cos(l) - Math.Sin(latitude) * Math.Sin(newLat))
    d = ((-1 * longitude) - testint + Math.PI) - Math.PI
    newLat = GetDegree(newLat)
    newLong = GetDegree(-1 * d)
    If newLong > 180 Then newLong -= 360
    If newLong < -180 Then newLong += 360
    Return New Location(newLat, newLong)
  End Function

  ''' <summary>
  ''' Gets the coordinates of a point at the given course and distance from the given location.
  ''' </summary>
  Public Shared Function GetPointAt(pLocation As ILocation, pCourse As Single, pDistance As Single) As Location
    Return GetPointAt(pLocation.Latitude, pLocation.Longitude, pCourse, pDistance)
  End Function
#End Region

#Region "Course differences"
  ''' <summary>
  ''' Gets the degree difference between 2 courses in degrees.
  ''' </summary>
  Public Shared Function GetCourseDifference(pFromCourse As Single, pToCourse As Single) As Single
    Dim difference As Single
    If pToCourse >= pFromCourse Then
      difference = pToCourse - pFromCourse
    Else
      difference = 360 - pFromCourse + pToCourse
    End If
    Return difference
  End Function

  ''' <summary>
  ''' Gets the (absolute) shortest difference between two courses in degrees.
  ''' </summary>
  Public Shared Function GetShortestCourseDifference(pCourse1 As Single, pCourse2 As Single) As Single
    Dim difference As Single = Math.Abs(pCourse2 - pCourse1)
    If difference > 180 Then
      difference = 360 - difference
    End If
    Return difference
  End Function

  ''' <summary>
  ''' Gets a course change factor. 1: right turn, -1: left turn, 0: no turn
  ''' </summary>
  Public Shared Function GetCourseChangeFactor(pFromCourse As Single, pToCourse As Single) As Int16
    Dim factor As Int16 = 0
    If pFromCourse <> pToCourse Then
      If pFromCourse < pToCourse Then
        If pToCourse - pFromCourse > 180 Then
          factor = -1
        Else
          factor = 1
        End If
      ElseIf pFromCourse - pToCourse > 180 Then
        factor = 1
      Else
        factor = -1
      End If
    End If
    Return factor
  End Function

  ''' <summary>
  ''' Converts any given course to a degree between 0 and 359.
  ''' </summary>
  Public Shared Function GetCourse(pCourse As Single) As Single
    If pCourse > 360 Then
      pCourse -= 360
    End If
    If pCourse < 0 Then
      pCourse += 360
    End If
    Return pCourse
  End Function
#End Region
#End Region

  ''' <summary>
  ''' Checks whether the given course is not inside the movement area.
  ''' </summary>
  Public Shared Function ExceedsMovementArea(pFromCourse As Integer, pToCourse As Integer, pNewCourse As Integer, pMovement As Integer) As Boolean
    If pToCourse = pNewCourse Then
      Return False
    End If
    If pMovement > 0 Then
      If pToCourse >= pFromCourse Then
        If pNewCourse < pFromCourse OrElse pNewCourse > pToCourse Then
          Return True
        Else
          Return False
        End If
      ElseIf pNewCourse < pFromCourse AndAlso pNewCourse > pToCourse Then
        Return True
      Else
        Return False
      End If
    ElseIf pToCourse < pFromCourse Then
      If pNewCourse < pToCourse Or pNewCourse > pFromCourse Then
        Return True
      Else
        Return False
      End If
    ElseIf pNewCourse < pToCourse Then
      If pNewCourse > pFromCourse Then
        Return True
      Else
        Return False
      End If
    Else
      Return False
    End If
  End Function

End Class
End Namespace
