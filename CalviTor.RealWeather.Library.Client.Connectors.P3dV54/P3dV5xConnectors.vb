' The engine's keys P3DV5.0 to P3DV5.3 talk to the simulator as P3DV5.4 does: each connector is a
' P3dV54Connector in its own namespace.

Namespace Global.CalviTor.RealWeather.Library.Client.Connectors.P3dV53
    Public Class P3dV53Connector
        Inherits P3dV54.P3dV54Connector

        Public Sub New(ByVal pUseNetworkBridge As Boolean, Optional ByVal pPrimaryNetworkBridgeHost As String = "", Optional ByVal pPrimaryNetworkBridgePort As String = "", Optional ByVal pSecondaryNetworkBridges As String() = Nothing, Optional ByVal pNetworkBridgeTimeOut As Byte = 20)
            MyBase.New(pUseNetworkBridge, pPrimaryNetworkBridgeHost, pPrimaryNetworkBridgePort, pSecondaryNetworkBridges, pNetworkBridgeTimeOut)
        End Sub
    End Class
End Namespace

Namespace Global.CalviTor.RealWeather.Library.Client.Connectors.P3dV52
    Public Class P3dV52Connector
        Inherits P3dV54.P3dV54Connector

        Public Sub New(ByVal pUseNetworkBridge As Boolean, Optional ByVal pPrimaryNetworkBridgeHost As String = "", Optional ByVal pPrimaryNetworkBridgePort As String = "", Optional ByVal pSecondaryNetworkBridges As String() = Nothing, Optional ByVal pNetworkBridgeTimeOut As Byte = 20)
            MyBase.New(pUseNetworkBridge, pPrimaryNetworkBridgeHost, pPrimaryNetworkBridgePort, pSecondaryNetworkBridges, pNetworkBridgeTimeOut)
        End Sub
    End Class
End Namespace

Namespace Global.CalviTor.RealWeather.Library.Client.Connectors.P3dV51
    Public Class P3dV51Connector
        Inherits P3dV54.P3dV54Connector

        Public Sub New(ByVal pUseNetworkBridge As Boolean, Optional ByVal pPrimaryNetworkBridgeHost As String = "", Optional ByVal pPrimaryNetworkBridgePort As String = "", Optional ByVal pSecondaryNetworkBridges As String() = Nothing, Optional ByVal pNetworkBridgeTimeOut As Byte = 20)
            MyBase.New(pUseNetworkBridge, pPrimaryNetworkBridgeHost, pPrimaryNetworkBridgePort, pSecondaryNetworkBridges, pNetworkBridgeTimeOut)
        End Sub
    End Class
End Namespace

Namespace Global.CalviTor.RealWeather.Library.Client.Connectors.P3dV50
    Public Class P3dV50Connector
        Inherits P3dV54.P3dV54Connector

        Public Sub New(ByVal pUseNetworkBridge As Boolean, Optional ByVal pPrimaryNetworkBridgeHost As String = "", Optional ByVal pPrimaryNetworkBridgePort As String = "", Optional ByVal pSecondaryNetworkBridges As String() = Nothing, Optional ByVal pNetworkBridgeTimeOut As Byte = 20)
            MyBase.New(pUseNetworkBridge, pPrimaryNetworkBridgeHost, pPrimaryNetworkBridgePort, pSecondaryNetworkBridges, pNetworkBridgeTimeOut)
        End Sub
    End Class
End Namespace
