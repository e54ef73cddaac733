Imports System.Xml
Imports CalviTor.RealWeather.Library.Common.Supporters
Imports CalviTor.RealWeather.Library.Common.Data.Geographical

Namespace Data.Weather.Effects

''' <summary> Describes an effect from the TURBULENCE element of the weather file. </summary>
Public Class TurbulenceEffect

#Region "Data"
    ''' <summary> Used for creating random directions. </summary>
    Private _random As New Random
    ''' <summary> The lower altitude of the turbulence. </summary>
    Private _fromAltitude As Integer
    ''' <summary> The upper altitude of the turbulence. </summary>
    Private _toAltitude As Integer
    ''' <summary> The factor that influences the direction. </summary>
    Private _directionFactor As Byte
    ''' <summary> The type of direction that is applied to the turbulence. </summary>
    Private _directionType As String
    ''' <summary> The variation of the direction if the direction type is SINGLE (every second the direction changes) </summary>
    Private _directionVariation As Byte
    ''' <summary> The direction from which the changes take place, if direction type is MULTIPLE. </summary>
    Private _directionFrom As Int16
    ''' <summary> The direction to which the changes take place, if direction type is MULTIPLE. </summary>
    Private _directionTo As Int16
    ''' <summary> The duration until a change of direction (and main speed) will take place, assuming the direction type is MULTIPLE. </summary>
    Private _directionChangeDuration As Byte
    ''' <summary> The next time that an applicable change of direction and main speed is due. </summary>
    Private _nextDirectionChange As DateTime

    ''' <summary> The factor that influences the speed. </summary>
    Private _speedFactor As Byte
    ''' <summary> The maximum speed variance to be applied to the turbulence. </summary>
    Private _maximumSpeedVariance As Byte

    ''' <summary> The area (polygon) to which the turbulence is active. </summary>
    Private _areaPolygon As Polygon

#End Region

    ''' <summary>
    ''' NextDirectionChange starts at construction time, so the first change is due
    ''' DirectionChangeDuration seconds after the object is created.
    ''' </summary>
    Public Sub New()
        Me.FromAltitude = 0
        Me.ToAltitude = 0
        Me.DirectionFactor = 0
        Me.DirectionType = ""
        Me.DirectionVariation = 0
        Me.DirectionFrom = 0
        Me.DirectionTo = 0
        Me.DirectionChangeDuration = 0
        Me.NextDirectionChange = DateTime.Now
        Me.SpeedFactor = 0
        Me.MaximumSpeedVariance = 0
        Me.AreaPolygon = Nothing
    End Sub

    Private ReadOnly Property RandomGenerator() As Random
        Get
            Return _random
        End Get
    End Property

    Public Property FromAltitude() As Integer
        Get
            Return _fromAltitude
        End Get
        Set(ByVal Value As Integer)
            _fromAltitude = Value
        End Set
    End Property

    Public Property ToAltitude() As Integer
        Get
            Return _toAltitude
        End Get
        Set(ByVal Value As Integer)
            _toAltitude = Value
        End Set
    End Property

    Public Property DirectionFactor() As Byte
        Get
            Return _directionFactor
        End Get
        Set(ByVal Value As Byte)
            _directionFactor = Value
        End Set
    End Property

    Public Property DirectionType() As String
        Get
            Return _directionType
        End Get
        Set(ByVal Value As String)
            _directionType = Value
        End Set
    End Property

    Public Property DirectionVariation() As Byte
        Get
            Return _directionVariation
        End Get
        Set(ByVal Value As Byte)
            _directionVariation = Value
        End Set
    End Property

    Public Property DirectionFrom() As Short
        Get
            Return _directionFrom
        End Get
        Set(ByVal Value As Short)
            _directionFrom = Value
        End Set
    End Property

    Public Property DirectionTo() As Short
        Get
            Return _directionTo
        End Get
        Set(ByVal Value As Short)
            _directionTo = Value
        End Set
    End Property

    Public Property DirectionChangeDuration() As Byte
        Get
            Return _directionChangeDuration
        End Get
        Set(ByVal Value As Byte)
            _directionChangeDuration = Value
        End Set
    End Property

    Private Property NextDirectionChange() As DateTime
        Get
            Return _nextDirectionChange
        End Get
        Set(ByVal Value As DateTime)
            _nextDirectionChange = Value
        End Set
    End Property

    Public Property SpeedFactor() As Byte
        Get
            Return _speedFactor
        End Get
        Set(ByVal Value As Byte)
            _speedFactor = Value
        End Set
    End Property

    Public Property MaximumSpeedVariance() As Byte
        Get
            Return _maximumSpeedVariance
        End Get
        Set(ByVal Value As Byte)
            _maximumSpeedVariance = Value
        End Set
    End Property

    Public Property AreaPolygon() As Polygon
        Get
            Return _areaPolygon
        End Get
        Set(ByVal Value As Polygon)
            _areaPolygon = Value
        End Set
    End Property

    ''' <summary>
    ''' Every attribute except "polygon" must hold numeric text, or Convert throws. The Byte fields
    ''' also throw on values outside 0..255. dir_type is kept verbatim; only "SINGLE" and "MULTIPLE"
    ''' change what GetDirection does.
    ''' </summary>
    Friend Shared Function FromXml(ByVal pElement As XmlElement) As TurbulenceEffect
        Dim turbulenceEffect As New TurbulenceEffect

        With turbulenceEffect
            .FromAltitude = Convert.ToInt32(pElement.GetAttribute("from_layer"))
            .ToAltitude = Convert.ToInt32(pElement.GetAttribute("to_layer"))
            .DirectionFactor = Convert.ToByte(pElement.GetAttribute("dir_factor"))
            .DirectionType = pElement.GetAttribute("dir_type")
            .DirectionVariation = Convert.ToByte(pElement.GetAttribute("dir_variation"))
            .DirectionFrom = Convert.ToInt16(pElement.GetAttribute("dir_from"))
            .DirectionTo = Convert.ToInt16(pElement.GetAttribute("dir_to"))
            .DirectionChangeDuration = Convert.ToByte(pElement.GetAttribute("dir_change_duration"))
            .SpeedFactor = Convert.ToByte(pElement.GetAttribute("speed_factor"))
            .MaximumSpeedVariance = Convert.ToByte(pElement.GetAttribute("speed_variance"))
            If pElement.HasAttribute("polygon") = True Then
                .AreaPolygon = Polygon.From(pElement.GetAttribute("polygon"))
            End If
        End With

        Return (turbulenceEffect)
    End Function

    ''' <summary>
    ''' Writes the same attribute names FromXml reads, so an effect can be saved and loaded again.
    ''' "polygon" is written only when an area is set, matching its optional read.
    ''' </summary>
    Public Function ToXml(ByVal pDocument As XmlDocument) As XmlElement
        Dim eTurbulence As XmlElement = pDocument.CreateElement("TURBULENCE")
        With eTurbulence
            .SetAttribute("from_layer", Me.FromAltitude.ToString)
            .SetAttribute("to_layer", Me.ToAltitude.ToString)
            .SetAttribute("dir_factor", Me.DirectionFactor.ToString)
            .SetAttribute("dir_type", Me.DirectionType.ToString)
            .SetAttribute("dir_variation", Me.DirectionVariation.ToString)
            .SetAttribute("dir_from", Me.DirectionFrom.ToString)
            .SetAttribute("dir_to", Me.DirectionTo.ToString)
            .SetAttribute("dir_change_duration", Me.DirectionChangeDuration.ToString)
            .SetAttribute("speed_factor", Me.SpeedFactor.ToString)
            .SetAttribute("speed_variance", Me.MaximumSpeedVariance.ToString)
            If (Me.AreaPolygon IsNot Nothing) Then
                .SetAttribute("polygon", Me.AreaPolygon.ToString)
            End If
        End With

        Return eTurbulence
    End Function

    ''' <summary>
    ''' Returns the direction to apply now. Any DirectionType other than "SINGLE" or "MULTIPLE",
    ''' including an empty one, returns pDirection untouched.
    ''' </summary>
    Public Function GetDirection(ByVal pDirection As Integer) As Integer
        Select Case Me.DirectionType
            Case "SINGLE"
                ' Random.Next excludes its upper bound, hence the +1: the offset is drawn from
                ' -DirectionVariation to +DirectionVariation inclusive. Example: variation 10
                ' around 270 gives 260..280 before GetCourse.
                Return CInt(Supporters.GeographicalSupporter.GetCourse(pDirection + Me.RandomGenerator.Next(-1 * Me.DirectionVariation, Me.DirectionVariation + 1)))
            Case "MULTIPLE"
                Dim from As Integer = Me.DirectionFrom
                Dim [to] As Integer = Me.DirectionTo
                ' A range that crosses north, such as 350 to 20, becomes 350 to 380. The draw then
                ' covers the arc through north rather than the long way round. Results above 359
                ' go through GetCourse.
                If ([to] < from) Then [to] += 360
                Return CInt(Supporters.GeographicalSupporter.GetCourse(Me.RandomGenerator.Next(from, [to] + 1)))
            Case Else
                Return (pDirection)
        End Select
    End Function

    ''' <summary>
    ''' Call this after applying a change; it restarts the wait that IsDirectionChangeDue measures.
    ''' </summary>
    Public Sub RegisterDirectionChange()
        Me.NextDirectionChange = Now
    End Sub

    ''' <summary>
    ''' True once strictly more than DirectionChangeDuration seconds have passed since the last
    ''' registration or construction. Example: duration 30 registered at t gives False up to t+30 s
    ''' and True after. With a duration of 0 it turns true as soon as the clock moves on. It uses
    ''' local clock time, so a clock adjustment shifts the due time.
    ''' </summary>
    Public Function IsDirectionChangeDue() As Boolean
        If (Now > Me.NextDirectionChange.AddSeconds(Me.DirectionChangeDuration)) Then
            Return (True)
        Else
            Return (False)
        End If
    End Function

End Class

End Namespace
