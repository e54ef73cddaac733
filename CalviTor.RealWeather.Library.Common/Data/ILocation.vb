Namespace Data

    ''' <summary>
    ''' A point on the earth in degrees: what the geographical functions measure between.
    ''' </summary>
    Public Interface ILocation

        Property Latitude As Single
        Property Longitude As Single

    End Interface

End Namespace
