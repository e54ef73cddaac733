Namespace Data.Weather.Phenomena

    ''' <summary>
    ''' Kind of precipitation: 0 none, 1 rain, 2 snow.
    ''' </summary>
    Public Enum PrecipitationType As Byte
        None = 0
        Rain = 1
        Snow = 2
    End Enum

End Namespace
