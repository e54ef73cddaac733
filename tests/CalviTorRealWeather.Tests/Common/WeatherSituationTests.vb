Imports CalviTor.RealWeather.Library.Common.Data.Weather
Imports CalviTor.RealWeather.Library.Common.Data.Weather.Effects
Imports CalviTor.RealWeather.Library.Common.Ui.Controls.Panels

Namespace Common

    Public Class WeatherSituationTests

        Private ReadOnly _Situation As WeatherSituation = NewCollection({"LSZB", 46.91F, 7.5F}).Situations(0)(0)
        Private ReadOnly _Date As New Date(2026, 12, 15, 6, 0, 0)

        <Fact>
        Public Sub ReportsInMetarForm()
            _Situation.WindHasGusts = True
            _Situation.WindGustSpeed = 25
            Assert.Equal("LSZB 150600Z 27010G25KT 9999 BKN030 15/10 Q1013", _Situation.HighAltitudeWeatherTitle(_Date, False, False, False))
            _Situation.CloudLayers.Clear()
            Assert.Equal("LSZB 150600Z 27010G25KT 9999 SKC 15/10 Q1013", _Situation.HighAltitudeWeatherTitle(_Date, False, False, False))
        End Sub

        <Fact>
        Public Sub TurbulenceWithOneDirectionKeepsIt()
            Dim lEffect As New TurbulenceEffect With {.DirectionType = "from/to", .DirectionFrom = 90, .DirectionTo = 90}
            Assert.Equal(90, lEffect.GetDirection(270))
        End Sub

        <Fact>
        Public Sub InterpolatesWindAndKeepsTheSurfaceWindBelowTheStation()
            Assert.Equal(13, CInt(_Situation.GetWind(1500).Speed))
            _Situation.Station.Elevation = 500
            Assert.Equal(10, CInt(_Situation.GetWind(200).Speed))
            Assert.Equal(270, CInt(_Situation.GetWind(200).Direction))
        End Sub

        <Fact>
        Public Sub NumbersVirtualStations()
            Assert.Equal("Z12A", WeatherStation.GetNextVirtualCode("Z129"))
            Assert.Equal("Z13A", WeatherStation.GetNextVirtualCode("Z12Z"))
            Assert.Equal("Z1AA", WeatherStation.GetNextVirtualCode("Z19Z"))
        End Sub

        <Fact>
        Public Sub ShowsTheSituationInThePanel()
            Using lPanel As New WeatherSituationPanel()
                lPanel.Display(_Situation, 12, _Date, True, True)

                Assert.StartsWith("LSZB", lPanel.Controls.Find("lblTitle", True).Single().Text)
                Assert.Contains("1000", lPanel.Controls.Find("lblLayer0", True).Single().Text)
                Assert.Contains("14000", lPanel.Controls.Find("lblLayer13", True).Single().Text)
                Assert.NotNull(DirectCast(lPanel.Controls.Find("picPressure", True).Single(), System.Windows.Forms.PictureBox).Image)
            End Using
        End Sub

    End Class

End Namespace
