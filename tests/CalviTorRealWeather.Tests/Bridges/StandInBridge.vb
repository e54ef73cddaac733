Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Namespace Bridges

    ''' <summary>
    ''' Runs the network bridge stand-in (stubs/NetworkBridge) on a free loopback port for one test. Lines typed on
    ''' its console click a menu item ("click key") or close the simulator ("quit").
    ''' </summary>
    Friend NotInheritable Class StandInBridge
        Implements IDisposable

        Private ReadOnly mProcess As Process
        Private ReadOnly mReady As New ManualResetEventSlim

        Public ReadOnly Property Port As Integer = FreePort()

        ''' <param name="pAircraft">"latitude longitude" of the bridge's aircraft, or "" for its default.</param>
        Public Sub New(Optional pAircraft As String = "")
            mProcess = New Process With {.StartInfo = New ProcessStartInfo("dotnet", """" & BridgeDll() & """ " & Port & " " & pAircraft) With {
                .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}}
            AddHandler mProcess.OutputDataReceived, Sub(sender, e) If e.Data = "listening " & Port Then mReady.Set()
            mProcess.Start()
            mProcess.BeginOutputReadLine()
            If Not mReady.Wait(60000) Then Throw New TimeoutException("The bridge stand-in did not start.")
        End Sub

        Public Sub Type(pLine As String)
            mProcess.StandardInput.WriteLine(pLine)
        End Sub

        Public Shared Function FreePort() As Integer
            Dim lListener As New TcpListener(IPAddress.Loopback, 0)
            lListener.Start()
            FreePort = CType(lListener.LocalEndpoint, IPEndPoint).Port
            lListener.Stop()
        End Function

        Private Shared Function BridgeDll() As String
            Dim lFolder As String = AppDomain.CurrentDomain.BaseDirectory
            Do While lFolder IsNot Nothing
                Dim lDll As String = Path.Combine(lFolder, "stubs", "NetworkBridge", "bin", "Debug", "net10.0", "NetworkBridge.dll")
                If File.Exists(lDll) Then Return lDll
                lFolder = Path.GetDirectoryName(lFolder.TrimEnd(Path.DirectorySeparatorChar))
            Loop
            Throw New FileNotFoundException("The bridge stand-in is not built: dotnet build stubs/NetworkBridge")
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If Not mProcess.HasExited Then mProcess.Kill()
            mProcess.WaitForExit()
            mProcess.Dispose()
        End Sub

    End Class

End Namespace
