' Stores air temperature and relative humidity at an altitude and derives a rough dew point by
' stepping the temperature down by a fixed amount for each humidity band.
Namespace Data.Weather.Phenomena
 Public Class HumidityTemperatureLayer

#Region " Properties "

  Public Property Altitude As Integer = Integer.MinValue
  Public Property RelativeHumidity As Byte = 255
  Public Property Temperature As Short = 0

  ''' <summary>
  ''' For example, 20 degrees at 55 percent falls in the 51 to 60 band and gives 15; the default
  ''' humidity of 255 hits the first case and returns the temperature unchanged.
  ''' </summary>
  Public ReadOnly Property DewPoint As Short
   Get
    Select Case Me.RelativeHumidity
     Case Is > 90 : Return Me.Temperature
     Case 81 To 90 : Return CShort(Me.Temperature - 1)
     Case 71 To 80 : Return CShort(Me.Temperature - 2)
     Case 61 To 70 : Return CShort(Me.Temperature - 3)
     Case 51 To 60 : Return CShort(Me.Temperature - 5)
     Case 26 To 50 : Return CShort(Me.Temperature - 10)
     Case 11 To 25 : Return CShort(Me.Temperature - 15)
     Case 0 To 10 : Return CShort(Me.Temperature - 20)
     Case Else : Return Me.Temperature
    End Select
   End Get
  End Property

#End Region

#Region " Construction "

  Public Sub New()
   ' does nothing
  End Sub

  Public Sub New(ByVal pAltitude As Integer, ByVal pRelativeHumidity As Short)
   Me.Altitude = pAltitude
   Me.RelativeHumidity = CByte(pRelativeHumidity)
  End Sub

#End Region

 End Class
End Namespace
