' Keeps a content panel centred in this control and turns clicks on the website link into a
' parameterless event for the host to handle.
Namespace Controls.Panels
Public Class AboutPanel

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Friend Delegate Sub ActivationHandler()

    Friend Event HyperlinkActivated As ActivationHandler

    Private Sub AboutPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        Dim container As Panel = ContentPanel

        ' Centring example: a client width of 400 and a panel width of 200 give a Left of 100.
        container.Left = Me.ClientRectangle.Width / 2 - container.Width / 2
        container.Top = Me.ClientRectangle.Height / 2 - container.Height / 2

        container = Nothing

    End Sub

    Private Sub WebsiteLink_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
        Handles WebsiteLink.LinkClicked

        ' No link details are passed, so the subscriber decides what to open.
        RaiseEvent HyperlinkActivated()

    End Sub

End Class
End Namespace
