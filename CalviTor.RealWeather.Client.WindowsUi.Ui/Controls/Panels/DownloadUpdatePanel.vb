' Downloads a file over HTTP, decrypts it and writes it to disk, showing progress on a bar, and
' keeps the progress panel centred in the control. Initialize resets the bar to 0 of 100.
' PerformDownload passes the progress handler as a callback, so each report rescales the bar.
#Region " Imports "

Imports System.IO
Imports CalviTor.RealWeather.Library.Common.Ui.Controls.Texts
Imports CalviTor.RealWeather.Library.Common.Ui.Controls.Bars
Imports CalviTor.RealWeather.Library.Common.Supporters.NetSupporter
Imports CalviTor.RealWeather.Library.Common.Supporters

#End Region


Namespace Controls.Panels
Public Class DownloadUpdatePanel

#Region " Constructors "

  Public Sub New()
    InitializeComponent()
  End Sub

#End Region


#Region " Public methods "

  Public Sub Initialize()
    DownloadProgressBar.Value = 0
    DownloadProgressBar.MaximumValue = 100
  End Sub


  ''' <summary>
  ''' Returns True whenever it finishes. Exceptions from the download, decryption or write are not
  ''' caught here.
  ''' </summary>
  Public Function PerformDownload(ByVal pUrl As String, ByVal pLocalFilePath As String) As Boolean
    Dim lFileContent() As Byte = Nothing
    lFileContent = NetSupporter.HttpDownload(pUrl, 30, 2, AddressOf ProcessafterFileDownload_UpdateFileDownloadProgressBar)
    File.WriteAllBytes(pLocalFilePath, EncryptionSupporter.Decrypt(lFileContent))
    Return True
  End Function

#End Region


#Region " An Update download events "

#Region " AfterFileDownload "

  Private Sub ProcessafterFileDownload_UpdateFileDownloadProgressBar(pTotalBytesToDownload As Integer, pTotalBytesRead As Integer)
    DownloadProgressBar.MaximumValue = pTotalBytesToDownload
    DownloadProgressBar.Value = pTotalBytesRead
    ' Processes pending window messages so the updated bar can repaint while the download is in
    ' progress.
    Windows.Forms.Application.DoEvents()
  End Sub

#End Region

#End Region


#Region " Form-related events "

  Private Sub Me_Resize(sender As Object, e As EventArgs) Handles Me.Resize
    With ProgressPanel
      ' Example: a client width of 400 and a panel width of 100 give Left = 150.
      .Left = CInt((ClientRectangle.Width / 2) - (.Width / 2))
      .Top = CInt((ClientRectangle.Height / 2) - (.Height / 2))
    End With
  End Sub

#End Region


End Class
End Namespace
