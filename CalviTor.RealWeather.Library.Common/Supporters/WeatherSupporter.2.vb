' Converts a temperature or pressure known at one altitude to another altitude at fixed linear
' rates, and resolves wind into its headwind part.
Namespace Supporters
Public Class WeatherSupporter

    Public Shared Function GetIsaStandardTemperature(pAltitude As Integer, pTemperature As Integer, pTargetAltitude As Integer) As Integer
        If pTargetAltitude < 36089 Then
            If pTargetAltitude = pAltitude Then
                Return pTemperature
            End If

            If pAltitude >= 36089 AndAlso pTemperature < 36089 Then
                Return -56.6 + ((36089 - pTargetAltitude) / 1000 * 2)
            End If

            ' Temperature changes by 2 degrees per 1000 of altitude; from 15 at 0 to a target of
            ' 5000 gives 15 - 10 = 5.
            Return pTemperature + ((pAltitude - pTargetAltitude) / 1000 * 2)
        End If

        ' Any target at or above 36089 gets this constant, whatever the inputs.
        Return -56
    End Function

    Public Shared Function GetIsaStandardPressure(pAltitude As Integer, pPressure As Integer, pTargetAltitude As Integer) As Integer
        ' Each unit of altitude descended adds 0.034778125; a target 1000 lower adds about 34.8,
        ' rounded to the Integer result.
        Return pPressure + ((pAltitude - pTargetAltitude) * 0.034778125)
    End Function

    Public Shared Function GetIsaStandardTemperature(pTargetAltitude As Integer) As Integer
        Return GetIsaStandardTemperature(0, 15, pTargetAltitude)
    End Function

    ''' <summary>
    ''' A wind 60 degrees off the course adds cos 60, half its speed.
    ''' </summary>
    Public Shared Function GetHeadwindComponent(pCourse As Single, pWindDirection As Single, pWindSpeed As Short)
        Return Math.Cos(GeographicalSupporter.ToRadians(
            GeographicalSupporter.GetShortestCourseDifference(pCourse, pWindDirection))) * pWindSpeed
    End Function

End Class
End Namespace
