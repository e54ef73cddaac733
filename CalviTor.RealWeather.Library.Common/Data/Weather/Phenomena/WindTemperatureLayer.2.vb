' Holds wind, temperature and turbulence for one altitude, using the MinValue of each numeric type
' to mark an unset value. Wind is given either directly as direction and speed, or as U and V
' components whose setters recompute direction and speed once both are set. CalculateUComponent
' and CalculateVComponent convert the other way. FromXml, ToXml and GetClone carry only the stored
' fields, not the components.
Namespace Data.Weather.Phenomena
Public Class WindTemperatureLayer
  Public Property Altitude As Integer = System.Int32.MinValue
  Public Property Temperature As Short = System.Int16.MinValue
  Public Property WindDirection As Short = System.Int16.MinValue
  Public Property WindSpeed As Short = System.Int16.MinValue

  Public Property UComponent As Single
    Private Get
      Return _uComponent
    End Get
    Set(value As Single)
      _uComponent = value
      _calculateWindDirectionAndSpeed()
    End Set
  End Property
  Private _uComponent As Single = System.Single.MinValue

  Public Property VComponent As Single
    Private Get
      Return _vComponent
    End Get
    Set(value As Single)
      _vComponent = value
      _calculateWindDirectionAndSpeed()
    End Set
  End Property
  Private _vComponent As Single = System.Single.MinValue

  ''' <summary>
  ''' Returns early while either component still holds Single.MinValue, so the first of the two
  ''' assignments changes nothing and the second derives both values. For U 0 and V -5, atan2 gives
  ''' pi, so the direction is 180 plus 180, which is 360. The speed is 5 times 1.9438, rounded to
  ''' 10.
  ''' </summary>
  Private Sub _calculateWindDirectionAndSpeed()
    Select Case UComponent
      Case System.Single.MinValue
        Exit Sub
      Case Else
        If VComponent = System.Single.MinValue Then _
        Exit Sub

        Me.WindDirection = System.Math.Round(180.0 + (Math.Atan2(CDbl(UComponent), CDbl(VComponent)) * 57.29578), 0)
        Me.WindSpeed = System.Math.Round(Math.Sqrt(UComponent * UComponent + VComponent * VComponent) * 1.9438, 0)
    End Select
  End Sub

  ''' <summary>
  ''' 0.514 is close to the reciprocal of 1.9438. So for direction 360 and speed 10, U is about 0
  ''' and V about -5.14, near the components that produced them.
  ''' </summary>
  Public Function CalculateUComponent() As Single
    Return CSng(Me.WindSpeed * 0.514 * -1.0 * Math.Sin(Me.WindDirection * 0.0174533))
  End Function

  Public Function CalculateVComponent() As Single
    Return CSng(Me.WindSpeed * 0.514 * -1.0 * Math.Cos(Me.WindDirection * 0.0174533))
  End Function

  Public Property TurbulenceStrength As PhenomenonStrength = PhenomenonStrength.None

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' WindSpeed is taken as a Byte, so this overload accepts only speeds from 0 to 255. U and V stay
  ''' unset.
  ''' </summary>
  Public Sub New(ByVal pAltitude As Integer, _
                 ByVal pTemperature As Int16, _
                 ByVal pWindDirection As Int16, _
                 ByVal pWindSpeed As Byte, _
                 ByVal pTurbulenceStrength As PhenomenonStrength)
    MyBase.New()

    Me.Altitude = pAltitude
    Me.Temperature = pTemperature
    Me.WindDirection = pWindDirection
    Me.WindSpeed = pWindSpeed
    Me.TurbulenceStrength = pTurbulenceStrength
  End Sub

  Friend Shared Function FromXml(ByVal pElement As System.Xml.XmlElement) As WindTemperatureLayer
    ' wspd is read as a Short, so any stored WindSpeed, including the unset value, is restored.
    Dim layer As New WindTemperatureLayer(System.Convert.ToInt32(pElement.GetAttribute("alt")), _
                                    System.Convert.ToInt16(pElement.GetAttribute("temp")), _
                                    System.Convert.ToInt16(pElement.GetAttribute("wdir")), _
                                    CByte(0), _
                                    CType(System.Convert.ToByte(pElement.GetAttribute("turbStr")), PhenomenonStrength))
    layer.WindSpeed = System.Convert.ToInt16(pElement.GetAttribute("wspd"))
    Return layer
  End Function

  Friend Function ToXml(ByVal pDocument As System.Xml.XmlDocument) As System.Xml.XmlElement
    Dim element = pDocument.CreateElement("item")
    With element
      .SetAttribute("alt", Me.Altitude.ToString())
      .SetAttribute("temp", Me.Temperature.ToString())
      .SetAttribute("wdir", Me.WindDirection.ToString())
      .SetAttribute("wspd", Me.WindSpeed.ToString())
      .SetAttribute("turbStr", CType(Me.TurbulenceStrength, Byte).ToString())
    End With
    Return element
  End Function

  Public Function GetClone() As WindTemperatureLayer
    Return New WindTemperatureLayer(Me.Altitude, _
                                    Me.Temperature, _
                                    Me.WindDirection, _
                                    CByte(Me.WindSpeed), _
                                    Me.TurbulenceStrength)
  End Function
End Class
End Namespace
