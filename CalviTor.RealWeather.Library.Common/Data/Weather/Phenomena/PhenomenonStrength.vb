Namespace Data.Weather.Phenomena

    ''' <summary>
    ''' Strength of turbulence, icing or precipitation: 0 none, 1 light, 2 moderate, 3 heavy, 4 extreme.
    ''' </summary>
    Public Enum PhenomenonStrength As Byte
        None = 0
        Light = 1
        Low = Light
        Moderate = 2
        Medium = Moderate
        Severe = 3
        Strong = Severe
        Extreme = 4
    End Enum

End Namespace
