' Keeps a content block centred in a start-up panel and turns clicks on four link labels into four
' argument-free events for whatever hosts the panel. Each link maps to exactly one event, and the
' panel does nothing else on a click.
Namespace Controls.Panels
Public Class StartUpPanel

#Region "Constructor"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region "Event handlers"

    Private Sub StartUpPanel_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        With Me.ContentPanel
            ' The division here is floating-point and the result is rounded when assigned. For
            ' example, a width of 801 and content of 200 gives 300.5, which rounds to 300.
            .Left = Me.ClientRectangle.Width / 2 - .Width / 2
            .Top = Me.ClientRectangle.Height / 2 - .Height / 2
        End With
    End Sub

    Private Sub FirstLink_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles FirstLink.LinkClicked
        RaiseEvent TopLinkActivated()
    End Sub

    Private Sub SecondLink_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles SecondLink.LinkClicked
        RaiseEvent SecondLinkActivated()
    End Sub

    Private Sub ThirdLink_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles ThirdLink.LinkClicked
        RaiseEvent ThirdLinkActivated()
    End Sub

    ''' <summary>
    ''' The footer link is the one that raises the fourth event.
    ''' </summary>
    Private Sub FooterLink_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles FooterLink.LinkClicked
        RaiseEvent FourthLinkActivated()
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' These four delegates share the same empty signature, so handlers receive no link details.
    ''' Friend limits subscribers to this assembly.
    ''' </summary>
    Friend Delegate Sub TopLinkAction()
    Friend Delegate Sub SecondLinkAction()
    Friend Delegate Sub ThirdLinkAction()
    Friend Delegate Sub FourthLinkAction()

    Friend Event TopLinkActivated As TopLinkAction
    Friend Event SecondLinkActivated As SecondLinkAction
    Friend Event ThirdLinkActivated As ThirdLinkAction
    Friend Event FourthLinkActivated As FourthLinkAction

#End Region

End Class
End Namespace
