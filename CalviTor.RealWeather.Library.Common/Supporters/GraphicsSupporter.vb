Imports System.Drawing

Namespace Supporters
Public Class GraphicsSupporter
  ''' <summary>
  ''' Gets a rotated image.
  ''' </summary>
  Public Shared Function GetRotatedImage(pImage As Image, pAngle As Single) As Image
    Dim bmp As New Bitmap(pImage.Width, pImage.Height)
    Using gr As Graphics = Graphics.FromImage(bmp)

    gr.TranslateTransform(CSng(pImage.Width / 2), CSng(pImage.Height / 2))
    gr.RotateTransform(pAngle)
    gr.TranslateTransform(CSng(-pImage.Width / 2), CSng(-pImage.Height / 2))
    gr.DrawImage(pImage, 0, 0)
    End Using

    Return bmp
  End Function
End Class
End Namespace
