Namespace Supporters


    Public Class WeatherSupporter

        ''' <summary>
        ''' Above the limit of 36089 the result is fixed. Otherwise the temperature changes by 2
        ''' degrees for every 1000 units of altitude difference. For example, (0, 15, 5000) gives 15
        ''' - 10 = 5. The result is rounded to an Integer.
        ''' </summary>
        Public Shared Function GetIsaStandardTemperature(ByVal pAltitude As Integer, ByVal pTemperature As Integer, ByVal pTargetAltitude As Integer) As Integer
            Dim result As Integer
            Select Case pTargetAltitude
                Case Is >= 36089
                    result = -56
                Case pAltitude
                    result = pTemperature
                Case Else
                    If pAltitude >= 36089 AndAlso pTemperature < 36089 Then
                        result = -56.6 + ((36089 - pTargetAltitude) / 1000) * 2
                    Else
                        result = pTemperature + ((pAltitude - pTargetAltitude) / 1000) * 2
                    End If
            End Select
            Return result
        End Function

        Public Shared Function GetIsaStandardPressure(ByVal pAltitude As Integer, ByVal pPressure As Integer, ByVal pTargetAltitude As Integer) As Integer
            ' The pressure changes in a straight line with the altitude difference. For example,
            ' (0, 1013, 1000) gives 1013 - 34.78, which rounds to 978.
            Return pPressure + ((pAltitude - pTargetAltitude) * 0.034778125)
        End Function

        Public Shared Function GetIsaStandardTemperature(ByVal pTargetAltitude As Integer) As Integer
            Return GetIsaStandardTemperature(0, 15, pTargetAltitude)
        End Function

        ''' <summary>
        ''' This is the wind speed times the cosine of the course difference, so a 60-degree
        ''' difference with speed 20 gives 10. A difference above 90 degrees gives a negative value.
        ''' No return type is declared, so the function returns Object.
        ''' </summary>
        Public Shared Function GetHeadwindComponent(ByVal pCourse As Single, ByVal pWindDirection As Single, ByVal pWindSpeed As Int16)
            Return (Math.Cos(GeographicalSupporter.ToRadians(GeographicalSupporter.GetShortestCourseDifference(pCourse, pWindDirection))) * pWindSpeed)
        End Function

    End Class

End Namespace
