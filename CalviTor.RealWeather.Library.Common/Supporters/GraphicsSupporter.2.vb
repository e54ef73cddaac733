Namespace Supporters

''' <summary>
''' This class represents a collection of functions used to manipulate images.
''' </summary>
Public Class GraphicsSupporter

#Region "Methods - Manipulate-images"

  ''' <summary>
  ''' Returns the image of an existing one with a rotation-angle.
  ''' </summary>
  ''' <param name="pImage">The image to which the rotation-angle has to be applied.</param>
  ''' <param name="pAngle">The angle of rotation to apply to the image.</param>
  ''' <returns>The rotated image.</returns>
  Public Shared Function GetRotatedImage(ByVal pImage As System.Drawing.Image, ByVal pAngle As Single) As System.Drawing.Image
    Dim lReturnValue As New System.Drawing.Bitmap(pImage.Width, pImage.Height)
    Dim lGraphics As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(lReturnValue)

    lGraphics.TranslateTransform(CSng(pImage.Width / 2), CSng(pImage.Height / 2))
    lGraphics.RotateTransform(pAngle)
    lGraphics.TranslateTransform(CSng(-pImage.Width / 2), CSng(-pImage.Height / 2))

    lGraphics.DrawImage(pImage, 0, 0)
    lGraphics.Dispose()

    Return lReturnValue
  End Function

#End Region

End Class

End Namespace
