Imports System.IO
Imports System.IO.Compression


Namespace Global.CalviTor.RealWeather.Setup.Supporters
  ''' <summary>
  ''' The packing of the client's libraries: gzip, then every byte plus one (255 becomes 0).
  ''' </summary>
  Public Class EncryptionSupporter

#Region "Public class methods"
    Friend Shared Function Encrypt(ByVal pBytes As Byte()) As Byte()
      Dim packed As New MemoryStream()

      Using zip As New GZipStream(packed, CompressionMode.Compress, True)
        zip.Write(pBytes, 0, pBytes.Length)
      End Using

      Dim result As Byte() = packed.ToArray()
      For i As Integer = 0 To result.Length - 1
        result(i) = CByte((result(i) + 1) Mod 256)
      Next
      Return result
    End Function

    Friend Shared Function Decrypt(ByVal pBytes As Byte()) As Byte()
      Dim packed(pBytes.Length - 1) As Byte
      Dim result As New MemoryStream()

      For i As Integer = 0 To pBytes.Length - 1
        packed(i) = CByte((pBytes(i) + 255) Mod 256)
      Next

      Using zip As New GZipStream(New MemoryStream(packed), CompressionMode.Decompress)
        zip.CopyTo(result)
      End Using
      Return result.ToArray()
    End Function
#End Region
  End Class
End Namespace
