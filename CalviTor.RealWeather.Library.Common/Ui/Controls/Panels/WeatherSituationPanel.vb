' Fills a weather panel from one WeatherSituation. It shows a title with the station and date, an
' optional distance, and surface wind, visibility, precipitation, cloud layers, temperature and
' pressure. It also fills one row per upper-air wind and temperature layer. Display is the only
' entry point after construction, and it assigns each surface label afresh on every call. Format
' strings and units come from My.Resources and CommonConfiguration.Localize, so the code mainly
' chooses which pieces to join and which unit conversions to apply.
Imports CalviTor.RealWeather.Library.Common.Data.Weather
Imports CalviTor.RealWeather.Library.Common.Data.Weather.Phenomena
Imports CalviTor.RealWeather.Library.Common.Environment
Imports CalviTor.RealWeather.Library.Common.Ui.Controls.Texts

Namespace Ui.Controls.Panels
Partial Public Class WeatherSituationPanel

    Public Sub New()
        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' The caller supplies the UTC date, which is used both in the title and to build the
    ''' high-altitude title. The two Boolean flags only toggle visibility, so the distance and
    ''' upper-air text are still computed when hidden.
    ''' </summary>
    Public Sub Display(ByVal pSituation As WeatherSituation, ByVal pDistance As Single, ByVal pUtcDate As Date, ByVal pDisplayDistance As Boolean, ByVal pDisplayHighAltitude As Boolean)

        ' Holds the upper-air label found for the current layer inside the loop at the end.
        Dim xTxt As LocalizedLabel = Nothing
        Dim xTxtWindGust As String = ""
        ' Aliases whichever label is being extended so text can be appended with &= in place.
        Dim xTxtHdg As LocalizedLabel = Nothing
        lblTitle.Text = pSituation.Station.Caption & My.Resources.weatherSituationCtrl_in & pUtcDate.ToString(My.Resources.weatherSituationCtrl_aDate) & My.Resources.weatherSituationCtrl_aTitleSep
        'Distance
        lblDistance.Text = CommonConfiguration.Localize(My.Resources.weatherSituationCtrl_awayFrom, Convert.ToInt16(pDistance).ToString(My.Resources.weatherSituationCtrl_anAngle))
        lblDistance.Visible = pDisplayDistance
        'High Altitude Weather
        lblHighAltitudeTitle.Text = pSituation.HighAltitudeWeatherTitle(pUtcDate, False, False, False)
        ' Exactly one of the upper-air panel and the "no high altitude" label is visible at a
        ' time.
        pnlHighAltitude.Visible = pDisplayHighAltitude
        lblNoHighAltitude.Visible = Not pDisplayHighAltitude

        'Wind
        If pSituation.WindSpeed = 0 Then
            lblWind.Text = My.Resources.weatherSituationCtrl_aHDash
        Else
            xTxtWindGust = ""
            If pSituation.WindHasGusts Then
                ' The gust text starts with a space so it can be placed straight after the speed
                ' in the localized wind format, and it stays empty when there are no gusts.
                xTxtWindGust = Space(1) & CommonConfiguration.Localize(My.Resources.weatherSituationCtrl_atGusts, Nothing) & Space(1) & pSituation.WindGustSpeed.ToString(My.Resources.weatherSituationCtrl_aS)
            End If
            lblWind.Text = CommonConfiguration.Localize(My.Resources.weatherSituationCtrl_aVF, pSituation.WindDirection.ToString(My.Resources.weatherSituationCtrl_anAngle), pSituation.WindSpeed.ToString(My.Resources.weatherSituationCtrl_aS), xTxtWindGust)
            If pSituation.WindHasVariableDirection Then
                xTxtHdg = lblWind
                ' The variable-direction range is appended after a separator, so it follows the
                ' main wind text.
                xTxtHdg.Text &= My.Resources.weatherSituationCtrl_aSep & CommonConfiguration.Localize(My.Resources.weatherSituationCtrl_aVF4, pSituation.WindVariableDirectionFrom.ToString(My.Resources.weatherSituationCtrl_aS), pSituation.WindVariableDirectionTo.ToString(My.Resources.weatherSituationCtrl_aS))
            End If
        End If
        'Visibility
        If pSituation.Visibility < 10000 Then
            lblVisibility.Text = pSituation.Visibility.ToString(My.Resources.weatherSituationCtrl_aV) & My.Resources.weatherSituationCtrl_aM
        Else
            lblVisibility.Text = CDbl(pSituation.Visibility / 1000).ToString(My.Resources.weatherSituationCtrl_aV) & My.Resources.weatherSituationCtrl_aKM
        End If
        'Precipitation
        If pSituation.PrecipitationType = 0 Then
            lblPrecipitation.Text = My.Resources.weatherSituationCtrl_aHDash
        Else
            ' Type and strength are shown as their numeric byte values inside the resource
            ' delimiters, not as names.
            lblPrecipitation.Text = My.Resources.weatherSituationCtrl_aLP & CByte(pSituation.PrecipitationType).ToString & My.Resources.weatherSituationCtrl_aCI & CByte(pSituation.PrecipitationStrength).ToString & My.Resources.weatherSituationCtrl_aRP
        End If
        'Cloud Layers
        If pSituation.CloudLayers.Count = 0 Then
            lblClouds.Text = My.Resources.weatherSituationCtrl_aHDash
        Else
            lblClouds.Text = ""
            For Each xCloudLayer As CloudLayer In pSituation.SortedCloudLayers
                ' The separator is added only once text exists, so it appears between layers and
                ' never before the first one.
                If lblClouds.Text.Length > 0 Then
                    xTxtHdg = lblClouds
                    xTxtHdg.Text &= My.Resources.weatherSituationCtrl_aSep
                End If
                Select Case xCloudLayer.CloudCoverage
                    Case CloudCoverage.Few
                        xTxtHdg = lblClouds
                        xTxtHdg.Text &= My.Resources.weatherSituationCtrl_aFew
                    Case CloudCoverage.Scattered
                        xTxtHdg = lblClouds
                        xTxtHdg.Text &= My.Resources.weatherSituationCtrl_aScattered
                    Case CloudCoverage.Broken
                        xTxtHdg = lblClouds
                        xTxtHdg.Text &= My.Resources.weatherSituationCtrl_aBroken
                    Case CloudCoverage.Overcast
                        xTxtHdg = lblClouds
                        xTxtHdg.Text &= My.Resources.weatherSituationCtrl_aOvercast
                    Case CloudCoverage.Unknown
                        xTxtHdg = lblClouds
                        xTxtHdg.Text &= My.Resources.weatherSituationCtrl_aUnknown
                End Select
                ' Every layer ends with its cloud base and the feet-AMSL suffix, whichever
                ' coverage branch ran.
                xTxtHdg = lblClouds
                xTxtHdg.Text &= xCloudLayer.CloudBase.ToString(My.Resources.weatherSituationCtrl_aV) & My.Resources.weatherSituationCtrl_aFtAMSL
            Next
        End If
        'Temperature
        lblTemperature.Text = CommonConfiguration.Localize(My.Resources.weatherSituationCtrl_aTemp, pSituation.Temperature.ToString & My.Resources.weatherSituationCtrl_aDSC, pSituation.DewPoint.ToString & My.Resources.weatherSituationCtrl_aDSC) & My.Resources.weatherSituationCtrl_aSep & CommonConfiguration.Localize(My.Resources.weatherSituationCtrl_aTemp, CInt(pSituation.Temperature * 9 / 5 + 32).ToString & My.Resources.weatherSituationCtrl_aF, CInt(pSituation.DewPoint * 9 / 5 + 32).ToString & My.Resources.weatherSituationCtrl_aF)

        ' Hectopascals are divided by 33.86 to get inches of mercury, so 1013 gives about 29.92
        ' before formatting.
        lblPressure.Text = pSituation.Pressure.ToString & My.Resources.weatherSituationCtrl_aHpaS & (CDbl(pSituation.Pressure / 33.86)).ToString(My.Resources.weatherSituationCtrl_anINCHHG)
        For xLayerNo As Integer = 0 To pSituation.WindTemperatureLayers.Count - 1
            Dim xOtherCtrl As Control
            'Find the label of the layer
            For Each xOtherCtrl In pnlHighAltitude.Controls
                ' Relies on pnlHighAltitude holding a label whose name is the resource prefix, the
                ' layer index and the resource suffix, for every index up to
                ' WindTemperatureLayers.Count - 1.
                If xOtherCtrl.Name = My.Resources.weatherSituationCtrl_aLayer & xLayerNo.ToString & My.Resources.weatherSituationCtrl_aTxt1 Then
                    xTxt = CType(xOtherCtrl, LocalizedLabel)
                    Exit For
                End If
            Next
            ' Altitude is written first, then wind and temperature are appended, all into the one
            ' label for this layer.
            xTxt.Text = pSituation.WindTemperatureLayers(xLayerNo).Altitude.ToString(My.Resources.weatherSituationCtrl_aAltitude) & My.Resources.weatherSituationCtrl_aFt
            'Wind
            xTxt.Text &= pSituation.WindTemperatureLayers(xLayerNo).WindDirection.ToString(My.Resources.weatherSituationCtrl_aLayerAngle) & My.Resources.weatherSituationCtrl_aFors & pSituation.WindTemperatureLayers(xLayerNo).WindSpeed.ToString & My.Resources.weatherSituationCtrl_aKT
            'Temperature
            xTxt.Text &= pSituation.WindTemperatureLayers(xLayerNo).Temperature.ToString & My.Resources.weatherSituationCtrl_aLayerDSC
        Next
    End Sub

End Class
End Namespace
