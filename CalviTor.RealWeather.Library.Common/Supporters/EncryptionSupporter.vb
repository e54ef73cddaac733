Imports System.Windows.Forms

Namespace Supporters
Public Class EncryptionSupporter
  ''' <summary>
  ''' Compresses and encrypts an array of binary data.
  ''' </summary>
  ''' <param name="pBytes">The bytes to be encrypted</param>
  ''' <returns>Returns the encrypted data.</returns>
  Public Shared Function Encrypt(pBytes() As Byte) As Byte()
    pBytes = CompressionSupporter.GzipCompress(pBytes)
    For i = 0 To pBytes.Length - 1
      If pBytes(i) = 255 Then
        pBytes(i) = 0
      Else
        pBytes(i) += 1
      End If
      If i Mod 100 = 0 Then
        Application.DoEvents()
      End If
    Next
    Return pBytes
  End Function

  ''' <summary>
  ''' Decrypts and decompresses an array of binary data.
  ''' </summary>
  ''' <param name="pBytes">The bytes to be decrypted</param>
  ''' <returns>Returns the decrypted data.</returns>
  Public Shared Function Decrypt(pBytes() As Byte) As Byte()
    For i = 0 To pBytes.Length - 1
      Dim b As Byte = pBytes(i)
      If b = 0 Then
        pBytes(i) = 255
      Else
        pBytes(i) -= 1
      End If
      If i Mod 100 = 0 Then
        Application.DoEvents()
      End If
    Next
    Return CompressionSupporter.GzipDecompress(pBytes)
  End Function
End Class
End Namespace
