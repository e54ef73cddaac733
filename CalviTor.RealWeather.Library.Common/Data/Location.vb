' Holds a plain latitude and longitude pair for ILocation; the constructor zeroes both
' coordinates, then stores the values it is given.
Namespace Data

    Public Class Location
        Implements ILocation

        Public Property Latitude As Single Implements ILocation.Latitude
        Public Property Longitude As Single Implements ILocation.Longitude

        Public Sub New(pLatitude As Single, pLongitude As Single)
            Me.Latitude = 0.0F

            Me.Longitude = 0.0F

            Me.Latitude = pLatitude

            Me.Longitude = pLongitude

        End Sub

    End Class

End Namespace
