Imports System.Net

Namespace WebServices

    ''' <summary>
    ''' Runs the web services stand-in (stubs/WebServices) for one test, on the port of the endpoints in the test
    ''' project's App.config.
    ''' </summary>
    Friend NotInheritable Class StandInServices
        Inherits StandInProgram

        Public Const Port As Integer = 48217
        Public Const BaseAddress As String = "http://127.0.0.1:48217/"

        Public Sub New()
            MyBase.New("WebServices", Port, "")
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
            Return Path.Combine(Path.GetDirectoryName(StubDll("WebServices")), "data", pName)
        End Function

    End Class

End Namespace
