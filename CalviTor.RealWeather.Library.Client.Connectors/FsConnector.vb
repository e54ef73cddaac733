' Base for connectors that reach the simulator through network bridges: the constructor builds one
' primary bridge client and a list of secondary ones from host:port strings. It also keeps the
' last failure for callers. It defines the exceptions connectors throw, each with a localized
' message, together with data-contract counterparts that carry only the message text.
Imports CalviTor.RealWeather.Library.Common
Imports System.Runtime.Serialization

Public MustInherit Class FsConnector

#Region " Variables and Constants "

''' <summary>
''' Written only by derived classes through the protected setter; EspConnector.QueryEvents, for
''' example, stores the failure that ended its loop here.
''' </summary>
Private mLastException As Exception = Nothing

Protected Property PrimaryNetworkBridgeClient As NetworkBridgeClient
Protected ReadOnly Property SecondaryNetworkBridgeClients As New List(Of NetworkBridgeClient)

Public Property LastException As Exception
    Get
        Return mLastException
    End Get
    Protected Set(value As Exception)
        mLastException = value
    End Set
End Property

#End Region
#Region " New "

''' <summary>
''' When pUseNetworkBridge is set, pNetworkBridgePort must parse as an integer, since CInt on the
''' default empty string throws. When it is not set, the primary client stays Nothing, the secondary
''' list stays empty and the other arguments are ignored.
''' </summary>
Public Sub New(pUseNetworkBridge As Boolean, Optional pNetworkBridgeHost As String = "", Optional pNetworkBridgePort As String = "", Optional pSecondaryNetworkBridges As String() = Nothing, Optional pNetworkBridgeTimeOut As Byte = 20)

    Me.PrimaryNetworkBridgeClient = Nothing
    Dim vClient As NetworkBridgeClient = Nothing

    If pUseNetworkBridge Then
        Me.PrimaryNetworkBridgeClient = NetworkBridgeClient.GetClient(pNetworkBridgeHost, CInt(pNetworkBridgePort), pNetworkBridgeTimeOut)

        If pSecondaryNetworkBridges IsNot Nothing Then
            For Each vBridge As String In pSecondaryNetworkBridges
                ' Each entry must be host:port. An entry without a colon throws
                ' IndexOutOfRangeException, and anything after a second colon is ignored.
                vClient = NetworkBridgeClient.GetClient(vBridge.Split(":"c)(0), CInt(vBridge.Split(":"c)(1)), pNetworkBridgeTimeOut)
                ' Duplicates, and the primary bridge itself, are skipped only when GetClient
                ' returns an equal client for the same host and port.
                If vClient IsNot Me.PrimaryNetworkBridgeClient AndAlso Not Me.SecondaryNetworkBridgeClients.Contains(vClient) Then
                    Me.SecondaryNetworkBridgeClients.Add(vClient)
                End If
            Next
        End If
    Else
        Me.PrimaryNetworkBridgeClient = Nothing
    End If

End Sub

#End Region
#Region " Exceptions "

''' <summary>
''' Its message is a localized resource string looked up by number, and the cause is wrapped as
''' InnerException.
''' </summary>
Public Class ConnectionException
    Inherits Exception

    Public Sub New(pInnerException As Exception)
        MyBase.New(ResourceStrings.Lookup(18370), pInnerException)
    End Sub
End Class

''' <summary>
''' Only Message is a data member, so the inner exception and stack trace of the matching exception
''' are not carried when this is serialized.
''' </summary>
<DataContract>
Public Class ConnectionWcfException
    <DataMember>
    Public Property Message As String = ""

    Public Sub New(pMessage As String)
        Me.Message = pMessage
    End Sub
End Class

Public Class CommunicationException
    Inherits Exception

    Public Sub New(pInnerException As Exception)
        MyBase.New(ResourceStrings.Lookup(17419), pInnerException)
    End Sub
End Class

<DataContract>
Public Class CommunicationWcfException
    <DataMember>
    Public Property Message As String = ""

    Public Sub New(pMessage As String)
        Me.Message = pMessage
    End Sub
End Class

''' <summary>
''' Thrown by EspConnector.WaitForData with no inner exception when the wait runs out.
''' </summary>
Public Class TimeOutException
    Inherits Exception

    Public Sub New(pInnerException As Exception)
        MyBase.New(ResourceStrings.Lookup(17487), pInnerException)
    End Sub
End Class

<DataContract>
Public Class TimeOutWcfException
    <DataMember>
    Public Property Message As String = ""

    Public Sub New(pMessage As String)
        Me.Message = pMessage
    End Sub
End Class

#End Region

End Class
