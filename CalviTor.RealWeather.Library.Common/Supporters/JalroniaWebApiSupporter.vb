Imports CalviTor.RealWeather.Library.Common.JalroniaWebApi, System.ServiceModel

Namespace Supporters
Public Class JalroniaWebApiSupporter
  ''' <summary>
  ''' Each call builds and opens a new SOAP client over basic HTTP, and every public method closes
  ''' it after its single request.
  ''' </summary>
  Private Shared Function CreateClient() As WebApiClient
    Dim soapBinding As New BasicHttpBinding
    Dim nas As New WebApiClient(soapBinding, New EndpointAddress("http://webapi.example/webapi.asmx"))
    With soapBinding
      .MaxReceivedMessageSize = Int32.MaxValue
      .ReaderQuotas.MaxArrayLength = Int32.MaxValue
    End With
    nas.Open()
    Return nas
  End Function

  Public Shared Function GetWeatherListing() As String
    Dim nas As WebApiClient = CreateClient()
    ' The raw listing reply is passed through PackingSupporter.mp, and that output is the returned
    ' string.
    Dim result As String = PackingSupporter.mp(nas.GetListing)
    nas.Close()
    Return result
  End Function

  Public Shared Function InitiateDownload(pProductDerivateId As Guid, pSerialKey As String, pHardwareId As String, pFileName As String) As String
    Dim nas As WebApiClient = CreateClient()
    ' Each text argument is wrapped in a one-element array before PackingSupporter.Pack, while the
    ' Guid goes through PackingSupporter.mn instead.
    Dim result As String = PackingSupporter.mp(nas.InitiateDownload(PackingSupporter.mn(pProductDerivateId), PackingSupporter.Pack(New String() {pSerialKey}), PackingSupporter.Pack(New String() {pHardwareId}), PackingSupporter.Pack(New String() {pFileName})))
    nas.Close()
    Return result
  End Function

  Public Shared Function GetDownloadLength(pRequestId As String) As Integer
    Dim nas As WebApiClient = CreateClient()
    Dim result As String = PackingSupporter.mp(nas.GetDownloadSize(PackingSupporter.Pack(New String() {pRequestId})))
    nas.Close()
    ' The size comes back as text, so CInt converts it, and a non-numeric or out-of-range reply
    ' throws.
    Return CInt(result)
  End Function

  Public Shared Function GetDownloadPortion(pRequestId As String, pOffset As Integer, pLength As Integer, pCloseRequest As Boolean) As Byte()
    Dim nas As WebApiClient = CreateClient()
    ' Offset and length are sent unpacked, the flag goes through PackingSupporter.mo, and the
    ' bytes are returned as received.
    Dim result As Byte() = nas.GetDownloadPortion(PackingSupporter.Pack(New String() {pRequestId}), pOffset, pLength, PackingSupporter.mo(pCloseRequest))
    nas.Close()
    Return result
  End Function
End Class
End Namespace
