Imports CalviTor.RealWeather.Library.Common.Data.Planning
Imports CalviTor.RealWeather.Library.Common.Data.Planning.Profiles
Imports CalviTor.RealWeather.Library.Common.Data.Weather

''' <summary>
''' Loads the weather collection and the flight plan shipped beside the program, applies the profile
''' at the cruise altitude and prints the flight plan and its weather report.
''' Arguments (all optional): collection file, flight plan file, profile file, cruise altitude in ft.
''' </summary>
Module Program

    Function Main(ByVal pArguments As String()) As Integer
        Dim lFolder As String = AppDomain.CurrentDomain.BaseDirectory
        Dim lArgument = Function(pIndex As Integer, pDefault As String) If(pArguments.Length > pIndex, pArguments(pIndex), pDefault)
        Dim lCollection As WeatherCollection = WeatherCollection.Load(lArgument(0, IO.Path.Combine(lFolder, "collection.xml")))
        Dim lFlightPlan As FlightPlan = FlightPlan.Load(lArgument(1, IO.Path.Combine(lFolder, "flightplan.txt")), lCollection)

        If lFlightPlan Is Nothing Then
            Console.Error.WriteLine("The flight plan file has no known format.")
            Return 1
        End If
        lFlightPlan.CruiseAltitude = CInt(lArgument(3, "18000"))
        If Not lFlightPlan.ApplyProfile(New Profile(lArgument(2, IO.Path.Combine(lFolder, "profile.xml")))) Then
            Console.Error.WriteLine("The profile does not fit the route at this cruise altitude.")
            Return 2
        End If

        Console.WriteLine(lFlightPlan.CreateFlightPlan())
        Console.WriteLine(lFlightPlan.CreateWeatherReport())
        Return 0
    End Function

End Module
