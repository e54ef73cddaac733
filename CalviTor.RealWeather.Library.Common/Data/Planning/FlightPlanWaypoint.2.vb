Imports CalviTor.RealWeather.Library.Common.Data.Aviation
Imports CalviTor.RealWeather.Library.Common.Data.Weather

Namespace Data.Planning
''' <summary>
''' One route point with its position, altitude, leg data, and the wind, temperature and turbulence
''' at that point.
''' </summary>
Public Class FlightPlanWaypoint
    Implements ILocation

#Region " Properties "
    ''' <summary>
    ''' Name of the waypoint (e.g. airport ICAO, reporting point name, VOR or seastate identifier)
    ''' </summary>
    Public Property Name As String = ""

    ''' <summary>
    ''' Full name of the waypoint, including ATC-relevant details of the waypoint (e.g. top descent)
    ''' </summary>
    Public ReadOnly Property FullName As String
        Get
            ' The flag takes precedence over the marks. A flagged point shows "Start/Landing" only
            ' when both marks are set, and otherwise its bare name. It never gets a Top or Bottom
            ' suffix.
            If IsFlagged Then
                If IsMarkedPrimary AndAlso IsMarkedSecondary Then
                    Return "Start/Landing"
                Else
                    Return Name
                End If
            ElseIf IsMarkedPrimary AndAlso IsMarkedSecondary Then
                ' Both marks without the flag use a looked-up suffix instead of a fixed one.
                Return Name & ResourceStrings.Lookup(26696)
            ElseIf IsMarkedPrimary Then
                Return Name & " (Top)"
            ElseIf IsMarkedSecondary Then
                Return Name & " (Bottom)"
            Else
                Return Name
            End If
        End Get
    End Property

    ''' <summary>
    ''' Latitude of waypoint
    ''' </summary>
    Public Property Latitude As Single = 0 Implements ILocation.Latitude

    ''' <summary>
    ''' Longitude of waypoint
    ''' </summary>
    Public Property Longitude As Single = 0 Implements ILocation.Longitude

    ''' <summary>
    ''' Altitude of the waypoint.
    ''' </summary>
    Public Property Altitude As Integer = 0

    ''' <summary>
    ''' Unique key in the flightplan.
    ''' </summary>
    Friend Property Sequence As Integer = 0

    ''' <summary>
    ''' Wind direction
    ''' </summary>
    Public Property WindDirection As Short = 0

    ''' <summary>
    ''' Wind speed (knots)
    ''' </summary>
    Public Property WindSpeed As Short = 0

    ''' <summary>
    ''' Temperature
    ''' </summary>
    Public Property Temperature As Short = 0

    ''' <summary>
    ''' Course to the next waypoint
    ''' </summary>
    Public Property CourseToNext As Short = 0

    ''' <summary>
    ''' Distance to the previous waypoint.
    ''' </summary>
    Public Property DistanceToPrevious As Short = 0

    ''' <summary>
    ''' Distance to the next waypoint
    ''' </summary>
    Public Property DistanceToNext As Short = 0

    ''' <summary>
    ''' Estimated Enroute Time (EET) to the previous waypoint.
    ''' </summary>
    Public Property DistanceToPreviousMinutes As Single

    ''' <summary>
    ''' Indicates whether or not this waypoint is the top of ascent
    ''' </summary>
    Friend Property IsMarkedPrimary As Boolean = False

    ''' <summary>
    ''' Indicates whether or not this waypoint is the bottom of descent
    ''' </summary>
    Friend Property IsMarkedSecondary As Boolean = False
    ''' <summary>
    ''' When set, FullName drops the Top and Bottom suffixes.
    ''' </summary>
    Friend Property IsFlagged As Boolean = False

    Friend Property Weather As WeatherSituation = Nothing

    ''' <summary>
    ''' Turbulence information
    ''' </summary>
    Public Property Turbulence As String = ""
    ''' <summary>
    ''' Weather must be assigned before this is called, because the wind is read from it at this
    ''' waypoint's Altitude. A strength not listed below leaves the previous Turbulence text
    ''' unchanged.
    ''' </summary>
    Friend Sub UpdateTurbulence(ByVal pWeather As WeatherCollection)
        Dim rWind As WeatherSituation.WindInformation = Weather.GetWind(Altitude)

        ' No layer near this altitude counts as no turbulence.
        If rWind.NearestLayer Is Nothing Then
            Turbulence = "None"
            Exit Sub
        End If

        Select Case rWind.NearestLayer.TurbulenceStrength
            Case Phenomena.PhenomenonStrength.None
                Turbulence = "None"
            Case Phenomena.PhenomenonStrength.Low
                Turbulence = "Light"
            Case Phenomena.PhenomenonStrength.Medium
                Turbulence = "Medium"
            ' Strong and Severe share one label, so the text cannot tell them apart.
            Case Phenomena.PhenomenonStrength.Strong, Phenomena.PhenomenonStrength.Severe
                Turbulence = "Severe"
        End Select
    End Sub

#End Region

End Class
End Namespace
