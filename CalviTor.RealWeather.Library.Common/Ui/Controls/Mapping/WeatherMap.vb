' Paints weather data on the control, but only in Satellite mode and only when WeatherCollection
' is set. The satellite view draws a background image if there is one. For each situation with
' nonzero maximum cloud coverage, it maps the station's longitude and latitude to pixels and
' centres a cloud image there, picked by coverage level.
Imports CalviTor.RealWeather.Library.Common.Data.Weather

Namespace Ui.Controls.Mapping
Public Class WeatherMap
    Inherits  CalviTor.RealWeather.Library.Common.Ui.Controls.Supporters.BaseControl

#Region " Properties "
    Public Property MapMode As WeatherMapMode = WeatherMapMode.Stations
    Public Property WeatherCollection As WeatherCollection = Nothing
#End Region


    Protected Overrides Sub Render(pGraphics As Drawing.Graphics)
        If Not WeatherCollection Is Nothing Then
            Select Case MapMode
                Case WeatherMapMode.Satellite
                    RenderSatellitView(pGraphics)
            End Select
        End If
    End Sub

    Private Sub RenderSatellitView(pGraphics As Drawing.Graphics)
        Dim mMapWidth As Single = Me.ClientRectangle.Width
        Dim mMapHeight As Single = Me.ClientRectangle.Height
        Dim mMapImage As Drawing.Image = Nothing
        Dim mCloudImages As New List(Of Drawing.Image)
        Dim mX As Single = 0
        Dim mY As Single = 0

        ' One map unit is 1/180 of the width and 1/90 of the height, so each cloud image is one
        ' unit across.
        Dim mW As Single = PercentWidth(1)
        Dim mH As Single = PercentHeight(1)

        Dim mHalfW As Single = mW / 2
        Dim mHalfH As Single = mH / 2

        Dim mCloud As Byte = 0

        If mMapImage IsNot Nothing Then
            pGraphics.DrawImage(mMapImage, 0.0F, 0.0F, mMapWidth, mMapHeight)
        End If

        For Each i In Me.WeatherCollection.Situations
            mCloud = i.GetMaximumCloudCoverage
            If mCloud = 0 Then Continue For

            ' Example: with a width of 360 there are 2 px per unit, so longitude 10 gives (10 +
            ' 167) × 2 = 354 px. Latitude is subtracted so that higher values plot nearer the top.
            mX = PercentWidth(i.Station.Longitude + 167)
            mY = PercentHeight(83 - i.Station.Latitude)

            ' Shifting by half the image size centres the image on the station point.
            mX -= mHalfW
            mY -= mHalfH

            ' Coverage n uses image n - 1; levels above the number of loaded images are skipped.
            If mCloud <= mCloudImages.Count Then
                pGraphics.DrawImage(mCloudImages(mCloud - 1), mX, mY, mW, mH)
            End If
        Next

    End Sub

    Private Function PercentWidth(pPercent As Single) As Single
        Return CSng(Me.ClientRectangle.Width / 180 * pPercent)
    End Function

    Private Function PercentHeight(pPercent As Single) As Single
        Return CSng(Me.ClientRectangle.Height / 90 * pPercent)
    End Function


End Class
End Namespace
