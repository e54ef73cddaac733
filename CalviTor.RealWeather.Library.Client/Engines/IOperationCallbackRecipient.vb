' Declares the notifications a recipient gets about connection failure, weather-data changes, the
' simulator closing or not responding, the initial weather set, and exceptions passed as messages.
Imports CalviTor.RealWeather.Library.Common.Data.Weather

Namespace Engines
    Public Interface IOperationCallbackRecipient

        ' Connection callbacks
        Sub NotifyConnectionFailed()
        Sub NotifyWeatherCollectionChanged(pCollection As WeatherCollection)
        Sub NotifyWeatherSetSituationsChanged(pSetSituations As Dictionary(Of String, FsWeatherEngine.SetSituationInfo))
        ''' <summary>
        ''' Pairs the nearest situation with a Single distance and a UTC date.
        ''' </summary>
        Sub NotifyNearestWeatherSituationChanged(pSituation As WeatherSituation, pDistance As Single, pUtcDate As DateTime)
        Sub NotifyFlightSimulatorClosed()
        Sub NotifyFlightSimulatorNotResponding()
        Sub NotifyInitialWeatherSetStarted()
        Sub NotifyInitialWeatherSetCompleted()

        ' Common callbacks
        Sub NotifyException(pMessage As String)
    End Interface
End Namespace
