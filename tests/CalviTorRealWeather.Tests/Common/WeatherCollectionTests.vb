Imports CalviTor.RealWeather.Library.Common.Data
Imports CalviTor.RealWeather.Library.Common.Data.Weather
Imports CalviTor.RealWeather.Library.Common.Data.Weather.Effects
Imports CalviTor.RealWeather.Library.Common.Data.Weather.Phenomena
Imports CalviTor.RealWeather.Library.Common.Environment

Namespace Common

    <Collection("CommonConfiguration")>
    Public Class WeatherCollectionTests

        Private ReadOnly _Folder As String = NewFolder()

        <Fact>
        Public Sub SavesLoadsAndFindsTheNearestSituation()
            Dim lCollection = NewCollection({"AAAA", 50.0F, 8.0F}, {"BBBB", 51.0F, 8.0F}, {"CCCC", 53.0F, 8.0F})
            Dim lForecast As New WeatherSituation(lCollection.GetStationByCode("BBBB"), 6) With {.Temperature = 21}
            lForecast.WindTemperatureLayers.Add(New WindTemperatureLayer With {.Altitude = 2000, .Temperature = 11})
            lCollection.Add(lForecast)
            lCollection.Situations(0)(1).TurbulenceEffect = New TurbulenceEffect With {.FromAltitude = 1000, .ToAltitude = 9000, .DirectionType = "degrees"}
            lCollection.Save(Path.Combine(_Folder, "collection.xml"))

            ' Callbacks that other tests registered (the program's export) write into the data folder.
            CommonConfiguration.WorkingPath = _Folder
            Directory.CreateDirectory(CommonConfiguration.DataPath)
            Dim lLoaded As WeatherCollection = Nothing
            WeatherCollection.RegisterCallback(Sub(pCollection) lLoaded = pCollection)
            Dim lCollection2 = WeatherCollection.Load(Path.Combine(_Folder, "collection.xml"))

            Assert.Same(lCollection2, lLoaded)
            Assert.Equal(lCollection.CollectionDate, lCollection2.CollectionDate)
            Assert.Equal(3, lCollection2.Situations.Count)
            Assert.Equal(21, lCollection2.Situations(6).Single().Temperature)
            Assert.Equal(Short.MinValue, lCollection2.Situations(6).Single().WindTemperatureLayers.Single().WindSpeed)
            Assert.Equal(9000, lCollection2.Situations(0)(1).TurbulenceEffect.ToAltitude)
            Assert.Equal(14, lCollection2.Situations(0)(2).WindTemperatureLayers.Count)

            Dim lDistance As Single = 0
            Assert.Equal("BBBB", lCollection2.GetNearestCurrentSituation(New Location(50.6F, 8.0F), lDistance).Station.Code)
            Assert.InRange(lDistance, 23.5F, 24.5F)
            Assert.Equal({"AAAA", "BBBB"}, lCollection2.GetNearestCurrentSituations(New Location(50.4F, 8.0F), 0, 60).Select(Function(q) q.Station.Code))
            Assert.Null(lCollection2.GetStationByCode("ZZZZ"))
        End Sub

        <Fact>
        Public Sub ExportsIntoTheDataFolder()
            CommonConfiguration.WorkingPath = _Folder
            NewCollection({"AAAA", 50.0F, 8.0F}).Export(New Object, True, True)

            Assert.Equal("AAAA", WeatherCollection.Load(Path.Combine(_Folder, "DataFiles", "WeatherExchange.xml")).Situations.Single().Station.Code)
            Assert.StartsWith("AAAA 150600Z", File.ReadAllText(Path.Combine(_Folder, "DataFiles", "ProAtcXWeather.txt")))
        End Sub

    End Class

End Namespace
