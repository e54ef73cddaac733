Imports CalviTor.RealWeather.Library.Common.Data.Weather
Imports CalviTor.RealWeather.Library.Common.Ui.Controls.Supporters

Namespace Ui.Controls.Mapping
''' <summary>
''' Stellt eine Wetterkarte dar.
''' </summary>
''' <remarks></remarks>
Public Class WeatherMap
    Inherits BaseControl


#Region "Construction and Destruction"


    Public Sub New()

        ' Standardwerte initialisieren.
        Me.MapMode = WeatherMapMode.Stations
        ' Without a collection, Render draws nothing.
        Me.WeatherCollection = Nothing

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

#End Region

#Region "Public Properties"

    Private _MapMode As WeatherMapMode
    ''' <summary>
    ''' Ruft den Darstellungsmodus ab oder legt diesen fest.
    ''' </summary>
    Public Property MapMode As WeatherMapMode
        Get
            Return Me._MapMode
        End Get
        Set(value As WeatherMapMode)
            ' Neither setter repaints. The caller has to invalidate the control for a change to
            ' appear.
            Me._MapMode = value
        End Set
    End Property

    Private _WeatherCollection As WeatherCollection
    ''' <summary>
    ''' Ruft den Wetterdatensatz ab oder legt diesen fest.
    ''' </summary>
    Public Property WeatherCollection As WeatherCollection
        Get
            Return Me._WeatherCollection
        End Get
        Set(value As WeatherCollection)
            Me._WeatherCollection = value
        End Set
    End Property

#End Region

#Region "Protected Methods"

    ''' <summary>
    ''' Stellt das Steuerelement dar.
    ''' </summary>
    ''' <param name="pGraphics"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub Render(ByVal pGraphics As System.Drawing.Graphics)

        'Prüfen, ob ein Datensatz zugewiesen wurde und
        'darstellbar ist.
        If Not Me.WeatherCollection Is Nothing Then
            ' Only Satellite mode draws anything. The default Stations mode leaves the control
            ' blank.
            Select Case Me.MapMode
                Case WeatherMapMode.Satellite
                    'Kartenmodus: Satellit
                    Me.DrawSatelliteMap(pGraphics)
            End Select 'Me.MapMode
        End If 'Not Me.WeatherCollection Is Nothing

    End Sub

#End Region

#Region "Private Drawing Methodes"

    ''' <summary>
    ''' Zeichnet eine Satellitenkarte der Erde.
    ''' </summary>
    ''' <param name="pGraphics">
    ''' Zeiger auf die zuweisbare <see cref="Graphics"/>-Instanz.
    ''' </param>
    ''' <remarks></remarks>
    Private Sub DrawSatelliteMap(ByVal pGraphics As Graphics)

        'Hintergrund zeichnen
        With Me.ClientRectangle
            Dim qW As Single = .Width
            Dim qH As Single = .Height
            Dim qImg As Bitmap = Nothing

            If Not qImg Is Nothing Then pGraphics.DrawImage(qImg, 0, 0, qW, qH)
        End With

        'iconen vorbereiten
        Dim cIcons As New List(Of Image)

        'Schleife: Alle Situationen im Datensatz mit Position.
        Dim qX As Single = 0
        Dim qY As Single = 0
        ' One map unit gives the icon size. At 429 by 150 pixels that is about 2.38 by 1.67
        ' pixels.
        Dim qIconW As Single = Me.PercentX(1)
        Dim qIconH As Single = Me.PercentY(1)
        Dim qIconWH As Single = qIconW / 2
        Dim qIconHH As Single = qIconH / 2
        For Each qSitu As WeatherSituation In Me.WeatherCollection.Situations

            'iconindex bestimmen.
            Dim qIcon As Byte = qSitu.GetMaximumCloudCoverage

            ' A coverage of 0 draws no icon. A coverage of n uses the icon at index n - 1.
            If qIcon <> 0 Then

                'Icon zeichnen
                qX = Me.PercentX(qSitu.Station.Longitude + 167)
                ' Longitudes -167 to 13 span the width, and latitudes 83 down to -7 span the
                ' height. For example, latitude 53 gives 30 units, which is 150 / 90 * 30 = 50
                ' pixels.
                qY = Me.PercentY(83 - qSitu.Station.Latitude)

                ' Subtracting half the icon size centres the icon on the station position.
                qX = qX - qIconWH
                qY = qY - qIconHH

                'icon zeichnen
                If qIcon <= cIcons.Count Then pGraphics.DrawImage(cIcons(qIcon - 1), qX, qY, qIconW, qIconH)

            End If 'qIcon <> 0

        Next 'qSitu As WeatherSituation In Me.WeatherCollection.Situations

    End Sub

    ''' <summary>
    ''' Berechnet X in Prozent.
    ''' </summary>
    ''' <param name="pX">Wert.</param>
    ''' <returns>Treffer.</returns>
    ''' <remarks></remarks>
    Private Function PercentX(ByVal pX As Single) As Single

        ' The full width covers 180 units.
        Return Me.ClientRectangle.Width / 180 * pX

    End Function

    ''' <summary>
    ''' Berechnet Y in Prozent.
    ''' </summary>
    ''' <param name="pY">Wert.</param>
    ''' <returns>Treffer.</returns>
    ''' <remarks></remarks>
    Private Function PercentY(ByVal pY As Single) As Single

        ' The full height covers 90 units.
        Return Me.ClientRectangle.Height / 90 * pY

    End Function

#End Region

End Class
End Namespace
