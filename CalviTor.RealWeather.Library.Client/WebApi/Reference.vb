' Defines the request bodies sent to a web service for product property lookups, evaluation action
' checks and registration, order creation, adding order positions, payment method checks and
' coupon codes. Each class only holds data: the DataContractSerializer writes its public fields as
' XML elements, in the contract namespace and in the member order its attributes fix. A caller
' fills a body through the parameterised constructor, or through the parameterless one followed by
' field assignments, before it is serialized. The classes share no state and need no particular
' call order.
Imports System.Runtime.Serialization
Imports System.ServiceModel
Imports System.CodeDom.Compiler


Namespace WebApi
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these members, and EditorBrowsable Advanced
    ''' hides the class from default IntelliSense lists. The contract namespace must match the one
    ''' the service reads, or the service will not recognise the serialized elements.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://weatherdata.example/")>  _
    Public Class GetProductPropertyRequestBody
        
        ''' <summary>
        ''' With EmitDefaultValue false, a Nothing array is left out of the message entirely rather
        ''' than sent as a nil element. A non-null array, even an empty one, is still written as
        ''' base64 text. Order 0 places it before the property name.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public pProductId() As Byte
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public pPropertyName() As Byte
        
        ''' <summary>
        ''' Leaves both arrays Nothing, so neither element is emitted until the fields are assigned.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Stores the caller's array references rather than copies, so changing those arrays after
        ''' construction changes what gets serialized.
        ''' </summary>
        Public Sub New(ByVal pProductId() As Byte, ByVal pPropertyName() As Byte)
            MyBase.New
            Me.pProductId = pProductId
            Me.pPropertyName = pPropertyName
        End Sub
    End Class
    
    ''' <summary>
    ''' Has the same shape as the property request, but its second element is the processor id.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://weatherdata.example/")>  _
    Public Class GetRemainingEvaluationActionsRequestBody
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public pProductId() As Byte
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public pProcessorId() As Byte
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal pProductId() As Byte, ByVal pProcessorId() As Byte)
            MyBase.New
            Me.pProductId = pProductId
            Me.pProcessorId = pProcessorId
        End Sub
    End Class
    
    ''' <summary>
    ''' Its members, orders and emit rules match GetRemainingEvaluationActionsRequestBody exactly.
    ''' Because no Name is set on the DataContract, only the class name tells the two contracts
    ''' apart on the wire.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://weatherdata.example/")>  _
    Public Class RegisterEvaluationActionRequestBody
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public pProductId() As Byte
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public pProcessorId() As Byte
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal pProductId() As Byte, ByVal pProcessorId() As Byte)
            MyBase.New
            Me.pProductId = pProductId
            Me.pProcessorId = pProcessorId
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://weatherdata.example/")>  _
    Public Class CreateOrderRequestBody
        
        ''' <summary>
        ''' Without EmitDefaultValue false, this Guid is always written, so an unassigned id is
        ''' still sent as a value and not left out.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=0)>  _
        Public pConnectedUserId As System.Guid
        
        ''' <summary>
        ''' The string fields are omitted only when Nothing. An empty string is still sent as an
        ''' empty element, so the two cases reach the service differently.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public pEMailAddress As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public pFirstName As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public pLastName As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public pStreet As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public pZipCode As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public pCity As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=7)>  _
        Public pState As String
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=8)>  _
        Public pCountryId As System.Guid
        
        ''' <summary>
        ''' Both Booleans are always emitted, so an unassigned flag reaches the service as False and
        ''' cannot be told apart from an explicit False.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=9)>  _
        Public pFastTrack As Boolean
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=10)>  _
        Public pRegisteredMail As Boolean
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=11)>  _
        Public pLanguageId As System.Guid
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Parameters follow the serialization order, 0 to 11. Guid and Boolean arguments cannot be
        ''' Nothing, so those elements are always present in the message.
        ''' </summary>
        Public Sub New(ByVal pConnectedUserId As System.Guid, ByVal pEMailAddress As String, ByVal pFirstName As String, ByVal pLastName As String, ByVal pStreet As String, ByVal pZipCode As String, ByVal pCity As String, ByVal pState As String, ByVal pCountryId As System.Guid, ByVal pFastTrack As Boolean, ByVal pRegisteredMail As Boolean, ByVal pLanguageId As System.Guid)
            MyBase.New
            Me.pConnectedUserId = pConnectedUserId
            Me.pEMailAddress = pEMailAddress
            Me.pFirstName = pFirstName
            Me.pLastName = pLastName
            Me.pStreet = pStreet
            Me.pZipCode = pZipCode
            Me.pCity = pCity
            Me.pState = pState
            Me.pCountryId = pCountryId
            Me.pFastTrack = pFastTrack
            Me.pRegisteredMail = pRegisteredMail
            Me.pLanguageId = pLanguageId
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://weatherdata.example/")>  _
    Public Class AddOrderPositionRequestBody
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public pOrderId() As Byte
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public pProductDerivateId() As Byte
        
        ''' <summary>
        ''' A Byte only holds 0 to 255. A wider integer such as 300 fails its conversion before it
        ''' reaches this field, and 0 is still emitted because EmitDefaultValue is not disabled
        ''' here.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>  _
        Public pAmount As Byte
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal pOrderId() As Byte, ByVal pProductDerivateId() As Byte, ByVal pAmount As Byte)
            MyBase.New
            Me.pOrderId = pOrderId
            Me.pProductDerivateId = pProductDerivateId
            Me.pAmount = pAmount
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://weatherdata.example/")>  _
    Public Class IsPaymentMethodAllowedRequestBody
        
        ''' <summary>
        ''' The order id is a byte array and is omitted when Nothing, as in the other order-related
        ''' bodies.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public pOrderId() As Byte
        
        ''' <summary>
        ''' Unlike the byte-array identifiers elsewhere, the payment method code travels as a plain
        ''' string and is omitted only when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public pPaymentMethodeCode As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Assigns both values as given. A Nothing argument simply drops that element from the
        ''' message.
        ''' </summary>
        Public Sub New(ByVal pOrderId() As Byte, ByVal pPaymentMethodeCode As String)
            MyBase.New
            Me.pOrderId = pOrderId
            Me.pPaymentMethodeCode = pPaymentMethodeCode
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://weatherdata.example/")>  _
    Public Class ApplyCouponCodeRequestBody
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public pOrderId() As Byte
        
        ''' <summary>
        ''' The coupon code is carried as raw bytes, so the caller chooses its encoding before
        ''' building the body. Nothing omits the element, and an empty array sends empty base64
        ''' text.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public pCouponCode() As Byte
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal pOrderId() As Byte, ByVal pCouponCode() As Byte)
            MyBase.New
            Me.pOrderId = pOrderId
            Me.pCouponCode = pCouponCode
        End Sub
    End Class
End Namespace
