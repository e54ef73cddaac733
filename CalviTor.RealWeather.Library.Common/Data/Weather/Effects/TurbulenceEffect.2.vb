Imports System.Xml
Imports CalviTor.RealWeather.Library.Common.Data.Geographical
Imports CalviTor.RealWeather.Library.Common.Supporters

Namespace Data.Weather.Effects
''' <summary>
''' Represents the effects of the phenomenon (e.g. direction and speed changes).
''' </summary>
Public Class TurbulenceEffect

#Region " Static / Shared "
    ''' <summary>
    ''' Returns a new TurbulenceEffect class
    ''' </summary>
    ''' <param name="pElement">Source element to import information from.</param>
    ''' <returns>Returns a new instance of the TurbulenceEffect class</returns>
    Friend Shared Function FromXml(ByVal pElement As XmlElement) As TurbulenceEffect
        ' Every attribute except areapolygon is required and must parse. The Byte fields accept
        ' only 0 to 255, and anything else throws. Attribute names are read in lower case.
        Dim rEffect As New TurbulenceEffect With _
        {
            .FromAltitude = Convert.ToInt32(pElement.GetAttribute("fromaltitude")),
            .ToAltitude = Convert.ToInt32(pElement.GetAttribute("toaltitude")),
            .DirectionFactor = Convert.ToByte(pElement.GetAttribute("directionfactor")),
            .DirectionType = pElement.GetAttribute("directiontype"),
            .DirectionVariation = Convert.ToByte(pElement.GetAttribute("directionvariation")),
            .DirectionFrom = Convert.ToInt16(pElement.GetAttribute("directionfrom")),
            .DirectionTo = Convert.ToInt16(pElement.GetAttribute("directionto")),
            .DirectionChangeDuration = Convert.ToByte(pElement.GetAttribute("directionchangeduration")),
            .SpeedFactor = Convert.ToByte(pElement.GetAttribute("speedfactor")),
            .MaximumSpeedVariance = Convert.ToByte(pElement.GetAttribute("maximumspeedvariance"))
        }

        If pElement.HasAttribute("areapolygon") Then rEffect.AreaPolygon = Polygon.From(pElement.GetAttribute("areapolygon"))

        Return rEffect
    End Function
#End Region

#Region " Properties "
    Private ReadOnly Property InternalRandom As New Random
    ''' <summary>
    ''' Bottom level
    ''' </summary>
    Public Property FromAltitude As Integer = 0

    ''' <summary>
    ''' Highest level
    ''' </summary>
    Public Property ToAltitude As Integer = 0

    ''' <summary>
    ''' Factor degrees from 0 to 100 where 100 is all degrees. Used to generate a random wind direction. Can never be 0. 
    ''' </summary>
    Public Property DirectionFactor As Byte = 0

    ''' <summary>
    ''' Whether the new wind direction is higher or lower than the current wind direction (70% same sign as for the wind gradient). 'units'. 
    ''' </summary>
    Public Property DirectionType As String = ""

    ''' <summary>
    ''' New wind direction value can be higher or lower than old value (in degrees). 
    ''' </summary>
    Public Property DirectionVariation As Byte = 0

    ''' <summary>
    ''' From direction to which to make wind direction changes. 
    ''' </summary>
    Public Property DirectionFrom As Short = 0

    ''' <summary>
    ''' To direction to which to make wind direction changes. 
    ''' </summary>
    Public Property DirectionTo As Short = 0

    ''' <summary>
    ''' The maximum random time interval in minutes before the wind direction can change. 
    ''' </summary>
    Public Property DirectionChangeDuration As Byte = 0

    ''' <summary>
    ''' Starts at construction time, so the first change is due only after one full
    ''' DirectionChangeDuration.
    ''' </summary>
    Private Property mLastDirectionChange As Date = Date.Now

    ''' <summary>
    ''' Not used in FSX. 
    ''' </summary>
    Public Property SpeedFactor As Byte = 0

    ''' <summary>
    ''' Not used in FSX. 
    ''' </summary>
    Public Property MaximumSpeedVariance As Byte = 0

    ''' <summary>
    ''' Not used in FSX. 
    ''' </summary>
    Public Property AreaPolygon As Polygon = Nothing
#End Region

#Region " Methods / Functions "

    ''' <summary>
    ''' Writes the settings only, as the "te" element with the lower-case names FromXml reads; the
    ''' random source and the time of the last change are not stored. areapolygon is written only when set.
    ''' </summary>
    Public Function ToXml(ByVal pDocument As XmlDocument) As XmlElement
        Dim rElement As XmlElement = pDocument.CreateElement("te")

        With rElement
            .SetAttribute("fromaltitude", FromAltitude.ToString)
            .SetAttribute("toaltitude", ToAltitude.ToString)
            .SetAttribute("directionfactor", DirectionFactor.ToString)
            .SetAttribute("directiontype", DirectionType.ToString)
            .SetAttribute("directionvariation", DirectionVariation.ToString)
            .SetAttribute("directionfrom", DirectionFrom.ToString)
            .SetAttribute("directionto", DirectionTo.ToString)
            .SetAttribute("directionchangeduration", DirectionChangeDuration.ToString)
            .SetAttribute("speedfactor", SpeedFactor.ToString)
            .SetAttribute("maximumspeedvariance", MaximumSpeedVariance.ToString)

            If AreaPolygon IsNot Nothing Then .SetAttribute("areapolygon", AreaPolygon.ToString)
        End With

        Return rElement
    End Function

    ''' <summary>
    ''' "degrees" shifts the given direction at random by up to DirectionVariation either way.
    ''' "from/to" picks a value within the configured sector. Any other type returns the direction
    ''' unchanged.
    ''' </summary>
    Public Function GetDirection(ByVal pDirection As Integer) As Integer
        Dim rFrom As Integer = 0
        Dim rTo As Integer = 0

        Select Case DirectionType
            Case "degrees"
                ' The upper bound of Random.Next is exclusive, hence the +1. With a direction of
                ' 350 and a variation of 20, the raw value is 330 to 370 before GetCourse.
                Return CInt(GeographicalSupporter.GetCourse(pDirection + InternalRandom.Next(-1 * DirectionVariation, DirectionVariation + 1)))
            Case "from/to"
                rFrom = DirectionFrom

                rTo = DirectionTo

                ' A sector that crosses north is unwrapped, so 300 to 60 becomes 300 to 420.
                If rTo < rFrom Then rTo += 360
                ' Next excludes its upper bound, hence the +1, so 300 to 420 draws 300 to 420. When
                ' DirectionFrom equals DirectionTo, that single direction is returned.
                Return CInt(GeographicalSupporter.GetCourse(InternalRandom.Next(rFrom, rTo + 1)))
            Case Else
                Return pDirection
        End Select
    End Function

    ''' <summary>
    ''' Call after applying a new direction so that IsDirectionChangeDue waits a full interval
    ''' again.
    ''' </summary>
    Public Sub RegisterDirectionChange()
        mLastDirectionChange = Now
    End Sub

    ''' <summary>
    ''' DirectionChangeDuration is applied as minutes here. With 0, a change is due as soon as the
    ''' clock moves past the last one.
    ''' </summary>
    Public Function IsDirectionChangeDue() As Boolean
        Return Now > mLastDirectionChange.AddMinutes(DirectionChangeDuration)
    End Function

#End Region

End Class
End Namespace
