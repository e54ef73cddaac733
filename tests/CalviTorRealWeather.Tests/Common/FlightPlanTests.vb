Imports CalviTor.RealWeather.Library.Common.Data.Planning
Imports CalviTor.RealWeather.Library.Common.Data.Planning.Profiles

Namespace Common

    Public Class FlightPlanTests

        Private ReadOnly _Folder As String = NewFolder()

        ''' <summary>
        ''' Writes a plan in the fixed-column format: line 3 the count, then per waypoint its name and,
        ''' three lines below, "  N lat E lon altitude"; the first record takes 14 lines, the others 8.
        ''' </summary>
        Private Function WritePlan(ParamArray pWaypoints As String()) As String
            Dim lLines As New List(Of String) From {"PLAN", "-", pWaypoints.Length.ToString(), "-"}
            For lIndex As Integer = 0 To pWaypoints.Length - 1
                Dim lParts As String() = pWaypoints(lIndex).Split(" "c)
                lLines.AddRange({lParts(0), "-", "-", "  " & String.Join(" ", lParts, 1, 5)})
                lLines.AddRange(Enumerable.Repeat("-", If(lIndex = 0, 10, 4)))
            Next
            File.WriteAllLines(Path.Combine(_Folder, "plan.txt"), lLines)
            Return Path.Combine(_Folder, "plan.txt")
        End Function

        Private Function WriteProfile() As Profile
            File.WriteAllText(Path.Combine(_Folder, "profile.xml"),
                "<profile><ascent><e altitude='45000' tas='150' vs='1500'/></ascent><descent><e altitude='45000' tas='200'/></descent>" &
                "<return><e altitude='45000' tas='180' vs='-1500'/></return></profile>")
            Return New Profile(Path.Combine(_Folder, "profile.xml"))
        End Function

        <Fact>
        Public Sub LoadApplyProfileReportAndWindExport()
            Dim lCollection = NewCollection({"LSZH", 47.46F, 8.55F}, {"LSZB", 46.91F, 7.5F}, {"LSGG", 46.24F, 6.11F})
            Dim lPlan = FlightPlan.Load(WritePlan("LSZH N 47.4647 E 8.5492 1400", "LSZB N 46.9141 E 7.4971 0", "LSGG N 46.2381 E 6.1090 1350"), lCollection)

            Assert.Equal({"LSZH", "LSZB", "LSGG"}, lPlan.Waypoints.Select(Function(q) q.Name))
            Assert.Equal(47.4647F, lPlan.Waypoints(0).Latitude, 4)
            lPlan.CruiseAltitude = 9000
            Assert.True(lPlan.ApplyProfile(WriteProfile()))
            Assert.Contains(lPlan.Waypoints, Function(q) q.Name = "TOC")
            Assert.Contains("09000", lPlan.CreateFlightPlan())
            Assert.Contains("LSZB 150600Z 27010KT 9999 BKN030 15/10 Q1013", lPlan.CreateWeatherReport())

            lPlan.ExportPmdg777FmcWindData(Path.Combine(_Folder, "wind.txt"))
            Assert.StartsWith("LSZH", File.ReadAllText(Path.Combine(_Folder, "wind.txt")))
        End Sub

        <Fact>
        Public Sub LegsAreSampledFromTheirOwnStart()
            ' The leg runs east from A to B; the station F with strong wind lies beyond B.
            Dim lCollection = NewCollection({"A", 0F, 0F, 10}, {"F", 0F, 2.2F, 80})
            Dim lPlan = FlightPlan.Load(WritePlan("A N 0.0 E 0.0 0", "B N 0.0 E 1.0 0"), lCollection)

            lPlan.CruiseAltitude = 4000
            Assert.True(lPlan.ApplyProfile(WriteProfile()))
            Assert.InRange(lPlan.TotalAverageWindSpeed, 10, 20)
        End Sub

        <Fact>
        Public Sub RejectsUnknownFilesAndCruiseBelowTheEndpoints()
            Dim lCollection = NewCollection({"A", 0F, 0F})
            File.WriteAllText(Path.Combine(_Folder, "none.txt"), "no plan")
            Assert.Null(FlightPlan.Load(Path.Combine(_Folder, "none.txt"), lCollection))

            Dim lPlan = FlightPlan.Load(WritePlan("A N 0.0 E 0.0 3000", "B N 0.0 E 1.0 0"), lCollection)
            lPlan.CruiseAltitude = 2000
            Assert.False(lPlan.ApplyProfile(WriteProfile()))
            Assert.False(lPlan.IsCalculated)
        End Sub

    End Class

End Namespace
