Imports System.IO
Imports System.Xml
Imports CalviTor.RealWeather.Library.Common.Environment
Imports CalviTor.RealWeather.Library.Common.Supporters

Namespace Data.Weather

    ''' <summary>
    ''' The weather of one download: all stations with their situations per forecast hour. The file is
    ''' a "collection" element with the date, holding one "Station" element per station with its
    ''' "hour" elements.
    ''' </summary>
    Public Class WeatherCollection

#Region "Fields"

        Private ReadOnly _Stations As New List(Of WeatherStation)
        Private ReadOnly _Situations As New Dictionary(Of Byte, List(Of WeatherSituation))
        Private Shared ReadOnly _Callbacks As New List(Of CollectionLoadedCallback)

#End Region

#Region "Types"

        ''' <summary>
        ''' Called with every collection that is loaded from a file or downloaded.
        ''' </summary>
        Public Delegate Sub CollectionLoadedCallback(ByVal pCollection As WeatherCollection)

        ''' <summary>
        ''' A collection file offered by the download server.
        ''' </summary>
        Public Class DownloadableCollectionInformation
            Public Property FileName As String = ""
            Public Property UtcDate As Date = Date.MinValue

            Public Sub New(ByVal pFile As RemoteStorageSupporter.RemoteStorageFileInfo)
                Me.FileName = pFile.Name
                Me.UtcDate = pFile.UtcDate
            End Sub
        End Class

#End Region

#Region "Properties"

        ''' <summary>
        ''' The time the weather of this collection is valid for (UTC).
        ''' </summary>
        Public Property CollectionDate As Date = Date.MinValue

        Public ReadOnly Property Stations As List(Of WeatherStation)
            Get
                Return Me._Stations
            End Get
        End Property

        ''' <summary>
        ''' The situations of all stations for one forecast hour; 0 gives the current ones.
        ''' </summary>
        Public ReadOnly Property Situations(Optional ByVal pForecastHours As Byte = 0) As List(Of WeatherSituation)
            Get
                If Not Me._Situations.ContainsKey(pForecastHours) Then Me._Situations.Add(pForecastHours, New List(Of WeatherSituation))
                Return Me._Situations(pForecastHours)
            End Get
        End Property

#End Region

#Region "Functions"

        Public Function GetStationByCode(ByVal pCode As String) As WeatherStation
            Return Me._Stations.Find(Function(qStation) qStation.Code = pCode)
        End Function

        ''' <summary>
        ''' The current situation nearest to pLocation; pDistance receives its distance in NM.
        ''' </summary>
        Public Function GetNearestCurrentSituation(ByVal pLocation As ILocation, Optional ByRef pDistance As Single = 0) As WeatherSituation
            Return DirectCast(GeographicalSupporter.GetNearestLocation(pLocation, Me.Situations(0), -1, -1, -1, pDistance), WeatherSituation)
        End Function

        ''' <summary>
        ''' The current situations from pMinimumDistance to pMaximumDistance NM away, nearest first.
        ''' </summary>
        Public Function GetNearestCurrentSituations(ByVal pLocation As ILocation, ByVal pMinimumDistance As Single, ByVal pMaximumDistance As Single) As List(Of WeatherSituation)
            Return (From qSituation In Me.Situations(0)
                    Let qDistance = GeographicalSupporter.GetDistance(pLocation, qSituation)
                    Where qDistance >= pMinimumDistance AndAlso qDistance <= pMaximumDistance
                    Order By qDistance
                    Select qSituation).ToList()
        End Function

        Public Sub Add(ByVal pSituation As WeatherSituation)
            If Not Me._Stations.Contains(pSituation.Station) Then Me._Stations.Add(pSituation.Station)
            Me.Situations(pSituation.ForecastHours).Add(pSituation)
        End Sub

        Public Shared Function Load(ByVal pFilePath As String) As WeatherCollection
            Dim lDocument As New XmlDocument()
            Dim lCollection As New WeatherCollection()
            Dim lStation As WeatherStation

            lDocument.XmlResolver = Nothing
            lDocument.Load(pFilePath)
            lCollection.CollectionDate = XmlConvert.ToDateTime(lDocument.DocumentElement.GetAttribute("date"), XmlDateTimeSerializationMode.Utc)
            For Each lStationElement As XmlElement In lDocument.DocumentElement.SelectNodes("Station")
                lStation = WeatherStation.FromXml(lStationElement)
                lCollection._Stations.Add(lStation)
                For Each lHourElement As XmlElement In lStationElement.SelectNodes("hour")
                    lCollection.Add(WeatherSituation.ParseSituation(lHourElement, lStation))
                Next
            Next

            For Each lCallback As CollectionLoadedCallback In _Callbacks
                lCallback(lCollection)
            Next
            Return lCollection
        End Function

        Public Sub Save(ByVal pFilePath As String)
            Dim lDocument As New XmlDocument()
            Dim lRoot As XmlElement = lDocument.CreateElement("collection")
            Dim lStationElement As XmlElement

            lRoot.SetAttribute("date", XmlConvert.ToString(Me.CollectionDate, XmlDateTimeSerializationMode.Utc))
            For Each lStation As WeatherStation In Me._Stations
                lStationElement = lStation.ToXml(lDocument)
                For Each lHour As Byte In Me._Situations.Keys.OrderBy(Function(qHour) qHour)
                    For Each lSituation As WeatherSituation In Me._Situations(lHour).Where(Function(qSituation) qSituation.Station Is lStation)
                        lStationElement.AppendChild(lSituation.ToXml(lDocument))
                    Next
                Next
                lRoot.AppendChild(lStationElement)
            Next
            lDocument.AppendChild(lRoot)
            lDocument.Save(pFilePath)
        End Sub

        ''' <summary>
        ''' Writes the collection for other programs into the data folder: the collection file for the
        ''' data exchange, and one report line per current situation for the ATC program.
        ''' </summary>
        Public Sub Export(ByVal pLock As Object, ByVal pExportDataExchange As Boolean, ByVal pExportProAtcX As Boolean)
            SyncLock pLock
                If pExportDataExchange Then Me.Save(CommonConfiguration.DataPath & "\WeatherExchange.xml")
                If pExportProAtcX Then
                    File.WriteAllLines(CommonConfiguration.DataPath & "\ProAtcXWeather.txt",
                                       From qSituation In Me.Situations(0) Select qSituation.BuildReport(Me.CollectionDate))
                End If
            End SyncLock
        End Sub

        ''' <summary>
        ''' Downloads the collection file (licence values are checked by the server), keeps it at
        ''' pFilePath and loads it.
        ''' </summary>
        Public Shared Function Download(ByVal pInformation As DownloadableCollectionInformation, ByVal pFilePath As String, ByVal pProductDerivateId As Guid, ByVal pSerialKey As String, ByVal pHardwareId As String, Optional ByVal pStatusDelegate As NetSupporter.UpdateDownloadStatus = Nothing) As WeatherCollection
            File.WriteAllBytes(pFilePath, RemoteStorageSupporter.DownloadFile(pInformation.FileName, pProductDerivateId, pSerialKey, pHardwareId, pStatusDelegate))
            Return Load(pFilePath)
        End Function

        Public Shared Sub RegisterCallback(ByVal pCallback As CollectionLoadedCallback)
            _Callbacks.Add(pCallback)
        End Sub

#End Region

    End Class

End Namespace
