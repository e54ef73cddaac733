' Hosts a hidden window whose message handling passes one user message to the assigned
' EspConnector and sends every other message to default handling.
Imports CalviTor.RealWeather.Library.Client.Connectors
Imports System.Threading

Public Class SimConnectHostForm

    Private _Connector As EspConnector
    Private _IsReady As Boolean

    Public Property Connector As EspConnector
        Get
            Return Me._Connector
        End Get
        Set(ByVal value As EspConnector)
            Me._Connector = value
        End Set
    End Property

    Friend Property IsReady As Boolean
        Get
            Return Me._IsReady
        End Get
        Set(ByVal value As Boolean)
            Me._IsReady = value
        End Set
    End Property

    Public Sub New()
        ' Until a connector is assigned, every message goes to the base handler.
        Me.Connector = Nothing
        IsReady = False
        Me.InitializeComponent()
    End Sub

    Public Sub ShowHidden()

        Me.Visible = False
        ' Show makes the form visible, so Visible is cleared again afterwards; this keeps the
        ' window able to receive messages while it stays hidden.
        MyBase.Show()
        Me.Visible = False
    End Sub

    Protected Overrides Sub DefWndProc(ByRef m As System.Windows.Forms.Message)
        Try

            'Check if there is a WM_USER message
            If m.Msg = 1026 AndAlso Me.Connector IsNot Nothing Then

                'process the message
                Me.Connector.ProcessSimConnectMessage()

            Else
                'no WM_USER message
                MyBase.DefWndProc(m)

            End If

        Catch thread As Threading.ThreadAbortException

        End Try

    End Sub

End Class
