Namespace Ui.Controls.Mapping

    ''' <summary>
    ''' Specifies the mode of the weather map.
    ''' </summary>
    Public Enum WeatherMapMode
        ''' <summary>
        ''' Download station data and show stations on map.
        ''' </summary>
        Stations = 0
        ''' <summary>
        ''' Download the various satellite pictures and use them to 'draw' the world atmosphere.
        ''' </summary>
        Satellite = 1
    End Enum

End Namespace
