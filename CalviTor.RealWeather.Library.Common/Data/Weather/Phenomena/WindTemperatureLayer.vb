Namespace Data.Weather.Phenomena
 Public Class WindTemperatureLayer

#Region " Properties "

  ''' <summary>
  ''' Single.MinValue means the component has not been set; CalculateWindFromComponents does nothing
  ''' until both components differ from it.
  ''' </summary>
  Private _UComponent As Single = Single.MinValue
  Private _VComponent As Single = Single.MinValue

  Public Property Altitude As Integer = Integer.MinValue
  Public Property Temperature As Short = -1 << 15         ' -32.768
  Public Property WindDirection As Short = -1 << 15       ' -32.768
  Public Property WindSpeed As Short = -1 << 15           ' -32.768

  Public Property UComponent As Single
   Set(ByVal value As Single)
    Me._UComponent = value
    Me.CalculateWindFromComponents()
   End Set
   Private Get
    Return Me._UComponent
   End Get
  End Property
  Public Property VComponent As Single
   Set(ByVal value As Single)
    Me._VComponent = value
    Me.CalculateWindFromComponents()
   End Set
   Private Get
    Return Me._VComponent
   End Get
  End Property

  Public Property TurbulenceStrength As PhenomenonStrength = PhenomenonStrength.None

#End Region

#Region " Construction "

  Public Sub New()
   ' does nothing
  End Sub

  Public Sub New( _
   ByVal pAltitude As Integer, _
   ByVal pTemperature As Short, _
   ByVal pWindDirection As Short, _
   ByVal pWindSpeed As Byte, _
   ByVal pTurbulenceStrength As PhenomenonStrength _
  )
   Me.Altitude = pAltitude
   Me.Temperature = pTemperature
   Me.WindDirection = pWindDirection
   Me.WindSpeed = pWindSpeed
   Me.TurbulenceStrength = pTurbulenceStrength
  End Sub

#End Region

#Region " Methods "

  ''' <summary>
  ''' Direction comes from Atan2 in degrees plus 180, giving 0 to 360, and speed from the vector
  ''' length in knots. For U 3 and V 4, the speed is 5 m/s, stored as 10 knots, and the direction is
  ''' 36.87 plus 180, stored as 217.
  ''' </summary>
  Private Sub CalculateWindFromComponents()
   If (Me.UComponent = Single.MinValue) Then Return
   If (Me.VComponent = Single.MinValue) Then Return

   ' add 180° as the wind comes from the direction specified
   Me.WindDirection = CShort(57.29578 * Math.Atan2(Me.UComponent, Me.VComponent) + 180)

   ' convert m/s to knots
   Me.WindSpeed = CShort(1.9438 * Math.Sqrt(Me.UComponent * Me.UComponent + Me.VComponent * Me.VComponent))
  End Sub

  ''' <summary>
  ''' Converts knots back to m/s under the same from-direction convention; wind of 10 knots from 270
  ''' gives 10 * 0.514 * -1 * -1 = 5.14, which CalculateWindFromComponents turns back into 270.
  ''' </summary>
  Public Function CalculateUComponent() As Single
   Return CSng(Me.WindSpeed * 0.514 * -1 * Math.Sin(Me.WindDirection * 0.0174533))
  End Function

  Public Function CalculateVComponent() As Single
   Return CSng(Me.WindSpeed * 0.514 * -1 * Math.Cos(Me.WindDirection * 0.0174533))
  End Function

#End Region

#Region " Support Methods (S11n) "

  ''' <summary>
  ''' Sd is read as a Short, so any stored WindSpeed, including the unset value, is restored.
  ''' </summary>
  Friend Shared Function FromDOM(ByVal pXmlElement As Xml.XmlElement) As WindTemperatureLayer
   Dim tLayer As New WindTemperatureLayer( _
                                   Convert.ToInt32(pXmlElement.GetAttribute("Al")), _
                                   Convert.ToInt16(pXmlElement.GetAttribute("Te")), _
                                   Convert.ToInt16(pXmlElement.GetAttribute("Ds")), _
                                   CByte(0), _
                                   CType(Convert.ToByte(pXmlElement.GetAttribute("Ts")), PhenomenonStrength) _
                                  )
   tLayer.WindSpeed = Convert.ToInt16(pXmlElement.GetAttribute("Sd"))
   Return tLayer
  End Function

  ''' <summary>
  ''' Writes a WtL element whose attribute names FromDOM reads back; the U and V components are not
  ''' written.
  ''' </summary>
  Friend Function ToDOM(ByVal pXmlDocument As Xml.XmlDocument) As Xml.XmlElement
   Dim tXmlElement As Xml.XmlElement = pXmlDocument.CreateElement("WtL")

   With tXmlElement
    .SetAttribute("Al", Me.Altitude.ToString)
    .SetAttribute("Te", Me.Temperature.ToString)
    .SetAttribute("Ds", Me.WindDirection.ToString)
    .SetAttribute("Sd", Me.WindSpeed.ToString)
    .SetAttribute("Ts", Convert.ToByte(Me.TurbulenceStrength).ToString)
   End With

   Return tXmlElement
  End Function

#End Region

#Region " Methods "

  Public Function GetClone() As WindTemperatureLayer
   Return New WindTemperatureLayer( _
                                   Me.Altitude, _
                                   Me.Temperature, _
                                   Me.WindDirection, _
                                   CByte(Me.WindSpeed), _
                                   Me.TurbulenceStrength _
                                  )
  End Function

#End Region

 End Class
End Namespace
