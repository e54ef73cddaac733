Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports CalviTor.RealWeather.Library.Client.Connectors

Namespace Bridges

    ''' <summary>
    ''' The connectors and engines in network bridge mode, against bridge stand-ins started by each test.
    ''' </summary>
    Public Class BridgeTests
        Implements IDisposable

        Public Sub Dispose() Implements IDisposable.Dispose
            NetworkBridgeClient.ClearCache()
        End Sub

        <Fact>
        Public Sub FsuipcConnectorReopensTheBridgeAfterClose()
            Using lBridge As New StandInBridge
                ' The primary listed again among the secondaries is the same bridge.
                Dim lConnector As New FsuipcConnector(True, "127.0.0.1", lBridge.Port.ToString, {"127.0.0.1:" & lBridge.Port}, 5)
                lConnector.Open("Fs9", 5)
                lConnector.Close()
                Assert.False(lConnector.IsOpen)
                lConnector.Open("Fs9", 5)
                Dim lRate As Guid = lConnector.ReadShort(&HC1A)
                lConnector.Process()
                Assert.Equal(256S, lConnector.GetShort(lRate))
            End Using
        End Sub

        <Fact>
        Public Sub ExceptionMessageReplyCarriesTheBridgesText()
            Using lBridge As New StandInBridge
                Dim lClient As NetworkBridgeClient = NetworkBridgeClient.GetClient("127.0.0.1", lBridge.Port, 5)
                lClient.Connect()
                Dim lError As Exception = Assert.Throws(Of NetworkBridgeClient.NetworkBridgeClientException)(Sub() lClient.Fsuipc_GetByte(Guid.NewGuid))
                Assert.Equal("FSUIPC is not open.", lError.InnerException.InnerException.Message)
            End Using
        End Sub

        <Fact>
        Public Sub SilentBridgeTimesOutAfterTheBridgeTimeOut()
            Dim lListener As New TcpListener(IPAddress.Loopback, 0)
            Dim lPort As Integer
            lListener.Start()
            lPort = CType(lListener.LocalEndpoint, IPEndPoint).Port
            ' Answers get_port with its own port, then takes the data connection and never replies.
            Dim lServer As New Thread(Sub()
                                          Dim lStream As NetworkStream = lListener.AcceptTcpClient().GetStream()
                                          Call New StreamReader(lStream).ReadLine()
                                          Call New StreamWriter(lStream) With {.AutoFlush = True}.WriteLine(lPort)
                                          lListener.AcceptTcpClient()
                                      End Sub) With {.IsBackground = True}
            lServer.Start()

            Dim lWatch As Stopwatch = Stopwatch.StartNew()
            Dim lError As Exception = Assert.Throws(Of FsConnector.ConnectionException)(Sub() Call New FsuipcConnector(True, "127.0.0.1", lPort.ToString, Nothing, 1).Open("Fs9", 5))
            Assert.IsType(Of IOException)(lError.InnerException.InnerException)
            Assert.InRange(lWatch.ElapsedMilliseconds, 900, 15000)
            lListener.Stop()
        End Sub

        <Fact>
        Public Sub RefusedBridgeFailsToConnect()
            Dim lError As Exception = Assert.Throws(Of FsConnector.ConnectionException)(Sub() Call New FsuipcConnector(True, "127.0.0.1", StandInBridge.FreePort().ToString, Nothing, 1).Open("Fs9", 5))
            Assert.IsType(Of SocketException)(lError.InnerException)
        End Sub

    End Class

End Namespace
