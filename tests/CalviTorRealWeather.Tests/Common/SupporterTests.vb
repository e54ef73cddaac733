Imports System.Reflection
Imports CalviTor.RealWeather.Library.Common.Data
Imports CalviTor.RealWeather.Library.Common.Data.Geographical
Imports CalviTor.RealWeather.Library.Common.Supporters

Namespace Common

    Public Class SupporterTests

        <Fact>
        Public Sub Geography()
            Dim lOrigin As New Location(0, 0)
            Dim lNorth As New Location(1, 0)
            Dim lEast As New Location(0, 1)

            Assert.InRange(GeographicalSupporter.GetDistance(lOrigin, lNorth), 59.5F, 60.5F)
            Assert.InRange(GeographicalSupporter.GetCourse(lOrigin, lEast), 89.5F, 90.5F)
            Assert.Same(lEast, GeographicalSupporter.GetNearestLocation(New Location(0.2F, 0.9F), {lOrigin, lNorth, lEast}))
            Assert.Equal(160.0F, GeographicalSupporter.GetMaxDegreeDifference(New Location(80, 0), New Location(-80, 0)))
            Assert.InRange(GeographicalSupporter.GetPointAt(lOrigin, 90, 60).Longitude, 0.99F, 1.01F)
            ' Crossing the date line westwards comes back as an eastern longitude.
            Assert.InRange(GeographicalSupporter.GetPointAt(New Location(0, -179.5F), 270, 60).Longitude, 179.49F, 179.51F)

            Dim lPolygon = Polygon.From("0;0:0;2000000:2000000;2000000:2000000;0")
            Assert.True(lPolygon.Contains(New Location(1, 1)))
            Assert.False(lPolygon.Contains(New Location(3, 1)))
            Assert.Equal("0;0:0;2000000:2000000;2000000:2000000;0:0;0", lPolygon.ToString())
        End Sub

        <Fact>
        Public Sub WeatherMaths()
            Assert.Equal(5, WeatherSupporter.GetIsaStandardTemperature(5000))
            Assert.Equal(-56, WeatherSupporter.GetIsaStandardTemperature(40000))
            Assert.Equal(978, WeatherSupporter.GetIsaStandardPressure(0, 1013, 1000))
            Assert.InRange(CDbl(WeatherSupporter.GetHeadwindComponent(90, 120, 20)), 17.2, 17.4)
            Assert.Equal(1234.5D, MathematicalSupporter.ConvertToDecimal("1.234,5", ",", "."))
            Assert.Equal(3.0F, MathematicalSupporter.GetAverage(2, 4))
        End Sub

        <Fact>
        Public Sub PacksForTheWebService()
            Assert.Equal("LSZH" & Chr(244) & "2026", TextSupporter.Decrypt(PackingSupporter.Pack("LSZH", "2026")))

            Dim lPack = GetType(PackingSupporter).GetMethod("PackToBytes_Boolean", BindingFlags.NonPublic Or BindingFlags.Static)
            Dim lUnpack = GetType(PackingSupporter).GetMethod("UnpackToType_Boolean", BindingFlags.NonPublic Or BindingFlags.Static)
            Assert.True(CBool(lUnpack.Invoke(Nothing, {lPack.Invoke(Nothing, {True})})))
            Assert.False(CBool(lUnpack.Invoke(Nothing, {lPack.Invoke(Nothing, {False})})))
        End Sub

    End Class

End Namespace
