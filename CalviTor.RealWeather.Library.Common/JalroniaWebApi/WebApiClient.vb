' A WCF client proxy for the IWebApi service contract. Each operation forwards its arguments
' unchanged to the channel that ClientBase builds from the chosen endpoint and returns the
' service's reply. Every operation exchanges raw byte arrays, apart from the start index and
' length of GetDownloadPortion, so encoding and meaning are left to the caller and the service.
Option Strict On
Option Explicit On

Namespace JalroniaWebApi
''' <summary>
''' DebuggerStepThrough makes the debugger step over these pass-through members.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class WebApiClient
    Inherits Global.System.ServiceModel.ClientBase(Of CalviTor.RealWeather.Library.Common.JalroniaWebApi.IWebApi)
    Implements CalviTor.RealWeather.Library.Common.JalroniaWebApi.IWebApi
    
    ''' <summary>
    ''' Uses the single endpoint for IWebApi declared in the application configuration; ClientBase
    ''' throws if there is none or more than one.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub
    
    ''' <summary>
    ''' Takes binding settings from the named configuration endpoint but sends calls to the given
    ''' address.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As Global.System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Needs no configuration file; binding and address are fully supplied by the caller.
    ''' </summary>
    Public Sub New(ByVal binding As Global.System.ServiceModel.Channels.Binding, ByVal remoteAddress As Global.System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' The channel is opened on first use; communication failures surface here as WCF exceptions.
    ''' </summary>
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
