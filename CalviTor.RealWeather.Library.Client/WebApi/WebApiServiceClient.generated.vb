' Declares the SOAP service contract that a WCF client channel or proxy uses to call the remote
' service. Each operation sends one request message object and receives one response message
' object. The SOAP action comes from the operation's OperationContract attribute. The interface
' holds no state and fixes no order of calls; it only fixes message types and action names, which
' must match the server's for a call to dispatch.
Option Strict On
Option Explicit On

Namespace WebApi
    
    ''' <summary>
    ''' Namespace sets the XML namespace of the contract's messages. ConfigurationName is the exact
    ''' contract name that an endpoint's contract setting in the configuration file must use; if the
    ''' two differ, a client built from configuration finds no endpoint for this interface.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://weatherdata.example/", ConfigurationName:="WebApi.WebApiServiceSoap")>  _
    Public Interface WebApiServiceSoap
        
        ''' <summary>
        ''' Action is sent as the SOAP action header, and it must equal the server's action for the
        ''' operation or the call faults. ReplyAction "*" accepts a reply with any action. Every
        ''' method here takes a single request object and returns a single response object rather
        ''' than bare parameters, so adding a field means changing those message types, not this
        ''' signature.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://weatherdata.example/GetCountries", ReplyAction:="*")>  _
        Function GetCountries(ByVal request As GetCountriesRequest) As GetCountriesResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://weatherdata.example/GetUserData", ReplyAction:="*")>  _
        Function GetUserData(ByVal request As GetUserDataRequest) As GetUserDataResponse
        
        ''' <summary>
        ''' Login validation is just another request and response exchange. Nothing in this contract
        ''' carries a session, so any identity the later calls need must travel inside their own
        ''' request objects.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://weatherdata.example/ValidateLogin", ReplyAction:="*")>  _
        Function ValidateLogin(ByVal request As ValidateLoginRequest) As ValidateLoginResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://weatherdata.example/GetProduct", ReplyAction:="*")>  _
        Function GetProduct(ByVal request As GetProductRequest) As GetProductResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://weatherdata.example/GetProductProperty", ReplyAction:="*")>  _
        Function GetProductProperty(ByVal request As GetProductPropertyRequest) As GetProductPropertyResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://weatherdata.example/GetProductDerivate", ReplyAction:="*")>  _
        Function GetProductDerivate(ByVal request As GetProductDerivateRequest) As GetProductDerivateResponse
        
        ''' <summary>
        ''' These two evaluation operations are independent calls. Nothing here links a registered
        ''' action to the remaining count; that link exists only on the service side.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://weatherdata.example/GetRemainingEvaluationActions", ReplyAction:="*")>  _
        Function GetRemainingEvaluationActions(ByVal request As GetRemainingEvaluationActionsRequest) As GetRemainingEvaluationActionsResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://weatherdata.example/RegisterEvaluationAction", ReplyAction:="*")>  _
        Function RegisterEvaluationAction(ByVal request As RegisterEvaluationActionRequest) As RegisterEvaluationActionResponse
        
        ''' <summary>
        ''' The order operations are separate calls through to CompleteOrder. The contract neither
        ''' ties them together nor enforces their sequence, so whatever identifies an order between
        ''' calls must be carried in the request and response types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://weatherdata.example/CreateOrder", ReplyAction:="*")>  _
        Function CreateOrder(ByVal request As CreateOrderRequest) As CreateOrderResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://weatherdata.example/AddOrderPosition", ReplyAction:="*")>  _
        Function AddOrderPosition(ByVal request As AddOrderPositionRequest) As AddOrderPositionResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://weatherdata.example/IsPaymentMethodAllowed", ReplyAction:="*")>  _
        Function IsPaymentMethodAllowed(ByVal request As IsPaymentMethodAllowedRequest) As IsPaymentMethodAllowedResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://weatherdata.example/ApplyCouponCode", ReplyAction:="*")>  _
        Function ApplyCouponCode(ByVal request As ApplyCouponCodeRequest) As ApplyCouponCodeResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://weatherdata.example/GetCouponCode", ReplyAction:="*")>  _
        Function GetCouponCode(ByVal request As GetCouponCodeRequest) As GetCouponCodeResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://weatherdata.example/IsVatActive", ReplyAction:="*")>  _
        Function IsVatActive(ByVal request As IsVatActiveRequest) As IsVatActiveResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://weatherdata.example/GetOrderTotal", ReplyAction:="*")>  _
        Function GetOrderTotal(ByVal request As GetOrderTotalRequest) As GetOrderTotalResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://weatherdata.example/SetPaymentData", ReplyAction:="*")>  _
        Function SetPaymentData(ByVal request As SetPaymentDataRequest) As SetPaymentDataResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://weatherdata.example/CompleteOrder", ReplyAction:="*")>  _
        Function CompleteOrder(ByVal request As CompleteOrderRequest) As CompleteOrderResponse
        
        ''' <summary>
        ''' Returns its result in the response message like the others, and adds no special
        ''' transport handling at the contract level.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://weatherdata.example/GetPayPalCheckoutLink", ReplyAction:="*")>  _
        Function GetPayPalCheckoutLink(ByVal request As GetPayPalCheckoutLinkRequest) As GetPayPalCheckoutLinkResponse
        
        ''' <summary>
        ''' The serial-key operations share no state in this contract. Each request must fully
        ''' describe the key it concerns.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://weatherdata.example/ActivateSerialKey", ReplyAction:="*")>  _
        Function ActivateSerialKey(ByVal request As ActivateSerialKeyRequest) As ActivateSerialKeyResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://weatherdata.example/RemoveActivations", ReplyAction:="*")>  _
        Function RemoveActivations(ByVal request As RemoveActivationsRequest) As RemoveActivationsResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://weatherdata.example/IsSerialKeyActivated", ReplyAction:="*")>  _
        Function IsSerialKeyActivated(ByVal request As IsSerialKeyActivatedRequest) As IsSerialKeyActivatedResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://weatherdata.example/GetSerialKeyStatus", ReplyAction:="*")>  _
        Function GetSerialKeyStatus(ByVal request As GetSerialKeyStatusRequest) As GetSerialKeyStatusResponse
        
    End Interface
    
End Namespace
