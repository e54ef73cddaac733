Imports System.IO
Imports System.Net
Imports System.Windows.Forms

Namespace Supporters

    Public Class NetSupporter

        ''' <summary>
        ''' pTotalBytes comes from the response ContentLength and is -1 when the server sends no
        ''' length.
        ''' </summary>
        Public Delegate Sub UpdateDownloadStatus(pTotalBytes As Int32, pDownloadedBytes As Int32)

        ''' <summary>
        ''' Renames a file by using the FTP protocol.
        ''' </summary>
        ''' <param name="pRemoteFilePath">The path of the file to be renamed. e.g. ftp://www.test.com/file.in</param>
        ''' <param name="pNewFileName">The new name of the file. e.g. new_file.in</param>
        ''' <param name="pUsername">The FTP username for logging in.</param>
        ''' <param name="pPassword">The FTP password for logging in.</param>
        Public Shared Sub RenameFtpFile(ByVal pRemoteFilePath As String, ByVal pNewFileName As String, ByVal pUsername As String, ByVal pPassword As String)
            Dim _FtpRequest As FtpWebRequest = WebRequest.Create(pRemoteFilePath)
            _FtpRequest.Method = ChrW(82) & ChrW(101) & ChrW(110) & ChrW(97) & ChrW(109) & ChrW(101) '"RENAME"
            _FtpRequest.Credentials = New NetworkCredential(pUsername, pPassword)
            _FtpRequest.RenameTo = pNewFileName

            Dim _FtpResponse As FtpWebResponse = _FtpRequest.GetResponse
            _FtpResponse.Close()
        End Sub

        ''' <summary>
        ''' Deletes a file by using the FTP protocol.
        ''' </summary>
        ''' <param name="pRemoteFilePath">The path of the file to be deleted. e.g. ftp://www.test.com/file.in</param>
        ''' <param name="pUsername">The FTP username for logging in.</param>
        ''' <param name="pPassword">The FTP password for logging in.</param>
        Public Shared Sub DeleteFtpFile(ByVal pRemoteFilePath As String, ByVal pUsername As String, ByVal pPassword As String)
            Dim _FtpRequest As FtpWebRequest = WebRequest.Create(pRemoteFilePath)
            _FtpRequest.Method = ChrW(68) & ChrW(101) & ChrW(108) & ChrW(101) & ChrW(116) & ChrW(101) '"DELETE"
            _FtpRequest.Credentials = New NetworkCredential(pUsername, pPassword)

            Dim _FtpResponse As FtpWebResponse = _FtpRequest.GetResponse
            _FtpResponse.Close()
        End Sub

        ''' <summary>
        ''' Uploads a file by using the FTP protocol.
        ''' </summary>
        ''' <param name="pLocalFilePath">The path of the file to be uploaded. e.g. C:\File.out</param>
        ''' <param name="pRemoteFilePath">The path where the file should be stored. e.g. ftp://www.test.com/file.in</param>
        ''' <param name="pUsername">The FTP username for logging in.</param>
        ''' <param name="pPassword">The FTP password for logging in.</param>
        Public Shared Sub FtpUpload(ByVal pLocalFilePath As String, ByVal pRemoteFilePath As String, ByVal pUsername As String, ByVal pPassword As String)
            Dim _FtpRequest As FtpWebRequest = WebRequest.Create(pRemoteFilePath)
            ' The whole file is read into memory first, and ContentLength is set from its size.
            Dim _FileBuffer() As Byte = File.ReadAllBytes(pLocalFilePath)

            _FtpRequest.Method = ChrW(85) & ChrW(112) & ChrW(108) & ChrW(111) & ChrW(97) & ChrW(100) '"UPLOAD"
            _FtpRequest.Credentials = New NetworkCredential(pUsername, pPassword)
            _FtpRequest.ContentLength = _FileBuffer.Length
            _FtpRequest.UsePassive = True
            _FtpRequest.UseBinary = True
            _FtpRequest.KeepAlive = False
            _FtpRequest.ReadWriteTimeout = Int32.MaxValue
            ' Int32.MaxValue milliseconds is about 24.8 days, not an unlimited wait.
            _FtpRequest.Timeout = Int32.MaxValue

            Dim _FtpStream As Stream = _FtpRequest.GetRequestStream
            Try
                _FtpStream.Write(_FileBuffer, 0, _FileBuffer.Length)
            Finally
                _FtpStream.Close()
            End Try

            Dim _FtpResponse As FtpWebResponse = _FtpRequest.GetResponse
            _FtpResponse.Close()
        End Sub

        Public Class DownloadFailedException
            Inherits Exception

            Public Sub New(ByVal pUrl As String, ByVal pInnerException As Exception)
                MyBase.New(ChrW(70) & ChrW(97) & ChrW(105) & ChrW(108) & ChrW(101) & ChrW(100) & ChrW(32) & ChrW(116) _
                               & ChrW(111) & ChrW(32) & ChrW(100) & ChrW(111) & ChrW(119) & ChrW(110) & ChrW(108) _
                               & ChrW(111) & ChrW(97) & ChrW(100) & ChrW(32) & ChrW(102) & ChrW(114) & ChrW(111) _
                               & ChrW(109) & ChrW(32) & ChrW(39) & pUrl & ChrW(39) & ChrW(46), pInnerException)
            End Sub

        End Class

        Public Shared Function HttpDownload(ByVal pUrls As IEnumerable(Of String), ByVal pTimeOut As Integer _
                                            , ByVal pRetries As Byte, Optional ByVal pStatusDelegate As UpdateDownloadStatus = Nothing) As Byte()
            HttpDownload = Nothing

            Dim _Errors As New List(Of Exception)

            ' Each address is tried once, in order, and the first success is returned.
            For Each _Url As String In pUrls
                Try
                    HttpDownload = GetHtmlDownload(_Url, pTimeOut, pStatusDelegate)
                    Return HttpDownload
                Catch ex As Exception
                    _Errors.Add(ex)
                End Try
            Next

            ' The exception names every address and carries each address's error as its cause.
            Throw New DownloadFailedException(String.Join(", ", pUrls), New AggregateException(_Errors))
        End Function

        Public Shared Function HttpDownload(ByVal pUrl As String, ByVal pTimeOut As Integer _
                                            , ByVal pRetries As Byte, Optional ByVal pStatusDelegate As UpdateDownloadStatus = Nothing) As Byte()
            HttpDownload = Nothing
            Dim _Attempts As Integer = 0

            ' There is no pause between attempts. A pRetries of 0 or 1 means a single attempt, and
            ' 3 means up to 3 attempts in total.
            Do
                Try
                    _Attempts += 1
                    HttpDownload = GetHtmlDownload(pUrl, pTimeOut, pStatusDelegate)
                    Exit Do
                Catch ex As Exception
                    If _Attempts >= pRetries Then
                        ' The inner exception is the DownloadFailedException from GetHtmlDownload,
                        ' so the wrapping is nested.
                        Throw New DownloadFailedException(pUrl, ex)
                    End If
                End Try
            Loop
        End Function

        ''' <summary>
        ''' Downloads a web page by using the HTTP protocol.
        ''' </summary>
        ''' <param name="pUrl">The url of the file to be downloaded.</param>
        ''' <param name="pStatusDelegate">A delegate to update the current download status.</param>
        ''' <returns>The downloaded file.</returns>
        Private Shared Function GetHtmlDownload(ByVal pUrl As String, ByVal pTimeOut As Integer _
                                                , Optional ByVal pStatusDelegate As UpdateDownloadStatus = Nothing) As Byte()
            Dim _Stream As Stream = Nothing
            Dim _Reader As BinaryReader = Nothing
            Dim _ResultList As New List(Of Byte)
            ' The bound 1024 allocates 1025 elements, but each read fills at most 1024.
            Dim _Bytes(1024) As Byte
            Dim _BytesRead As Integer = 0
            Dim _BytesDownloaded As Integer = 0
            Dim _TotalDownloadSize As Integer = 0

            Try
                Dim _Request As HttpWebRequest = WebRequest.Create(pUrl)
                _Request.Method = ChrW(71) & ChrW(69) & ChrW(84) '"GET"
                _Request.AllowAutoRedirect = True
                ' pTimeOut is in seconds, so 30 gives 30000 ms. This limit covers getting the
                ' response, not the stream reads that follow.
                _Request.Timeout = pTimeOut * 1000

                Dim _Response As HttpWebResponse = _Request.GetResponse
                _TotalDownloadSize = _Response.ContentLength
                _Stream = _Response.GetResponseStream
                _Reader = New BinaryReader(_Stream)

                Do
                    ' Read returns 0 only at the end of the stream. That last pass still reports
                    ' status, with an unchanged count.
                    _BytesRead = _Reader.Read(_Bytes, 0, 1024)

                    For _Byte As Integer = 0 To _BytesRead - 1
                        _ResultList.Add(_Bytes(_Byte))

                        If pStatusDelegate IsNot Nothing Then
                            ' When a delegate is given, DoEvents runs once per byte so the form
                            ' keeps handling messages. Event handlers can run again during the
                            ' download.
                            Application.DoEvents()
                        End If
                    Next

                    _BytesDownloaded = _BytesDownloaded + _BytesRead

                    If pStatusDelegate IsNot Nothing Then
                        pStatusDelegate(_TotalDownloadSize, _BytesDownloaded)
                    End If
                Loop Until _BytesRead = 0
            Catch ex As Exception
                ' Every failure, including a timeout, is wrapped with the address.
                Throw New DownloadFailedException(pUrl, ex)
            Finally
                Try
                    ' If the request failed early, _Reader is Nothing and the exception is
                    ' swallowed. If _Reader.Close throws, _Stream.Close is skipped.
                    _Reader.Close()
                    _Stream.Close()
                Catch ex As Exception
                End Try
            End Try

            If _ResultList Is Nothing Then
                Return Nothing
            Else
                ' An empty body gives an empty array.
                Return _ResultList.ToArray
            End If
        End Function

    End Class

End Namespace
