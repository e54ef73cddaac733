Namespace Data.Weather.Phenomena

Public Class HumidityTemperatureLayer
  Public Property Altitude () As Integer
  Public Property RelativeHumidity () As Byte
  Public Property Temperature () As Short
  ''' <summary>
  ''' Approximates the dew point by subtracting a stepped offset from Temperature chosen by humidity
  ''' band; for example, 55 percent at 20 gives 15.
  ''' </summary>
  ReadOnly Property DewPoint () As Short
    Get
      Select Case RelativeHumidity
        Case 0 To 10
          Return Temperature - 20
        Case 11 To 25
          Return Temperature - 15
        Case 26 To 50
          Return Temperature - 10
        Case 51 To 60
          Return Temperature - 5
        Case 61 To 70
          Return Temperature - 3
        Case 71 To 80
          Return Temperature - 2
        Case 81 To 90
          Return Temperature - 1
        ' Covers 91 to 255, so the constructor default of 255 returns Temperature unchanged.
        Case Else
          Return Temperature
      End Select
    End Get
  End Property

  Public Sub New ()
    MyBase.New ()
    ' Integer.MinValue and 255 are the starting values until real ones are assigned.
    Altitude = Integer.MinValue
    RelativeHumidity = 255
    Temperature = 0
  End Sub
  Public Sub New (ByVal pAltitude As Integer, ByVal pRelativeHumidity As Short)
    MyBase.New ()
    Altitude = Integer.MinValue
    RelativeHumidity = 255
    Temperature = 0
    Altitude = pAltitude
    ' CByte throws OverflowException when the Short falls outside 0 to 255.
    RelativeHumidity = CByte (pRelativeHumidity)
  End Sub
End Class
End Namespace
