Imports System.ServiceModel

Imports CalviTor.RealWeather.Library.Common.Supporters.PackingSupporter
Imports CalviTor.RealWeather.Library.Common.JalroniaWebApi

Namespace Supporters

    Public Class JalroniaWebApiSupporter

        ''' <summary>
        ''' Each call builds, opens and closes its own client. The size quotas are raised to
        ''' Int32.MaxValue so that large listings and portions are not refused by the binding's
        ''' default limits. The address is the program's setting, the client endpoint of contract
        ''' JalroniaWebApi.IWebApi in its .config; without one it is the address below.
        ''' </summary>
        Private Shared Function GetWebApiClient() As WebApiClient
            Dim _Binding As New BasicHttpBinding()
            Dim _Address As New EndpointAddress("https://www.calvitor-realweather.com/WebApi/")
            Try
                _Address = New ChannelFactory(Of IWebApi)("*").Endpoint.Address
            Catch ex As InvalidOperationException
            End Try
            Dim _WebApiClient As New WebApiClient(_Binding, _Address)
            _Binding.MaxReceivedMessageSize = Int32.MaxValue
            _Binding.ReaderQuotas.MaxArrayLength = Int32.MaxValue
            _WebApiClient.Open()
            Return _WebApiClient
        End Function

        Public Shared Function GetWeatherListing() As String
            Dim _WebApiClient As WebApiClient = GetWebApiClient()
            Dim _Listing As String = String.Empty
            ' The listing arrives packed and is turned into text by UnpackToString. An exception
            ' from the service goes to the caller.
            _Listing = UnpackToString(_WebApiClient.GetListing())
            _WebApiClient.Close()
            Return _Listing
        End Function

        Public Shared Function InitiateDownload(ByVal pProductDerivateId As Guid, ByVal pSerialKey As String _
                                             , ByVal pHardwareId As String, ByVal pFileName As String) As String

            Dim _WebApiClient As WebApiClient = GetWebApiClient()
            Dim _DownloadRequestId As String = String.Empty
            ' The returned request id is the key for GetDownloadLength and GetDownloadPortion.
            _DownloadRequestId = UnpackToString(_WebApiClient.InitiateDownload(PackToBytes_Guid(pProductDerivateId), Pack(pSerialKey), Pack(pHardwareId), Pack(pFileName)))
            _WebApiClient.Close()
            Return _DownloadRequestId
        End Function

        Public Shared Function GetDownloadLength(ByVal pRequestId As String) As Integer
            Dim _WebApiClient As WebApiClient = GetWebApiClient()
            Dim _Length As String = String.Empty
            _Length = UnpackToString(_WebApiClient.GetDownloadSize(Pack(pRequestId)))
            _WebApiClient.Close()
            ' CInt throws if the decrypted text is not a number. The length is an Integer, so it
            ' can be at most Int32.MaxValue bytes.
            Return CInt(_Length)
        End Function

        Public Shared Function GetDownloadPortion(ByVal pRequestId As String, ByVal pOffset As Integer _
                                                  , ByVal pLength As Integer, ByVal pCloseRequest As Boolean) As Byte()
            Dim _WebApiClient As WebApiClient = GetWebApiClient()
            Dim _DownloadedPortion() As Byte
            ' Unlike the other calls, the portion bytes are returned as received. The close flag
            ' is sent through PackToBytes_Boolean rather than as a plain value.
            _DownloadedPortion = _WebApiClient.GetDownloadPortion(Pack(pRequestId), pOffset, pLength, PackToBytes_Boolean(pCloseRequest))
            _WebApiClient.Close()
            Return _DownloadedPortion
        End Function

    End Class

End Namespace
