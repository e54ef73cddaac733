' Base for custom-drawn controls: each Paint sets high-quality compositing, interpolation,
' smoothing and anti-aliased text on the Graphics, then passes it to the overridable Render for
' subclasses to draw.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Namespace Controls.Supporters

Public Class BaseControl

#Region "Methods"

    Protected Overridable Sub Render(pGraphics As Graphics)

    End Sub

#End Region

#Region "Event Handlers"

    Private Sub BaseControl_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        With e.Graphics
            .CompositingQuality = CompositingQuality.HighQuality
            .InterpolationMode = InterpolationMode.HighQualityBicubic
            .SmoothingMode = SmoothingMode.HighQuality
            .TextRenderingHint = TextRenderingHint.AntiAliasGridFit
        End With

        ' Render runs after these settings, so overrides draw with them.
        Me.Render(e.Graphics)

    End Sub

#End Region

End Class

End Namespace
