' Lists the weather files on the download server and downloads one of them in chunks, using
' JalroniaWebApiSupporter for the requests. GetFilesHttp reads the date and time of each file from
' its name and returns the newest first. DownloadFile first starts a download to get a link, then
' asks for the total length, then fetches pieces until it has all the bytes. Failures are reported
' through the two nested exception types.
Namespace Supporters


    Public Class RemoteStorageSupporter

        Public Class WeatherDownloadFailedException : Inherits Exception
            Sub New(pInnerException As Exception)
                MyBase.New("Die Wetterdaten konnten auf dem Download-Server nicht zur Verfügung gestellt werden.", pInnerException)
            End Sub
        End Class
        Public Class WeatherDownloadNotAuthorizedException : Inherits Exception
            Sub New(pInnerException As Exception)
                MyBase.New("Die Daten konnten auf Grund einer fehlerhaften Autorisierung nicht geliefert werden.", pInnerException)
            End Sub
        End Class

        Public Class RemoteStorageFileInfo
            Property Name() As String = ""
            ''' <summary>
            ''' Takes the text after the last "/". If there is no "/", LastIndexOf gives -1, so the
            ''' whole name is returned.
            ''' </summary>
            ReadOnly Property FileName() As String
                Get
                    Return Name.Substring(Name.LastIndexOf("/") + 1)
                End Get
            End Property
            Property UtcDate() As Date = Now
            Sub New(ByVal pName As String, ByVal pUtcDate As Date)
                Name = pName
                UtcDate = pUtcDate
            End Sub
        End Class
        Public Shared Function GetFilesHttp(Optional pStatusDelegate As NetSupporter.UpdateDownloadStatus = Nothing) As IEnumerable(Of RemoteStorageFileInfo)
            Dim objUtcDate As DateTime
            Dim objWeathers As New List(Of RemoteStorageFileInfo)
            Dim strLines As String()
            Dim strValues As String() = Nothing
            Try
                ' The listing is split on carriage returns, and only lines containing ".txt" are
                ' used.
                strLines = JalroniaWebApiSupporter.GetWeatherListing.Split(Chr(13))
                For Each strLine In strLines
                    If strLine.Contains(".txt") Then
                        ' Takes the last path part, replaces ".txt" with "_", cuts at the first
                        ' ";" and splits on "_". The first five parts are then the year, month,
                        ' day, hour and minute. The full line is kept as the Name.
                        strValues = strLine.Substring(strLine.LastIndexOf("/") + 1).Replace(".txt", "_").Split(";")(0).Split("_")
                        objUtcDate = New Date(CType(strValues(0), Integer), CType(strValues(1), Integer), CType(strValues(2), Integer), CType(strValues(3), Integer), CType(strValues(4), Integer), 0)
                        objWeathers.Add(New RemoteStorageFileInfo(strLine, objUtcDate))
                    End If
                Next
                ' The files are sorted by that date and time, newest first.
                Return From qItem In objWeathers Select qItem Order By qItem.UtcDate Descending
            Catch ex As WeatherDownloadFailedException
                Throw
            End Try
        End Function

        Public Shared Function DownloadFile(ByVal pFileName As String, ByVal pProductDerivateId As Guid, ByVal pSerialKey As String, ByVal pHardwareId As String, Optional pStatusDelegate As NetSupporter.UpdateDownloadStatus = Nothing) As Byte()
            Dim strInitiatedLink As String = String.Empty
            Dim strPortionLength As String = CType(0, String)
            Dim strLength As String = ""
            Dim intLength As Int32 = 0
            Dim objDownload As New List(Of Byte)
            Dim objBytes() As Byte = Nothing
            Dim intFrom As Integer = 0
            Dim intTo As Integer = 0
            Dim intPacketLength As Integer = 0

            Try
                strInitiatedLink = JalroniaWebApiSupporter.InitiateDownload(pProductDerivateId, pSerialKey, pHardwareId, pFileName)
                ' The link text is checked without regard to case. "nauth" means authorisation
                ' failed, and "empty" means nothing could be provided.
                Select Case strInitiatedLink.ToLower
                    Case "nauth"
                        Throw New WeatherDownloadNotAuthorizedException(Nothing)
                    Case "empty"
                        Throw New WeatherDownloadFailedException(Nothing)
                End Select
                strLength = JalroniaWebApiSupporter.GetDownloadLength(strInitiatedLink)
                Select Case strLength.ToLower
                    Case "empty"
                        Throw New WeatherDownloadFailedException(Nothing)
                    Case Else : intLength = Convert.ToInt32(strLength)
                End Select
                intFrom = 0
                Do While intFrom < intLength
                    ' The chunks are 131072 bytes, with the last one cut short to fit. For
                    ' example, a length of 300000 gives chunks 0–131071, 131072–262143 and
                    ' 262144–299999. The fourth argument is True only for the final chunk. A
                    ' length of 0 skips the loop and returns an empty array.
                    intTo = intFrom + 131071
                    If intTo > intLength - 1 Then intTo = intLength - 1
                    intPacketLength = intTo - intFrom + 1
                    objBytes = JalroniaWebApiSupporter.GetDownloadPortion(strInitiatedLink, intFrom, intPacketLength, intTo = intLength - 1)
                    objDownload.AddRange(objBytes)
                    intFrom += intPacketLength
                    ' The status callback gets the total length and the number of bytes received
                    ' so far.
                    If pStatusDelegate IsNot Nothing Then pStatusDelegate(intLength, intFrom)
                Loop
                Return objDownload.ToArray
            Catch ex As WeatherDownloadNotAuthorizedException
                Throw
            Catch ex As Exception
                Throw New WeatherDownloadFailedException(Nothing)
            End Try
        End Function

    End Class

End Namespace
