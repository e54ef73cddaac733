' Defines the request bodies a service client sends for five operations: setting payment data,
' activating a serial key, removing activations, checking whether a key is activated and getting a
' key's status. Each class is a data contract whose public byte-array fields become child elements
' in the sequence set by their Order values. Callers fill a body through its full constructor or
' by setting fields directly. The classes share no state and need no particular call order.
Namespace WebApi
    
    ''' <summary>
    ''' The contract name and namespace given here, not the class name, decide the element names in
    ''' the message, so changing either makes bodies stop matching the other side of the contract.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="SetPaymentDataRequestBody", [Namespace]:="http://weatherdata.example/")>  _
    Public Class SetPaymentDataRequestBody
        
        ''' <summary>
        ''' EmitDefaultValue false leaves a Nothing array out of the message entirely rather than
        ''' sending an empty element. IsRequired false lets a body that lacks the element
        ''' deserialize with the field left Nothing. Orders 0 to 6 fix the element sequence as order
        ''' id, type, card type, owner, number, valid-until and code.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0, IsRequired:=false)>  _
        Public pOrderId() As Byte
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1, IsRequired:=false)>  _
        Public pType() As Byte
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2, IsRequired:=false)>  _
        Public pCardType() As Byte
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3, IsRequired:=false)>  _
        Public pCardOwner() As Byte
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4, IsRequired:=false)>  _
        Public pCardNumber() As Byte
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5, IsRequired:=false)>  _
        Public pCardValidUntil() As Byte
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6, IsRequired:=false)>  _
        Public pCardCode() As Byte
        
        ''' <summary>
        ''' Leaves all seven fields Nothing, so a body sent without setting any field serializes
        ''' with no child elements.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Stores each caller's array reference rather than a copy, so changing an array after
        ''' construction changes what is sent. A Nothing argument leaves that element out of the
        ''' message.
        ''' </summary>
        Public Sub New(ByVal pOrderId() As Byte, ByVal pType() As Byte, ByVal pCardType() As Byte, ByVal pCardOwner() As Byte, ByVal pCardNumber() As Byte, ByVal pCardValidUntil() As Byte, ByVal pCardCode() As Byte)
            MyBase.New
            Me.pOrderId = pOrderId
            Me.pType = pType
            Me.pCardType = pCardType
            Me.pCardOwner = pCardOwner
            Me.pCardNumber = pCardNumber
            Me.pCardValidUntil = pCardValidUntil
            Me.pCardCode = pCardCode
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ActivateSerialKeyRequestBody", [Namespace]:="http://weatherdata.example/")>  _
    Public Class ActivateSerialKeyRequestBody
        
        ''' <summary>
        ''' Orders 0 to 2 place the elements as product derivate id, serial key, then processor id.
        ''' Any field left Nothing is omitted instead of sent empty.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0, IsRequired:=false)>  _
        Public pProductDerivateId() As Byte
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1, IsRequired:=false)>  _
        Public pSerialKey() As Byte
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2, IsRequired:=false)>  _
        Public pProcessorId() As Byte
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The arguments follow the same order as the Order values, and each array is kept by
        ''' reference.
        ''' </summary>
        Public Sub New(ByVal pProductDerivateId() As Byte, ByVal pSerialKey() As Byte, ByVal pProcessorId() As Byte)
            MyBase.New
            Me.pProductDerivateId = pProductDerivateId
            Me.pSerialKey = pSerialKey
            Me.pProcessorId = pProcessorId
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RemoveActivationsRequestBody", [Namespace]:="http://weatherdata.example/")>  _
    Public Class RemoveActivationsRequestBody
        
        ''' <summary>
        ''' Has the same two fields and orders as GetSerialKeyStatusRequestBody, but the distinct
        ''' contract name keeps the two bodies from being interchangeable in a message.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0, IsRequired:=false)>  _
        Public pProductDerivateId() As Byte
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1, IsRequired:=false)>  _
        Public pSerialKey() As Byte
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Stores both arrays by reference. Passing Nothing for the serial key, for example, sends
        ''' only the product derivate id element.
        ''' </summary>
        Public Sub New(ByVal pProductDerivateId() As Byte, ByVal pSerialKey() As Byte)
            MyBase.New
            Me.pProductDerivateId = pProductDerivateId
            Me.pSerialKey = pSerialKey
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="IsSerialKeyActivatedRequestBody", [Namespace]:="http://weatherdata.example/")>  _
    Public Class IsSerialKeyActivatedRequestBody
        
        ''' <summary>
        ''' Uses the same three fields and orders as ActivateSerialKeyRequestBody. Only the contract
        ''' name tells the two messages apart.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0, IsRequired:=false)>  _
        Public pProductDerivateId() As Byte
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1, IsRequired:=false)>  _
        Public pSerialKey() As Byte
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2, IsRequired:=false)>  _
        Public pProcessorId() As Byte
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Stores all three arrays by reference. A Nothing processor id drops that element, leaving
        ''' the body with two elements.
        ''' </summary>
        Public Sub New(ByVal pProductDerivateId() As Byte, ByVal pSerialKey() As Byte, ByVal pProcessorId() As Byte)
            MyBase.New
            Me.pProductDerivateId = pProductDerivateId
            Me.pSerialKey = pSerialKey
            Me.pProcessorId = pProcessorId
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="GetSerialKeyStatusRequestBody", [Namespace]:="http://weatherdata.example/")>  _
    Public Class GetSerialKeyStatusRequestBody
        
        ''' <summary>
        ''' Orders 0 and 1 send the product derivate id before the serial key. A field left Nothing
        ''' is not written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0, IsRequired:=false)>  _
        Public pProductDerivateId() As Byte
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1, IsRequired:=false)>  _
        Public pSerialKey() As Byte
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Assigns both arrays without copying them, so callers should not change them before the
        ''' body is serialized.
        ''' </summary>
        Public Sub New(ByVal pProductDerivateId() As Byte, ByVal pSerialKey() As Byte)
            MyBase.New
            Me.pProductDerivateId = pProductDerivateId
            Me.pSerialKey = pSerialKey
        End Sub
    End Class
End Namespace
