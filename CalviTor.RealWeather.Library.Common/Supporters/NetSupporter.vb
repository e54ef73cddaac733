Imports System.Net, System.IO, System.Windows.Forms

Namespace Supporters
Public Class NetSupporter

#Region "Methods"

#Region "FTP File Handling"
  ''' <summary>
  ''' Renames a file through FTP.
  ''' </summary>
  Public Shared Sub RenameFtpFile(pRemoteFilePath As String, pNewFileName As String, pUsername As String, pPassword As String)
    Dim ftp As FtpWebRequest = DirectCast(WebRequest.Create(pRemoteFilePath), FtpWebRequest)
    ftp.Method = "RENAME"
    ftp.Credentials = New NetworkCredential(pUsername, pPassword)
    ftp.RenameTo = pNewFileName
    Dim ftpResponse As FtpWebResponse = ftp.GetResponse
    ftpResponse.Close()
  End Sub

  ''' <summary>
  ''' Deletes a file through FTP.
  ''' </summary>
  Public Shared Sub DeleteFtpFile(pRemoteFilePath As String, pUsername As String, pPassword As String)
    Dim ftp As FtpWebRequest = DirectCast(WebRequest.Create(pRemoteFilePath), FtpWebRequest)
    ftp.Method = "DELE"
    ftp.Credentials = New NetworkCredential(pUsername, pPassword)
    Dim ftpResponse As FtpWebResponse = ftp.GetResponse
    ftpResponse.Close()
  End Sub

  ''' <summary>
  ''' Uploads a file through FTP.
  ''' </summary>
  Public Shared Sub FtpUpload(pLocalFilePath As String, pRemoteFilePath As String, pUsername As String, pPassword As String)
    Dim ftp As FtpWebRequest = DirectCast(WebRequest.Create(pRemoteFilePath), FtpWebRequest)
    Dim fileStream As Byte() = File.ReadAllBytes(pLocalFilePath)
    ftp.Method = "STOR"
    ftp.Credentials = New NetworkCredential(pUsername, pPassword)
    ftp.ContentLength = fileStream.Length
    ftp.UsePassive = True
    ftp.UseBinary = True
    ftp.KeepAlive = False
    ftp.ReadWriteTimeout = 2147483647
    ftp.Timeout = 2147483647
    Using requestStream As Stream = ftp.GetRequestStream
      requestStream.Write(fileStream, 0, fileStream.Length)
    End Using
    Dim ftpResponse As FtpWebResponse = ftp.GetResponse
    ftpResponse.Close()
  End Sub
#End Region

#Region "Downloading"
  Public Shared Function HttpDownload(pUrls As IEnumerable(Of String), pTimeOut As Integer, pRetries As Byte, Optional pStatusDelegate As UpdateDownloadStatus = Nothing) As Byte()
    Dim result As Byte() = Nothing
    Dim errors As New List(Of Exception)
    For Each url In pUrls
      Try
        result = Download(url, pTimeOut, pStatusDelegate)
        Return result
      Catch ex As Exception
        errors.Add(ex)
      End Try
    Next
    Throw New DownloadFailedException(String.Join(", ", pUrls), New AggregateException(errors))
  End Function

  Public Shared Function HttpDownload(pUrl As String, pTimeOut As Integer, pRetries As Byte, Optional pStatusDelegate As UpdateDownloadStatus = Nothing) As Byte()
    Dim retry As Integer = 0
    Dim result As Byte() = Nothing
TryDownload:
    Try
      retry += 1
      result = Download(pUrl, pTimeOut, pStatusDelegate)
    Catch ex As Exception
      If retry >= pRetries Then
        Throw New DownloadFailedException(pUrl, ex)
      End If
      GoTo TryDownload
    End Try
    Return result
  End Function

  Private Shared Function Download(pUrl As String, pTimeOut As Integer, Optional pStatusDelegate As UpdateDownloadStatus = Nothing) As Byte()
    Dim responseStream As Stream = Nothing
    Dim readStream As BinaryReader = Nothing
    Dim data As New List(Of Byte)
    Dim bytes(1024) As Byte
    Dim bytesRead As Integer = 0
    Dim totalBytesRead As Integer = 0
    Dim totalBytes As Integer = 0
    Try
      Dim request As HttpWebRequest = DirectCast(WebRequest.Create(pUrl), HttpWebRequest)
      request.Method = "GET"
      request.AllowAutoRedirect = True
      request.Timeout = CInt(pTimeOut * 1000)
      Dim response As HttpWebResponse = DirectCast(request.GetResponse, HttpWebResponse)
      totalBytes = CInt(response.ContentLength)
      responseStream = response.GetResponseStream
      readStream = New BinaryReader(responseStream)
      Do
        bytesRead = readStream.Read(bytes, 0, 1024)
        For i = 0 To bytesRead - 1
          data.Add(bytes(i))
          If pStatusDelegate IsNot Nothing Then
            Application.DoEvents()
          End If
        Next
        totalBytesRead += bytesRead
        If pStatusDelegate IsNot Nothing Then pStatusDelegate.Invoke(totalBytes, totalBytesRead)
      Loop While bytesRead <> 0
    Catch ex As Exception
      Throw New DownloadFailedException(pUrl, ex)
    Finally
      Try
        readStream.Close()
        responseStream.Close()
      Catch ex As Exception
      End Try
    End Try
    If data IsNot Nothing Then
      Return data.ToArray
    Else
      Return Nothing
    End If
  End Function

  Public Delegate Sub UpdateDownloadStatus(pTotalBytes As Integer, pDownloadedBytes As Integer)

  Public Class DownloadFailedException
    Inherits Exception
    Public Sub New(pUrl As String, pInnerException As Exception)
      MyBase.New("Download from '" & pUrl & "' failed.", pInnerException)
    End Sub
  End Class
#End Region

#End Region

End Class
End Namespace
