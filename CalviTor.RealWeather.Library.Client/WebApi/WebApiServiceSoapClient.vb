' Wraps a WCF client channel for the WebApiServiceSoap contract, inheriting endpoint setup and
' channel handling from ClientBase. Most operations appear twice. One member implements the
' interface with a message-contract Request object and hands it straight to the channel. A
' convenience overload builds the Request and its Body, copies its arguments into the Body fields,
' sends the Request back through the interface member, and returns the single result field of the
' response Body. Each call is synchronous, and the class keeps no state of its own beyond what
' ClientBase holds.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.ServiceModel
Imports System.ServiceModel.Channels

Namespace WebApi

  ''' <summary>
  ''' DebuggerStepThrough makes the debugger step over these members, so breakpoints belong in
  ''' callers or in the service. Every convenience overload passes its arguments through unchanged;
  ''' any encryption or packing of the byte arrays is left to the caller.
  ''' </summary>
  <DebuggerStepThrough(), _
   GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
  Public Class WebApiServiceSoapClient
    Inherits ClientBase(Of WebApiServiceSoap)
    Implements WebApiServiceSoap

    ''' <summary>
    ''' Reads the endpoint for this contract from the application configuration. ClientBase throws
    ''' if that configuration has no matching endpoint or has more than one.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Chooses a named endpoint element from configuration, for when several endpoints are defined
    ''' for this contract.
    ''' </summary>
    Public Sub New(endpointConfigurationName As String)
      MyBase.New(endpointConfigurationName)
    End Sub

    ''' <summary>
    ''' Takes binding and behaviour settings from the named configuration element, but sends calls
    ''' to remoteAddress instead of the configured address.
    ''' </summary>
    Public Sub New(endpointConfigurationName As String, remoteAddress As String)
      MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub

    Public Sub New(endpointConfigurationName As String, remoteAddress As EndpointAddress)
      MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub

    ''' <summary>
    ''' Needs no configuration file at all, because the binding and the address are both supplied in
    ''' code.
    ''' </summary>
    Public Sub New(binding As Binding, remoteAddress As EndpointAddress)
      MyBase.New(binding, remoteAddress)
    End Sub

#Region "User functions"

    ''' <summary>
    ''' EditorBrowsable Advanced can hide this message-level form from IntelliSense. ClientBase
    ''' creates the channel on first use, and communication errors and service faults surface here
    ''' as exceptions.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Function GetCountries(request As GetCountriesRequest) As GetCountriesResponse Implements WebApiServiceSoap.GetCountries
      Return MyBase.Channel.GetCountries(request)
    End Function

    ''' <summary>
    ''' Sends a request whose Body has no fields. If the service returns a response whose Body is
    ''' Nothing, reading the result field throws NullReferenceException.
    ''' </summary>
    Public Function GetCountries() As Byte()
      Dim inValue As New WebApi.GetCountriesRequest
      inValue.Body = New WebApi.GetCountriesRequestBody()
      ' The cast sends the call through the interface, which reaches the GetCountries(request)
      ' implementation above rather than this parameterless overload.
      Dim retVal As WebApi.GetCountriesResponse = CType(Me, WebApi.WebApiServiceSoap).GetCountries(inValue)
      Return retVal.Body.GetCountriesResult
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Function GetUserData(request As GetUserDataRequest) As GetUserDataResponse Implements WebApiServiceSoap.GetUserData
      Return MyBase.Channel.GetUserData(request)
    End Function

    ''' <summary>
    ''' The user name or e-mail is sent as a plain string, while the password travels as a byte
    ''' array that the caller has already prepared.
    ''' </summary>
    Public Function GetUserData(pEMailOrUserName As String, pPassword As Byte()) As Byte()
      Dim inValue As New WebApi.GetUserDataRequest()
      inValue.Body = New WebApi.GetUserDataRequestBody()
      inValue.Body.pEMailOrUserName = pEMailOrUserName
      inValue.Body.pPassword = pPassword
      Dim retVal As WebApi.GetUserDataResponse = CType(Me, WebApi.WebApiServiceSoap).GetUserData(inValue)
      Return retVal.Body.GetUserDataResult
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Function ValidateLogin(request As ValidateLoginRequest) As ValidateLoginResponse Implements WebApiServiceSoap.ValidateLogin
      Return MyBase.Channel.ValidateLogin(request)
    End Function

    ''' <summary>
    ''' Has the same parameter shape as GetUserData, so swapping the two calls still compiles. Only
    ''' the operation invoked on the service differs.
    ''' </summary>
    Public Function ValidateLogin(pEMailOrUserName As String, pPassword As Byte()) As Byte()
      Dim inValue As New WebApi.ValidateLoginRequest()
      inValue.Body = New WebApi.ValidateLoginRequestBody()
      inValue.Body.pEMailOrUserName = pEMailOrUserName
      inValue.Body.pPassword = pPassword
      Dim retVal As WebApi.ValidateLoginResponse = CType(Me, WebApi.WebApiServiceSoap).ValidateLogin(inValue)
      Return retVal.Body.ValidateLoginResult
    End Function

#End Region

#Region "Product functions"

    ''' <summary>
    ''' This implementation has a different name from the interface member. The class therefore
    ''' exposes GetProduct only as the String overload below, and the message-level form is
    ''' reachable only through the interface.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Function WebApi_WebApiServiceSoap_GetProduct(request As GetProductRequest) As GetProductResponse Implements WebApiServiceSoap.GetProduct
      Return MyBase.Channel.GetProduct(request)
    End Function

    Public Function GetProduct(pKey As String) As Byte()
      Dim request As New GetProductRequest
      request.Body = New GetProductRequestBody
      request.Body.pKey = pKey

      ' Without the cast, GetProduct(request) would not resolve, because the class has no public
      ' GetProduct that takes a GetProductRequest.
      Dim response As GetProductResponse = CType(Me, WebApiServiceSoap).GetProduct(request)
      Return response.Body.GetProductResult
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Function GetProductProperty(request As GetProductPropertyRequest) As GetProductPropertyResponse Implements WebApiServiceSoap.GetProductProperty
      Return MyBase.Channel.GetProductProperty(request)
    End Function

    ''' <summary>
    ''' The product id and property name are both byte arrays. Swapping them still compiles, so
    ''' argument order must match the service's expectation.
    ''' </summary>
    Public Function GetProductProperty(pProductId As Byte(), pPropertyName As Byte()) As Byte()
      Dim request As New GetProductPropertyRequest
      request.Body = New GetProductPropertyRequestBody
      request.Body.pProductId = pProductId
      request.Body.pPropertyName = pPropertyName

      ' This implementation keeps the interface member's name, so plain overload resolution picks
      ' the Request-typed GetProductProperty with no cast. The pattern is the same in every
      ' overload that calls X(request) directly.
      Dim response As GetProductPropertyResponse = GetProductProperty(request)
      Return response.Body.GetProductPropertyResult
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Function WebApi_WebApiServiceSoap_GetProductDerivate(request As GetProductDerivateRequest) As GetProductDerivateResponse Implements WebApiServiceSoap.GetProductDerivate
      Return MyBase.Channel.GetProductDerivate(request)
    End Function

    ''' <summary>
    ''' The type key is sent as a plain string. The returned bytes are passed back exactly as the
    ''' service sent them.
    ''' </summary>
    Public Function GetProductDerivate(pTypeKey As String) As Byte()
      Dim request As New GetProductDerivateRequest
      request.Body = New GetProductDerivateRequestBody
      request.Body.pTypeKey = pTypeKey

      ' A cast is needed here for the same reason as in GetProduct: the implementing member
      ' carries a prefixed name.
      Dim response As GetProductDerivateResponse = CType(Me, WebApiServiceSoap).GetProductDerivate(request)
      Return response.Body.GetProductDerivateResult
    End Function

#End Region

#Region "Evaluations functions"

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Function GetRemainingEvaluationActions(request As GetRemainingEvaluationActionsRequest) As GetRemainingEvaluationActionsResponse Implements WebApiServiceSoap.GetRemainingEvaluationActions
      Return MyBase.Channel.GetRemainingEvaluationActions(request)
    End Function

    ''' <summary>
    ''' Sends the product and processor ids and returns the service's answer as it arrives. Nothing
    ''' is recorded on the client side.
    ''' </summary>
    Public Function GetRemainingEvaluationActions(pProductId As Byte(), pProcessorId As Byte()) As Byte()
      Dim request As New GetRemainingEvaluationActionsRequest
      request.Body = New GetRemainingEvaluationActionsRequestBody
      request.Body.pProductId = pProductId
      request.Body.pProcessorId = pProcessorId

      Dim response As GetRemainingEvaluationActionsResponse = GetRemainingEvaluationActions(request)
      Return response.Body.GetRemainingEvaluationActionsResult
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Function RegisterEvaluationAction(request As RegisterEvaluationActionRequest) As RegisterEvaluationActionResponse Implements WebApiServiceSoap.RegisterEvaluationAction
      Return MyBase.Channel.RegisterEvaluationAction(request)
    End Function

    ''' <summary>
    ''' Has the same two byte-array parameters as GetRemainingEvaluationActions. Choosing the wrong
    ''' method still compiles, so callers must pick it deliberately.
    ''' </summary>
    Public Function RegisterEvaluationAction(pProductId As Byte(), pProcessorId As Byte()) As Byte()
      Dim request As New RegisterEvaluationActionRequest
      request.Body = New RegisterEvaluationActionRequestBody
      request.Body.pProductId = pProductId
      request.Body.pProcessorId = pProcessorId

      Dim response As RegisterEvaluationActionResponse = RegisterEvaluationAction(request)
      Return response.Body.RegisterEvaluationActionResult
    End Function

#End Region

#Region "Order functions"

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Function CreateOrder(request As CreateOrderRequest) As CreateOrderResponse Implements WebApiServiceSoap.CreateOrder
      Return MyBase.Channel.CreateOrder(request)
    End Function

    ''' <summary>
    ''' Only this overload takes typed values: Guid and Boolean fields are serialized as they are,
    ''' and strings are copied without checking. A Guid.Empty or Nothing is sent unchanged.
    ''' </summary>
    Public Function CreateOrder(pConnectedUserId As Guid, pEMailAddress As String, pFirstName As String, pLastName As String, pStreet As String, pZipCode As String, pCity As String, pState As String, pCountryId As Guid, pFastTrack As Boolean, pRegisteredMail As Boolean, pLanguageId As Guid) As Byte()
      Dim request As New CreateOrderRequest
      request.Body = New CreateOrderRequestBody
      request.Body.pConnectedUserId = pConnectedUserId
      request.Body.pEMailAddress = pEMailAddress
      request.Body.pFirstName = pFirstName
      request.Body.pLastName = pLastName
      request.Body.pStreet = pStreet
      request.Body.pZipCode = pZipCode
      request.Body.pCity = pCity
      request.Body.pState = pState
      request.Body.pCountryId = pCountryId
      request.Body.pFastTrack = pFastTrack
      request.Body.pRegisteredMail = pRegisteredMail
      request.Body.pLanguageId = pLanguageId

      ' Resolves to the Request-typed CreateOrder above, because the parameter type differs from
      ' this twelve-argument overload.
      Dim response As CreateOrderResponse = CreateOrder(request)
      Return response.Body.CreateOrderResult
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Function AddOrderPosition(request As AddOrderPositionRequest) As AddOrderPositionResponse Implements WebApiServiceSoap.AddOrderPosition
      Return MyBase.Channel.AddOrderPosition(request)
    End Function

    ''' <summary>
    ''' pAmount is a Byte, so a quantity must fit 0 to 255. Converting a larger Integer with CByte
    ''' throws OverflowException before any request is sent.
    ''' </summary>
    Public Function AddOrderPosition(pOrderId As Byte(), pProductDerivateId As Byte(), pAmount As Byte) As Byte()
      Dim request As New AddOrderPositionRequest
      request.Body = New AddOrderPositionRequestBody
      request.Body.pOrderId = pOrderId
      request.Body.pProductDerivateId = pProductDerivateId
      request.Body.pAmount = pAmount

      Dim response As AddOrderPositionResponse = AddOrderPosition(request)
      Return response.Body.AddOrderPositionResult
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Function IsPaymentMethodAllowed(request As IsPaymentMethodAllowedRequest) As IsPaymentMethodAllowedResponse Implements WebApiServiceSoap.IsPaymentMethodAllowed
      Return MyBase.Channel.IsPaymentMethodAllowed(request)
    End Function

    ''' <summary>
    ''' The payment method code is the one plain string here. The order id stays a byte array, as in
    ''' every other order call.
    ''' </summary>
    Public Function IsPaymentMethodAllowed(pOrderId As Byte(), pPaymentMethodeCode As String) As Byte()
      Dim request As New IsPaymentMethodAllowedRequest
      request.Body = New IsPaymentMethodAllowedRequestBody
      request.Body.pOrderId = pOrderId
      request.Body.pPaymentMethodeCode = pPaymentMethodeCode

      Dim response As IsPaymentMethodAllowedResponse = IsPaymentMethodAllowed(request)
      Return response.Body.IsPaymentMethodAllowedResult
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Function ApplyCouponCode(request As ApplyCouponCodeRequest) As ApplyCouponCodeResponse Implements WebApiServiceSoap.ApplyCouponCode
      Return MyBase.Channel.ApplyCouponCode(request)
    End Function

    ''' <summary>
    ''' Both the order id and the coupon code are byte arrays in the same parameter slot types, so
    ''' passing them in swapped order still compiles.
    ''' </summary>
    Public Function ApplyCouponCode(pOrderId As Byte(), pCouponCode As Byte()) As Byte()
      Dim request As New ApplyCouponCodeRequest
      request.Body = New ApplyCouponCodeRequestBody
      request.Body.pOrderId = pOrderId
      request.Body.pCouponCode = pCouponCode

      Dim response As ApplyCouponCodeResponse = ApplyCouponCode(request)
      Return response.Body.ApplyCouponCodeResult
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Function WebApi_WebApiServiceSoap_GetCouponCode(request As GetCouponCodeRequest) As GetCouponCodeResponse Implements WebApiServiceSoap.GetCouponCode
      Return MyBase.Channel.GetCouponCode(request)
    End Function

    ''' <summary>
    ''' Uses the prefixed-name implementation pattern, so the cast is required to reach the
    ''' message-level call.
    ''' </summary>
    Public Function GetCouponCode(pOrderId As Byte()) As Byte()
      Dim request As New GetCouponCodeRequest
      request.Body = New GetCouponCodeRequestBody
      request.Body.pOrderId = pOrderId

      Dim response As GetCouponCodeResponse = CType(Me, WebApiServiceSoap).GetCouponCode(request)
      Return response.Body.GetCouponCodeResult
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Function WebApi_WebApiServiceSoap_IsVatActive(request As IsVatActiveRequest) As IsVatActiveResponse Implements WebApiServiceSoap.IsVatActive
      Return MyBase.Channel.IsVatActive(request)
    End Function

    ''' <summary>
    ''' Returns the service's result bytes unchanged. Any conversion to a Boolean is up to the
    ''' caller.
    ''' </summary>
    Public Function IsVatActive(pOrderId As Byte()) As Byte()
      Dim request As New IsVatActiveRequest
      request.Body = New IsVatActiveRequestBody
      request.Body.pOrderId = pOrderId

      Dim response As IsVatActiveResponse = CType(Me, WebApiServiceSoap).IsVatActive(request)
      Return response.Body.IsVatActiveResult
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Function WebApi_WebApiServiceSoap_GetOrderTotal(request As GetOrderTotalRequest) As GetOrderTotalResponse Implements WebApiServiceSoap.GetOrderTotal
      Return MyBase.Channel.GetOrderTotal(request)
    End Function

    ''' <summary>
    ''' Sends only the order id. Whatever total the service computes arrives as opaque bytes.
    ''' </summary>
    Public Function GetOrderTotal(pOrderId As Byte()) As Byte()
      Dim request As New GetOrderTotalRequest
      request.Body = New GetOrderTotalRequestBody
      request.Body.pOrderId = pOrderId

      Dim response As GetOrderTotalResponse = CType(Me, WebApiServiceSoap).GetOrderTotal(request)
      Return response.Body.GetOrderTotalResult
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Function SetPaymentData(request As SetPaymentDataRequest) As SetPaymentDataResponse Implements WebApiServiceSoap.SetPaymentData
      Return MyBase.Channel.SetPaymentData(request)
    End Function

    ''' <summary>
    ''' All seven parameters are byte arrays, so the compiler cannot catch misordered arguments.
    ''' Each value is copied into the Body field of the same name.
    ''' </summary>
    Public Function SetPaymentData(pOrderId As Byte(), pType As Byte(), pCardType As Byte(), pCardOwner As Byte(), pCardNumber As Byte(), pCardValidUntil As Byte(), pCardCode As Byte()) As Byte()
      Dim request As New SetPaymentDataRequest
      request.Body = New SetPaymentDataRequestBody
      request.Body.pOrderId = pOrderId
      request.Body.pType = pType
      request.Body.pCardType = pCardType
      request.Body.pCardOwner = pCardOwner
      request.Body.pCardNumber = pCardNumber
      request.Body.pCardValidUntil = pCardValidUntil
      request.Body.pCardCode = pCardCode

      ' Resolves to the Request-typed SetPaymentData by parameter type. The implementing member
      ' shares the name, so no cast is needed.
      Dim response As SetPaymentDataResponse = SetPaymentData(request)
      Return response.Body.SetPaymentDataResult
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Function WebApi_WebApiServiceSoap_CompleteOrder(request As CompleteOrderRequest) As CompleteOrderResponse Implements WebApiServiceSoap.CompleteOrder
      Return MyBase.Channel.CompleteOrder(request)
    End Function

    ''' <summary>
    ''' Sends only the order id. Whether the order may be completed is decided by the service.
    ''' </summary>
    Public Function CompleteOrder(pOrderId As Byte()) As Byte()
      Dim request As New CompleteOrderRequest
      request.Body = New CompleteOrderRequestBody
      request.Body.pOrderId = pOrderId

      ' A cast is needed because the implementing member for CompleteOrder carries a prefixed
      ' name.
      Dim response As CompleteOrderResponse = CType(Me, WebApiServiceSoap).CompleteOrder(request)
      Return response.Body.CompleteOrderResult
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Function WebApi_WebApiServiceSoap_GetPayPalCheckoutLink(request As GetPayPalCheckoutLinkRequest) As GetPayPalCheckoutLinkResponse Implements WebApiServiceSoap.GetPayPalCheckoutLink
      Return MyBase.Channel.GetPayPalCheckoutLink(request)
    End Function

    ''' <summary>
    ''' Returns the result bytes unchanged. Any decoding into a usable link happens in the caller.
    ''' </summary>
    Public Function GetPayPalCheckoutLink(pOrderId As Byte()) As Byte()
      Dim request As New GetPayPalCheckoutLinkRequest
      request.Body = New GetPayPalCheckoutLinkRequestBody
      request.Body.pOrderId = pOrderId

      Dim response As GetPayPalCheckoutLinkResponse = CType(Me, WebApiServiceSoap).GetPayPalCheckoutLink(request)
      Return response.Body.GetPayPalCheckoutLinkResult
    End Function

#End Region

#Region "SerialKey functions"

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Function ActivateSerialKey(request As ActivateSerialKeyRequest) As ActivateSerialKeyResponse Implements WebApiServiceSoap.ActivateSerialKey
      Return MyBase.Channel.ActivateSerialKey(request)
    End Function

    ''' <summary>
    ''' Takes three byte arrays in the order derivate id, serial key, processor id.
    ''' IsSerialKeyActivated has the identical shape, so the two calls are interchangeable to the
    ''' compiler.
    ''' </summary>
    Public Function ActivateSerialKey(pProductDerivateId As Byte(), pSerialKey As Byte(), pProcessorId As Byte()) As Byte()
      Dim request As New ActivateSerialKeyRequest
      request.Body = New ActivateSerialKeyRequestBody
      request.Body.pProductDerivateId = pProductDerivateId
      request.Body.pSerialKey = pSerialKey
      request.Body.pProcessorId = pProcessorId

      Dim response As ActivateSerialKeyResponse = ActivateSerialKey(request)
      Return response.Body.ActivateSerialKeyResult
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Function RemoveActivations(request As RemoveActivationsRequest) As RemoveActivationsResponse Implements WebApiServiceSoap.RemoveActivations
      Return MyBase.Channel.RemoveActivations(request)
    End Function

    ''' <summary>
    ''' Needs no processor id, unlike ActivateSerialKey. What the service removes is determined by
    ''' the derivate id and the serial key alone.
    ''' </summary>
    Public Function RemoveActivations(pProductDerivateId As Byte(), pSerialKey As Byte()) As Byte()
      Dim request As New RemoveActivationsRequest
      request.Body = New RemoveActivationsRequestBody
      request.Body.pProductDerivateId = pProductDerivateId
      request.Body.pSerialKey = pSerialKey

      Dim response As RemoveActivationsResponse = RemoveActivations(request)
      Return response.Body.RemoveActivationsResult
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Function IsSerialKeyActivated(request As IsSerialKeyActivatedRequest) As IsSerialKeyActivatedResponse Implements WebApiServiceSoap.IsSerialKeyActivated
      Return MyBase.Channel.IsSerialKeyActivated(request)
    End Function

    ''' <summary>
    ''' Sends the same three fields as ActivateSerialKey but only queries them. Calling the wrong
    ''' one of the pair would change server state.
    ''' </summary>
    Public Function IsSerialKeyActivated(pProductDerivateId As Byte(), pSerialKey As Byte(), pProcessorId As Byte()) As Byte()
      Dim request As New IsSerialKeyActivatedRequest
      request.Body = New IsSerialKeyActivatedRequestBody
      request.Body.pProductDerivateId = pProductDerivateId
      request.Body.pSerialKey = pSerialKey
      request.Body.pProcessorId = pProcessorId

      Dim response As IsSerialKeyActivatedResponse = IsSerialKeyActivated(request)
      Return response.Body.IsSerialKeyActivatedResult
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Function GetSerialKeyStatus(request As GetSerialKeyStatusRequest) As GetSerialKeyStatusResponse Implements WebApiServiceSoap.GetSerialKeyStatus
      Return MyBase.Channel.GetSerialKeyStatus(request)
    End Function

    ''' <summary>
    ''' Shares the two-parameter shape of RemoveActivations. Only the operation invoked differs, so
    ''' the method name is the sole safeguard against a mix-up.
    ''' </summary>
    Public Function GetSerialKeyStatus(pProductDerivateId As Byte(), pSerialKey As Byte()) As Byte()
      Dim request As New GetSerialKeyStatusRequest
      request.Body = New GetSerialKeyStatusRequestBody
      request.Body.pProductDerivateId = pProductDerivateId
      request.Body.pSerialKey = pSerialKey

      Dim response As GetSerialKeyStatusResponse = GetSerialKeyStatus(request)
      Return response.Body.GetSerialKeyStatusResult
    End Function

#End Region

  End Class

End Namespace
