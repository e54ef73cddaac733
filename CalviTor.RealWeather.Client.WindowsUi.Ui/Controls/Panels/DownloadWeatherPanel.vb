Imports CalviTor.RealWeather.Library.Common.Data.Weather
Imports CalviTor.RealWeather.Library.Common.Environment
Imports CalviTor.RealWeather.Library.Common.Supporters
Imports CalviTor.RealWeather.Library.Client.Licensing
Imports CalviTor.RealWeather.Library.Client.Environment
Imports CalviTor.RealWeather.Library.Common.Ui.Controls.Bars
Imports CalviTor.RealWeather.Library.Common.Ui.Controls.Stores
Imports CalviTor.RealWeather.Library.Common.Ui.Controls.Texts
Imports CalviTor.RealWeather.Library.Common.Ui.Controls.Forms

Namespace Controls.Panels
''' <summary>
''' Panel that runs a weather collection download and shows its progress in a box kept centred in
''' the panel.
''' </summary>
Public Class DownloadWeatherPanel

#Region "Initialization "

#Region " Constructor"

    ''' <summary>
    ''' Control constructor.
    ''' </summary>
    ''' <remarks>.</remarks>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub

#End Region

#End Region

#Region "Methods"

    ''' <summary>
    ''' Standard control initialisation.
    ''' </summary>
    ''' <remarks>.</remarks>
    Public Sub Initialize()

        ' Initialize progress bar.
        DownloadProgressBar.Value = 0
        ' The designer leaves the maximum at 0, so this gives the bar a 0 to 100 scale until the
        ' first status callback replaces it with the item total.
        DownloadProgressBar.MaximumValue = 100

    End Sub

    ''' <summary>
    ''' Do download an entire weather collection and show progression.
    ''' </summary>
    ''' <param name="pInfo" example="NOT STUB" >Weather matrix informations to download.</param>
    ''' <param name="pExportCommon" example="NOT STUB" >Indicate if exports of common weathers should be done</param>
    ''' <param name="pExportProAtcX" example="NOT STUB" >Indicate if a export of the complete collection into ProAtc should be done</param>
    ''' <returns>Downloaded collection.</returns>
    ''' <remarks>.</remarks>
    Public Function PerformDownload(ByVal pInfo As WeatherCollection.DownloadableCollectionInformation, _
                                    ByVal pExportCommon As Boolean, _
                                    ByVal pExportProAtcX As Boolean) As WeatherCollection

        ' Do collection download.
        Return WeatherCollection.Download(pInfo, _
                                          CommonConfiguration.WorkingPath & "\" & ClientConfiguration.LastDownloadedCollectionFilePath, _
                                          License.GetProductDerivate, _
                                          License.SerialKey, _
                                          License.HardwareId, _
                                          New NetSupporter.UpdateDownloadStatus(AddressOf NotifyDownloadStatusEvent))

    End Function

#Region " Printing Progression "

    ''' <summary>
    ''' Do show downloading of the entire collection for the given network call.
    ''' </summary>
    ''' <param name="pTotalItems">Total of items to download</param>
    ''' <param name="pProgression">Current item in download progress</param>
    ''' <remarks>.</remarks>
    Private Sub NotifyDownloadStatusEvent(ByVal pTotalItems As Integer, ByVal pProgression As Integer)

        'Set progress bar status.
        DownloadProgressBar.MaximumValue = pTotalItems
        ' Keep this order: the maximum is set first so each new value is checked against the
        ' current total rather than the previous one.
        DownloadProgressBar.Value = pProgression

        ' Pumps pending window messages so the bar repaints during the download, which also lets
        ' clicks and resizes run their handlers before the download returns.
        Windows.Forms.Application.DoEvents()

    End Sub

#End Region

#End Region

#Region "Event's handling"

    ''' <summary>
    ''' Event handles : Define location of dialog box, centered.
    ''' </summary>
    ''' <remarks>.</remarks>
    Private Sub Me_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' AutoCenter
        With ProgressPanel
            ' For example, client width 753 and box width 536 give 376.5 - 268 = 108.5, which CInt
            ' rounds to 108.
            .Left = CInt(Me.ClientRectangle.Width / 2 - .Width / 2)
            .Top = CInt(Me.ClientRectangle.Height / 2 - .Height / 2)
        End With

    End Sub

#End Region

End Class
End Namespace
