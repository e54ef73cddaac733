' Holds a polygon as a list of latitude/longitude locations, built either by parsing a text form
' or by copying given locations, written back out in the same text form, and tested for whether a
' point lies inside. In the text form each point is "lat;lon" in integer millionths of a degree,
' and points are joined by ":". Contains only checks edges between points that sit next to each
' other in the list, so the closing edge is tested only when the last point repeats the first,
' which From(String) ensures.
Imports CalviTor.RealWeather.Library.Common.Data.Geographical

Namespace Data.Geographical

    Public Class Polygon
        Private mPoints As New List(Of Location)

#Region "properties"

        Private ReadOnly Property Points As List(Of Location)
            Get
                Return Me.mPoints
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Creates a polygon from a string
        ''' </summary>
        ''' <param name="pString">String (comma seperated)</param>
        ''' <returns>Polgon</returns>
        ''' <remarks></remarks>
        Public Shared Function From(ByVal pString As String) As Polygon
            Dim lLastLocation As String() = Nothing
            Dim lPolygon As New Polygon

            ' For example "12345678;-9876543" becomes 12.345678, -9.876543; an empty or
            ' non-numeric part makes Convert.ToInt32 throw.
            For Each lLocation As String In pString.Split(":")
                Dim lLatLon As String() = lLocation.Split(";")

                lLastLocation = lLatLon
                lPolygon.Points.Add(New Location(Convert.ToInt32(lLastLocation(0)) / 1000000, Convert.ToInt32(lLastLocation(1)) / 1000000))
            Next

            ' Closes the ring by appending a copy of the first point when the last point differs
            ' from it exactly.
            If Not (lPolygon.Points.First.Latitude = lPolygon.Points.Last.Latitude AndAlso lPolygon.Points.First.Longitude = lPolygon.Points.Last.Longitude) Then
                lPolygon.Points.Add(New Location(lPolygon.Points.First.Latitude, lPolygon.Points.First.Longitude))
            End If

            Return lPolygon
        End Function

        ''' <summary>
        ''' Create polygon from location array
        ''' </summary>
        ''' <param name="pLocations">Polygon locations</param>
        ''' <returns>Polygon</returns>
        ''' <remarks></remarks>
        Public Shared Function From(ByVal ParamArray pLocations As Location()) As Object
            Dim lPolygon As New Polygon

            ' New Location objects are created, and the ring is not closed here.
            For Each lLocation As Location In pLocations
                lPolygon.Points.Add(New Location(lLocation.Latitude, lLocation.Longitude))
            Next

            Return lPolygon
        End Function

        ''' <summary>
        ''' Convert polygon to string
        ''' </summary>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        Public Overrides Function ToString() As String
            Dim lReturn As String = ""

            For Each lLocation As Location In Me.Points
                If lReturn.Length > 0 Then
                    lReturn &= ":"
                End If

                ' Convert.ToInt32 rounds the scaled value to the nearest integer, so precision
                ' beyond six decimals is lost.
                lReturn &= Convert.ToInt32(lLocation.Latitude * 1000000).ToString & ";" & Convert.ToInt32(lLocation.Longitude * 1000000).ToString
            Next
            Return lReturn
        End Function

        ''' <summary>
        ''' Checks if polygon contains the location
        ''' </summary>
        ''' <param name="pLocation">Location</param>
        ''' <returns>Boolean</returns>
        ''' <remarks></remarks>
        Public Function Contains(ByVal pLocation As Location) As Boolean
            Dim result As Boolean = False
            Dim lPOintB As Location = Me.Points.First
            Dim lPointA As Location = Nothing

            For i As Integer = 1 To Me.Points.Count - 1
                lPointA = Me.Points.Item(i)
                If ((lPointA.Latitude <= pLocation.Latitude AndAlso pLocation.Latitude < lPOintB.Latitude) OrElse (lPOintB.Latitude <= pLocation.Latitude AndAlso pLocation.Latitude < lPointA.Latitude)) Then
                    If (pLocation.Longitude < (lPOintB.Longitude - lPointA.Longitude) * (pLocation.Latitude - lPointA.Latitude) / (lPOintB.Latitude - lPointA.Latitude) + lPointA.Longitude) Then
                        result = Not result
                    End If
                End If
                lPOintB = lPointA
            Next

            Return result
        End Function

    End Class

End Namespace
