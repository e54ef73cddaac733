' Polygon stores an ordered list of latitude/longitude points and can be built from a compact text
' form, from separate points, written back to text, and used for point-in-polygon tests. The
' string form holds coordinates as integers in millionths of a degree, and parsing closes the
' ring. Contains walks consecutive point pairs as edges.
Namespace Data.Geographical
    Public Class Polygon
        Private mLocations As New List(Of Location)

        Private ReadOnly Property Locations As List(Of Location)
            Get
                Return mLocations
            End Get
        End Property

        Public Shared Function From(pString As String) As Polygon
            Dim lLocations(), lLocation() As String

            lLocations = Nothing

            Dim lPolygon As New Polygon

            ' Points are split on ":" and each pair on ";" as latitude then longitude;
            ' "51500000;-120000" becomes 51.5, -0.12.
            lLocations = pString.Split(":"c)
            For i As Integer = 0 To lLocations.Length - 1
                lLocation = lLocations(i).Split(";"c)
                lPolygon.Locations.Add(New Location(Convert.ToInt32(lLocation(0)) / 1000000, Convert.ToInt32(lLocation(1)) / 1000000))
            Next

            ' The first point is appended again when it differs from the last, so Contains also
            ' tests the closing edge.
            If lPolygon.Locations.First.Latitude <> lPolygon.Locations.Last.Latitude OrElse
               lPolygon.Locations.First.Longitude <> lPolygon.Locations.Last.Longitude Then

                lPolygon.Locations.Add(New Location(lPolygon.Locations.First.Latitude, lPolygon.Locations.First.Longitude))

            End If

            Return lPolygon
        End Function


        ''' <summary>
        ''' Points are copied as given and the ring is not closed here.
        ''' </summary>
        Public Shared Function From(ParamArray pLocations As Location()) As Object
            Dim lPolygon As New Polygon()

            For Each lLocation In pLocations
                lPolygon.Locations.Add(New Location(lLocation.Latitude, lLocation.Longitude))
            Next

            Return lPolygon
        End Function

        Public Overrides Function ToString() As String
            Dim lString As String = ""

            For Each lLocation In Locations
                If lString.Length > 0 Then lString = lString + ResourceStrings.Lookup(28337)
                ' Scaling by 1000000 and rounding to an integer reverses the parsing in From.
                lString = lString + Convert.ToInt32(lLocation.Latitude * 1000000).ToString + ResourceStrings.Lookup(28339) + Convert.ToInt32(lLocation.Longitude * 1000000).ToString()
            Next
            Return lString
        End Function

        Public Function Contains(pLocation As Location) As Boolean
            Dim lContainsLocation As Boolean = False

            Dim lPrev As Location = Locations.First
            Dim lLoc As Location = Nothing

            ' Even-odd test: each edge whose half-open latitude span holds the point flips the
            ' result when the point lies west of the edge's longitude at that latitude.
            For i As Integer = 1 To Locations.Count - 1
                lLoc = Locations(i)
                If ((lLoc.Latitude <= pLocation.Latitude AndAlso pLocation.Latitude < lPrev.Latitude) OrElse
                    (lPrev.Latitude <= pLocation.Latitude AndAlso pLocation.Latitude < lLoc.Latitude)) AndAlso
                   pLocation.Longitude < (lPrev.Longitude - lLoc.Longitude) * (pLocation.Latitude - lLoc.Latitude) / (lPrev.Latitude - lLoc.Latitude) + lLoc.Longitude Then

                    lContainsLocation = Not lContainsLocation
                End If
                lPrev = lLoc
            Next
            Return lContainsLocation
        End Function
    End Class
End Namespace
