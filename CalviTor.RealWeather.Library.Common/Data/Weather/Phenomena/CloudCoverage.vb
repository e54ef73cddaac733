Namespace Data.Weather.Phenomena

    ''' <summary>
    ''' The coarse coverage of a cloud layer. The numeric order is the order of coverage
    ''' (WeatherSituation.GetMaximumCloudCoverage), with Unknown lowest.
    ''' </summary>
    Public Enum CloudCoverage As Byte
        Unknown = 0
        Clear = 1
        None = Clear
        Few = 2
        Scattered = 3
        Broken = 4
        Overcast = 5
    End Enum

End Namespace
