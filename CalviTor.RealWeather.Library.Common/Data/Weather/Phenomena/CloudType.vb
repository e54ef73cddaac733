Namespace Data.Weather.Phenomena

    ''' <summary>
    ''' The kind of a cloud layer, stored as its Byte value in the weather data.
    ''' </summary>
    Public Enum CloudType As Byte
        Cirrus = 0
        Cirrocumulus = 1
        Altocumulus = 2
        Altostratus = 3
        Stratus = 4
        SurfaceStratus = 5
        Stratocumulus = 6
        Cumulus = 7
        CumulusCongestus = 8
        CumulusTowering = 9
        CumulusPowerfulFormation = 10
        Cumulonimbus = 11
        Sky = 12
    End Enum

End Namespace
