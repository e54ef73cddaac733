' Declares a WCF service contract for a remote web API that a client proxy calls. Every operation
' takes and returns raw byte arrays, so the meaning of each payload is decoded elsewhere. The size
' and portion operations both take a request id, which lets a caller fetch one download in chunks
' by start index and length.
Namespace JalroniaWebApi
    
    ''' <summary>
    ''' ConfigurationName must match the contract name in the client endpoint configuration, and
    ''' regenerating the proxy overwrites edits here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="JalroniaWebApi.IWebApi")>  _
    Public Interface IWebApi
        
        ''' <summary>
        ''' The Action and ReplyAction URIs must equal the service's own, or the SOAP messages will
        ''' not dispatch.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IWebApi/GetListing", ReplyAction:="http://tempuri.org/IWebApi/GetListingResponse")>  _
        Function GetListing() As Byte()
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IWebApi/InitiateDownload", ReplyAction:="http://tempuri.org/IWebApi/InitiateDownloadResponse")>  _
        Function InitiateDownload(ByVal pProductDerivateId() As Byte, ByVal pSerialKey() As Byte, ByVal pHardwareId() As Byte, ByVal pFileName() As Byte) As Byte()
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IWebApi/GetDownloadSize", ReplyAction:="http://tempuri.org/IWebApi/GetDownloadSizeResponse")>  _
        Function GetDownloadSize(ByVal pRequestId() As Byte) As Byte()
        
        ''' <summary>
        ''' pCloseRequest is passed as bytes, not as a Boolean, alongside the chunk range.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IWebApi/GetDownloadPortion", ReplyAction:="http://tempuri.org/IWebApi/GetDownloadPortionResponse")>  _
        Function GetDownloadPortion(ByVal pRequestId() As Byte, ByVal pStartIndex As Integer, ByVal pLength As Integer, ByVal pCloseRequest() As Byte) As Byte()
    End Interface
    
End Namespace
