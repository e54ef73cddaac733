Namespace Ui.Controls.Supporters
Public Class BaseControl
    Inherits UserControl

    Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' Override this to draw the control. The base version draws nothing. It runs on every Paint,
    ''' after the quality settings below are applied.
    ''' </summary>
    Protected Overridable Sub Render(
        Byval pGraphics As Graphics
    )

    End Sub

    Private Sub SelfPaint(
        Byval pSender As [Object],
        Byval pEvent As PaintEventArgs
    ) Handles Me.Paint

        ' These settings must come before Render so that overrides draw with them.
        With pEvent.Graphics()
            ' Rendering Settings
            .CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            .InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            .SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            .TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit

        End With

        ' Rendering der eigentlichen Zeichnung
        Render(pEvent.Graphics)

    End Sub

End Class
End Namespace
