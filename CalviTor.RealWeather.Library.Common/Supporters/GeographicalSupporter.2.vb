Imports System.Math

Namespace Supporters

''' <summary>
''' This class represents a collection of functions used to perform geographical calculations.
''' </summary>
Public Class GeographicalSupporter

#Region "Methods - Distance-calculation"

  Public Shared Function GetDistance(ByVal pLatitude1 As Single, ByVal pLongitude1 As Single, ByVal pLatitude2 As Single, ByVal pLongitude2 As Single) As Single
    Dim lC As Single = CSng(2 * Asin(Sqrt(Pow(Sin((ToRadians(pLatitude1) - ToRadians(pLatitude2)) / 2), 2) + Cos(ToRadians(pLatitude1)) * Cos(ToRadians(pLatitude2)) * Pow(Sin((-1 * ToRadians(pLongitude1) - -1 * ToRadians(pLongitude2)) / 2), 2))))
    Return CSng(3437.7467707849396 * lC)
  End Function


  Public Shared Function GetDistance(ByVal pLocation1 As Data.ILocation, ByVal pLocation2 As Data.ILocation) As Single
    Return GetDistance(pLocation1.Latitude, pLocation1.Longitude, pLocation2.Latitude, pLocation2.Longitude)
  End Function

  Public Shared Function GetMaxDegreeDifference(ByVal pLocation1 As Data.ILocation, ByVal pLocation2 As Data.ILocation) As Single
    Dim lLatDelta As Single = Abs(pLocation1.Latitude + 90 - (pLocation2.Latitude + 90))
    Dim lLongDelta As Single = Abs(pLocation1.Longitude + 180 - (pLocation2.Longitude + 180))

    If lLongDelta > 180 Then lLongDelta = 360 - lLongDelta

    If lLatDelta > lLongDelta Then Return lLatDelta Else Return lLongDelta
  End Function


  Public Shared Function GetNearestLocation(ByVal pLocation As Data.ILocation, _
                                             ByVal pLocations As IEnumerable(Of Data.ILocation), _
                                             Optional ByVal pReferenceCourse As Single = -1, _
                                             Optional ByVal pMaxCourseDifference As Single = -1, _
                                             Optional ByVal pMaxDegreeDifference As Single = -1, _
                                             Optional ByRef pDistance As Single = Nothing) As Data.ILocation

    Dim lDistance As Single = Single.MaxValue
    Dim lTempDistance As Single = 0
    Dim lCourse As Single = 0
    Dim lMinCourse1 As Single = 0
    Dim lMaxCourse1 As Single = 0
    Dim lReturnValue As Data.ILocation = Nothing

    If pReferenceCourse <> -1 Then
      lMinCourse1 = pReferenceCourse - pMaxCourseDifference
      If lMinCourse1 < 0 Then lMinCourse1 += 360
      lMaxCourse1 = pReferenceCourse + pMaxCourseDifference
      If lMaxCourse1 > 360 Then lMaxCourse1 -= 360
    End If

    For Each lTestLocation As Data.ILocation In pLocations
      If lTestLocation IsNot pLocation AndAlso _
         (pMaxDegreeDifference <= 0 OrElse GetMaxDegreeDifference(lTestLocation, pLocation) <= pMaxDegreeDifference) Then
        lTempDistance = GetDistance(pLocation, lTestLocation)

        If lTempDistance < lDistance Then
          lCourse = GetCourse(pLocation, lTestLocation)

          If pReferenceCourse = -1 Then
            lDistance = lTempDistance
            lReturnValue = lTestLocation
          ElseIf (lMinCourse1 < lMaxCourse1 AndAlso lCourse > lMinCourse1 AndAlso lCourse <= lMaxCourse1) OrElse _
                 (lMinCourse1 > lMaxCourse1 AndAlso (lCourse > lMinCourse1 OrElse lCourse <= lMaxCourse1)) Then
            lDistance = lTempDistance
            lReturnValue = lTestLocation
          End If
        End If
      End If
    Next

    pDistance = lDistance
    If lReturnValue Is Nothing AndAlso pMaxDegreeDifference > 0 Then
      lReturnValue = GetNearestLocation(pLocation, pLocations, pReferenceCourse, pMaxCourseDifference, -1, pDistance)
    End If

    Return lReturnValue
  End Function

#End Region

#Region "Methods - Course-calculation"

  Public Shared Function GetCourse(ByVal pLatitude1 As Single, ByVal pLongitude1 As Single, ByVal pLatitude2 As Single, ByVal pLongitude2 As Single) As Single
    Dim lReturnValue As Single = CSng(Atan2(Sin(-1 * ToRadians(pLongitude1) - -1 * ToRadians(pLongitude2)) * Cos(ToRadians(pLatitude2)), _
                                      Cos(ToRadians(pLatitude1)) * Sin(ToRadians(pLatitude2)) - Sin(ToRadians(pLatitude1)) * Cos(ToRadians(pLatitude2)) * Cos(-1 * ToRadians(pLongitude1) - -1 * ToRadians(pLongitude2))) Mod (2 * PI))
    lReturnValue = GetDegree(lReturnValue)
    If lReturnValue < 0 Then lReturnValue += 360

    Return lReturnValue
  End Function


  Public Shared Function GetCourse(ByVal pLocation1 As Data.ILocation, ByVal pLocation2 As Data.ILocation) As Single
    Return GetCourse(pLocation1.Latitude, pLocation1.Longitude, pLocation2.Latitude, pLocation2.Longitude)
  End Function

#End Region

#Region "Methods - Point-calculation"

  Friend Shared Function ToRadians(ByVal pNumber As Single) As Single
    Return CSng(PI / 180 * pNumber)
  End Function


  Public Shared Function GetDegree(ByVal pRadian As Single) As Single
    Return CSng(180 / PI * pRadian)
  End Function


  Public Shared Function GetPointAt(ByVal pLatitude As Single, ByVal pLongitude As Single, ByVal pCourse As Single, ByVal pDistance As Single) As Data.Location
    Dim lLatitude As Single = ToRadians(pLatitude)
    Dim lLongitude As Single = ToRadians(pLongitude)
    Dim lDistance As Single = 0
    Dim lLongitudeRadian As Single = 0
    Dim lDistanceMin As Single = ToRadians(pDistance) / 60
    Dim lCourse As Single = ToRadians(pCourse)
    Dim lNewLatitude As Single = 0
    Dim lNewLongitude As Single = 0
    Dim lAnotherLongitude As Single = 0
    lDistance = CSng(Asin(Sin(lLatitude) * Cos(lDistanceMin) + Cos(lLatitude) * Sin(lDistanceMin) * Cos(lCourse)))
    lAnotherLongitude = CSng(Atan2(Sin(lCourse) * Sin(lDistanceMin) * Cos(lLatitude), Cos(lDistanceMin) - Sin(lLatitude) * Sin(lDistance)))
    lLongitudeRadian = CSng(-1 * lLongitude - lAnotherLongitude + PI - PI)

    lNewLatitude = GetDegree(lDistance)
    lNewLongitude = GetDegree(-1 * lLongitudeRadian)
    If lNewLongitude > 180 Then lNewLongitude -= 360
    If lNewLongitude < -180 Then lNewLongitude += 360

    Return New Data.Location(lNewLatitude, lNewLongitude)
  End Function


  Public Shared Function GetPointAt(ByVal pLocation As Data.ILocation, ByVal pCourse As Single, ByVal pDistance As Single) As Data.Location
    Return GetPointAt(pLocation.Latitude, pLocation.Longitude, pCourse, pDistance)
  End Function

#End Region

#Region "Methods - Course-direction-calculation"

  Public Shared Function GetCourseDifference(ByVal pFromCourse As Single, ByVal pToCourse As Single) As Single
    If pToCourse >= pFromCourse Then
      Return pToCourse - pFromCourse
    Else
      Return 360 - pFromCourse + pToCourse
    End If
  End Function


  Public Shared Function GetShortestCourseDifference(ByVal pCourse1 As Single, ByVal pCourse2 As Single) As Single
    Dim lReturnValue As Single = Abs(pCourse2 - pCourse1)

    If lReturnValue > 180 Then
      Return 360 - lReturnValue
    Else
      Return lReturnValue
    End If
  End Function


  Public Shared Function GetCourseChangeFactor(ByVal pFromCourse As Single, ByVal pToCourse As Single) As Short
    If pFromCourse = pToCourse Then
      Return 0
    ElseIf pFromCourse < pToCourse Then
      If pToCourse - pFromCourse > 180 Then
        Return -1
      Else
        Return 1
      End If
    Else
      If pFromCourse - pToCourse > 180 Then
        Return 1
      Else
        Return -1
      End If
    End If
  End Function


  Public Shared Function GetCourse(ByVal pCourse As Single) As Single
    If pCourse > 360 Then pCourse -= 360

    If pCourse < 0 Then pCourse += 360

    Return pCourse
  End Function

#End Region

#Region "Methods - Movement-calculations"

  Public Shared Function ExceedsMovementArea(ByVal pFromCourse As Integer, ByVal pToCourse As Integer, ByVal pNewCourse As Integer, ByVal pMovement As Integer) As Boolean
    If pToCourse = pNewCourse Then Return False

    If pMovement > 0 Then
      If pToCourse < pFromCourse Then
        If pNewCourse < pFromCourse AndAlso pNewCourse > pToCourse Then Return True Else Return False
      Else
        If pNewCourse < pFromCourse OrElse pNewCourse > pToCourse Then Return True Else Return False
      End If
    Else
      If pToCourse < pFromCourse Then
        If pNewCourse < pToCourse Or pNewCourse > pFromCourse Then Return True Else Return False
      Else
        If pNewCourse < pToCourse AndAlso pNewCourse > pFromCourse Then Return True Else Return False
      End If
    End If
  End Function

#End Region

#Region "Constants"

  Public Const FeetByMeters As Decimal = 3.2808399D

#End Region

End Class

End Namespace
