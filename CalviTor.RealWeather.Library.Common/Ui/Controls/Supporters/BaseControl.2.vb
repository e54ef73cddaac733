' Every Paint event sets high-quality compositing, bicubic interpolation, smoothing and
' anti-aliased grid-fit text on the Graphics, then hands it to Render for subclasses to draw.
Namespace Ui.Controls.Supporters
Public Class BaseControl

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Empty here; overrides draw with the already configured Graphics.
    ''' </summary>
    Protected Overridable Sub Render(pGraphics As Graphics)

    End Sub

    Private Sub BaseControl_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        Dim graphics As Graphics = e.Graphics
        graphics.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighQuality
        graphics.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
        graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
        Render(e.Graphics)
    End Sub
End Class
End Namespace
