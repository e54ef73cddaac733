''' <summary>
''' Runs one test again in a child test run, for a job that ends the program's process (VB's End statement): there
''' the variable CRW_CHILD holds the branch, so the test takes its child branch. The child's output is redirected.
''' </summary>
Friend Module ChildTestRun

    Public ReadOnly Property Branch As String
        Get
            Return System.Environment.GetEnvironmentVariable("CRW_CHILD")
        End Get
    End Property

    Public Function Start(pTest As Type, pMethod As String, pBranch As String) As Process
        Dim lInfo As New ProcessStartInfo("mono", String.Format("""{0}"" ""{1}"" -noshadow -method ""{2}.{3}""",
            System.Environment.GetCommandLineArgs()(0), pTest.Assembly.Location, pTest.FullName, pMethod)) With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        lInfo.EnvironmentVariables("CRW_CHILD") = pBranch
        Return Process.Start(lInfo)
    End Function

End Module
