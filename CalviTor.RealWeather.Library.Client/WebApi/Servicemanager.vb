' Defines two serializable request bodies for a web service under one XML namespace, each carrying
' a user identifier and a password as bytes. Callers fill one through its two-argument
' constructor, and the data contract serializer writes the identifier before the password,
' following their Order values.
Imports System.ServiceModel

Namespace WebApi

    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://weatherdata.example/"), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
   Partial Public Class GetUserDataRequestBody

        ''' <summary>
        ''' EmitDefaultValue False omits this element from the message when the value is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=0)> _
        Public pEMailOrUserName As String

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=1)> _
        Public pPassword() As Byte

        ''' <summary>
        ''' The parameterless form lets the serializer create an instance before filling its
        ''' members.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal pEMailOrUserName As String, ByVal pPassword() As Byte)
            MyBase.New()
            Me.pEMailOrUserName = pEMailOrUserName
            ' Stores the caller's array itself, not a copy, so later changes to it reach the
            ' message.
            Me.pPassword = pPassword
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://weatherdata.example/"), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
   Partial Public Class ValidateLoginRequestBody

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=0)> _
        Public pEMailOrUserName As String

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=1)> _
        Public pPassword() As Byte

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Same members and order as the user-data body, so both can be built from the same
        ''' credentials.
        ''' </summary>
        Public Sub New(ByVal pEMailOrUserName As String, ByVal pPassword() As Byte)
            MyBase.New()
            Me.pEMailOrUserName = pEMailOrUserName
            Me.pPassword = pPassword
        End Sub
    End Class

End Namespace
