Imports System.Net
Imports System.Threading

Namespace WebServices

    ''' <summary>
    ''' Runs the web services stand-in (stubs/WebServices) for one test, on the port of the endpoints in the test
    ''' project's App.config.
    ''' </summary>
    Friend NotInheritable Class StandInServices
        Implements IDisposable

        Public Const Port As Integer = 48217
        Public Const BaseAddress As String = "http://127.0.0.1:48217/"

        Private ReadOnly mProcess As Process
        Private ReadOnly mReady As New ManualResetEventSlim

        Public Sub New()
            mProcess = New Process With {.StartInfo = New ProcessStartInfo("dotnet", """" & ServicesDll() & """ " & Port) With {
                .UseShellExecute = False, .RedirectStandardOutput = True}}
            AddHandler mProcess.OutputDataReceived, Sub(sender, e) If e.Data = "listening " & Port Then mReady.Set()
            mProcess.Start()
            mProcess.BeginOutputReadLine()
            If Not mReady.Wait(60000) Then Throw New TimeoutException("The web services stand-in did not start.")
        End Sub

        ''' <summary>
        ''' The test's own call that marks an order paid.
        ''' </summary>
        Public Sub Pay(pOrderId As Guid)
            Using lClient As New WebClient
                lClient.UploadString(BaseAddress & "pay/" & pOrderId.ToString, "")
            End Using
        End Sub

        Public Shared Function DataFile(pName As String) As String
            Return Path.Combine(Path.GetDirectoryName(ServicesDll()), "data", pName)
        End Function

        Private Shared Function ServicesDll() As String
            Dim lFolder As String = AppDomain.CurrentDomain.BaseDirectory
            Do While lFolder IsNot Nothing
                Dim lDll As String = Path.Combine(lFolder, "stubs", "WebServices", "bin", "Debug", "net10.0", "WebServices.dll")
                If File.Exists(lDll) Then Return lDll
                lFolder = Path.GetDirectoryName(lFolder.TrimEnd(Path.DirectorySeparatorChar))
            Loop
            Throw New FileNotFoundException("The web services stand-in is not built: dotnet build stubs/WebServices")
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If Not mProcess.HasExited Then mProcess.Kill()
            mProcess.WaitForExit()
            mProcess.Dispose()
        End Sub

    End Class

End Namespace
