' A hidden form whose message loop hands message 1026 to the attached EspConnector; every other
' message goes to default handling.
Imports CalviTor.RealWeather.Library.Client.Connectors

Friend Class SimConnectWindow
    Inherits System.Windows.Forms.Form

    Friend Property Connector As EspConnector = Nothing

    Friend Property IsReady As Boolean = False

#Region "**** Methods"

    ''' <summary>
    ''' Visible is set false before and after Show so the form gets a window handle without
    ''' appearing.
    ''' </summary>
    Public Sub ShowInvisibly()
        Me.Visible = False
        MyBase.Show()
        Me.Visible = False
    End Sub

    Protected Overrides Sub DefWndProc(ByRef m As System.Windows.Forms.Message)
        Try
            ' Without a connector, message 1026 also falls through to default handling.
            If m.Msg = 1026 AndAlso Connector IsNot Nothing Then
                Connector.ProcessSimConnectMessage()
            Else
                MyBase.DefWndProc(m)
            End If
        Catch ex As System.Threading.ThreadAbortException
        End Try
    End Sub

#End Region

End Class
