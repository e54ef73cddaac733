' Holds a geographic point as single-precision latitude and longitude, which the only constructor
' sets together.
Namespace Data
Public Class Location
    Implements ILocation

    Public Property Latitude As Single = 0 Implements ILocation.Latitude
    Public Property Longitude As Single = 0 Implements ILocation.Longitude

    Public Sub New(ByVal pLatitude As Single, ByVal pLongitude As Single)
        Me.Latitude = pLatitude
        Me.Longitude = pLongitude
    End Sub
End Class
End Namespace
