Imports CalviTor.RealWeather.Library.Common.Data.Weather
Imports CalviTor.RealWeather.Library.Common.Data.Weather.Phenomena

Namespace Common

    ''' <summary>
    ''' Small weather collections and a scratch folder for the Common library tests.
    ''' </summary>
    Friend Module CommonTestData

        ''' <summary>
        ''' A fresh folder in the temp path, with the DataFiles and Logs subfolders the configuration reads.
        ''' </summary>
        Friend Function NewFolder() As String
            Dim lFolder As String = Path.Combine(Path.GetTempPath(), "crw-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(Path.Combine(lFolder, "DataFiles"))
            Directory.CreateDirectory(Path.Combine(lFolder, "Logs"))
            Return lFolder
        End Function

        ''' <summary>
        ''' One current situation per (code, latitude, longitude), each with 14 wind layers from 1000 to
        ''' 14000 ft: wind 270° at 10 kt (or the fourth value) plus 2 kt per 1000 ft, 15 °C less 2 °C per 1000 ft.
        ''' </summary>
        Friend Function NewCollection(ParamArray pStations As Object()()) As WeatherCollection
            Dim lCollection As New WeatherCollection With {.CollectionDate = New Date(2026, 12, 15, 6, 0, 0, DateTimeKind.Utc)}
            For Each lData As Object() In pStations
                Dim lSpeed As Integer = If(lData.Length > 3, CInt(lData(3)), 10)
                Dim lSituation As New WeatherSituation(New WeatherStation With {.Code = CStr(lData(0)), .Name = CStr(lData(0)), .Latitude = CSng(lData(1)), .Longitude = CSng(lData(2))}, 0) With {
                    .WindDirection = 270, .WindSpeed = 10, .Visibility = 9999, .Temperature = 15, .DewPoint = 10, .Pressure = 1013}
                lSituation.CloudLayers.Add(New CloudLayer(CloudType.Cumulus, CloudCoverage.Broken, 3000))
                For lAltitude As Integer = 1000 To 14000 Step 1000
                    lSituation.WindTemperatureLayers.Add(New WindTemperatureLayer(lAltitude, CShort(15 - lAltitude \ 500), 270, CByte(lSpeed + lAltitude \ 500), PhenomenonStrength.None))
                Next
                lCollection.Add(lSituation)
            Next
            Return lCollection
        End Function

    End Module

End Namespace
