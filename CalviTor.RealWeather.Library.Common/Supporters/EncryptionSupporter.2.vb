Option Strict On


Imports System.Windows.Forms

Namespace Supporters

''' <summary>
''' This class represents a collection of functions to encrypt and decrypt files.
''' </summary>
Public Class EncryptionSupporter

  ''' <summary>
  ''' Encrypts the specified file.
  ''' </summary>
  ''' <param name="pBytes">The contents of the file to encrypt.</param>
  ''' <returns>The encrypted contents of the file.</returns>
  Public Shared Function Encrypt(ByVal pBytes As Byte()) As Byte()
    pBytes = Supporters.CompressionSupporter.GzipCompress(pBytes)
    For i As Integer = 0 To pBytes.Length - 1
      Dim lValue As Byte = pBytes(i)
      If lValue = 255 Then
        pBytes(i) = CByte(0)
      Else
        pBytes(i) += CByte(1)
      End If

      If i Mod 100 = 0 Then Application.DoEvents()
    Next
    Return pBytes
  End Function

  ''' <summary>
  ''' Decrypts the specified file.
  ''' </summary>
  ''' <param name="pBytes">The contents of the file to decrypt.</param>
  ''' <returns>The decrypted contents of the file.</returns>
  Public Shared Function Decrypt(ByVal pBytes As Byte()) As Byte()
    For i As Integer = 0 To pBytes.Length - 1
      Dim lValue As Byte = pBytes(i)

      If lValue = 0 Then
        pBytes(i) = CByte(255)
      Else
        pBytes(i) -= CByte(1)
      End If

      If i Mod 100 = 0 Then Application.DoEvents()
    Next
    pBytes = Supporters.CompressionSupporter.GzipDecompress(pBytes)
    Return pBytes
  End Function

End Class

End Namespace
