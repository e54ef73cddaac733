Imports System.Net
Imports System.Net.Sockets

Namespace Bridges

    ''' <summary>
    ''' Runs the network bridge stand-in (stubs/NetworkBridge) on a free loopback port for one test. Lines typed on
    ''' its console click a menu item ("click key") or close the simulator ("quit").
    ''' </summary>
    Friend NotInheritable Class StandInBridge
        Inherits StandInProgram

        Public ReadOnly Property Port As Integer

        ''' <param name="pAircraft">"latitude longitude" of the bridge's aircraft, or "" for its default.</param>
        Public Sub New(Optional pAircraft As String = "")
            Me.New(FreePort(), pAircraft)
        End Sub

        Private Sub New(pPort As Integer, pAircraft As String)
            MyBase.New("NetworkBridge", pPort, pAircraft)
            Port = pPort
        End Sub

        Public Shared Function FreePort() As Integer
            Dim lListener As New TcpListener(IPAddress.Loopback, 0)
            lListener.Start()
            FreePort = CType(lListener.LocalEndpoint, IPEndPoint).Port
            lListener.Stop()
        End Function

    End Class

End Namespace
