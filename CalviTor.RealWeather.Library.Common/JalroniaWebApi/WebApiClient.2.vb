' Proxies the IWebApi contract over WCF. The constructors choose how the endpoint is configured.
' Each operation passes its arguments unchanged to the ClientBase channel and returns the
' service's reply as raw bytes. Every argument and result is an opaque byte array, except the
' integer start index and length of a download portion, so any encoding belongs to the callers and
' the service. The DebuggerStepThrough attribute makes the debugger step over these members.
Namespace JalroniaWebApi
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class WebApiClient
    Inherits System.ServiceModel.ClientBase(Of CalviTor.RealWeather.Library.Common.JalroniaWebApi.IWebApi)
    Implements CalviTor.RealWeather.Library.Common.JalroniaWebApi.IWebApi
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Reads the binding and the address from the named endpoint in the application configuration.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub
    
    ''' <summary>
    ''' Keeps the named configuration's binding but replaces its address with the given string.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Needs no configuration file, because the binding and the address are both supplied directly.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub
    
    Public Function GetListing() As Byte() Implements CalviTor.RealWeather.Library.Common.JalroniaWebApi.IWebApi.GetListing
        Return MyBase.Channel.GetListing
    End Function
    
    Public Function InitiateDownload(ByVal pProductDerivateId() As Byte, ByVal pSerialKey() As Byte, ByVal pHardwareId() As Byte, ByVal pFileName() As Byte) As Byte() Implements CalviTor.RealWeather.Library.Common.JalroniaWebApi.IWebApi.InitiateDownload
        Return MyBase.Channel.InitiateDownload(pProductDerivateId, pSerialKey, pHardwareId, pFileName)
    End Function
    
    Public Function GetDownloadSize(ByVal pRequestId() As Byte) As Byte() Implements CalviTor.RealWeather.Library.Common.JalroniaWebApi.IWebApi.GetDownloadSize
        Return MyBase.Channel.GetDownloadSize(pRequestId)
    End Function
    
    Public Function GetDownloadPortion(ByVal pRequestId() As Byte, ByVal pStartIndex As Integer, ByVal pLength As Integer, ByVal pCloseRequest() As Byte) As Byte() Implements CalviTor.RealWeather.Library.Common.JalroniaWebApi.IWebApi.GetDownloadPortion
        Return MyBase.Channel.GetDownloadPortion(pRequestId, pStartIndex, pLength, pCloseRequest)
    End Function
End Class
End Namespace
