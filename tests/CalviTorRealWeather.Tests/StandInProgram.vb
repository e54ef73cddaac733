Imports System.Threading

''' <summary>
''' Runs one of the console stand-ins under stubs/ (built by the solution) for one test, and waits until it prints
''' "listening port". Lines written with Type go to its console.
''' </summary>
Friend MustInherit Class StandInProgram
    Implements IDisposable

    Private ReadOnly mProcess As Process
    Private ReadOnly mReady As New ManualResetEventSlim

    Protected Sub New(pStub As String, pPort As Integer, pArguments As String)
        mProcess = New Process With {.StartInfo = New ProcessStartInfo("dotnet", """" & StubDll(pStub) & """ " & pPort & " " & pArguments) With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}}
        AddHandler mProcess.OutputDataReceived, Sub(sender, e) If e.Data = "listening " & pPort Then mReady.Set()
        mProcess.Start()
        mProcess.BeginOutputReadLine()
        If Not mReady.Wait(60000) Then Throw New TimeoutException("The " & pStub & " stand-in did not start.")
    End Sub

    Public Sub Type(pLine As String)
        mProcess.StandardInput.WriteLine(pLine)
    End Sub

    Protected Shared Function StubDll(pStub As String) As String
        Return BuiltFile(Path.Combine("stubs", pStub, "bin", "Debug", "net10.0", pStub & ".dll"))
    End Function

    ''' <summary>
    ''' A file the solution's build wrote, by its path in the repository.
    ''' </summary>
    Friend Shared Function BuiltFile(pRelativePath As String) As String
        Dim lFolder As String = AppDomain.CurrentDomain.BaseDirectory
        Do While lFolder IsNot Nothing
            If File.Exists(Path.Combine(lFolder, pRelativePath)) Then Return Path.Combine(lFolder, pRelativePath)
            lFolder = Path.GetDirectoryName(lFolder.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Throw New FileNotFoundException(pRelativePath & " is not built: dotnet build CalviTorRealWeather.sln")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not mProcess.HasExited Then mProcess.Kill()
        mProcess.WaitForExit()
        mProcess.Dispose()
    End Sub

End Class
