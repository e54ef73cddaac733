' Wraps GZipStream to compress or decompress a whole byte array in memory, returning a new array
' each time.
Imports System.IO
Imports System.IO.Compression

Namespace Supporters
Public Class CompressionSupporter

    Public Shared Function GzipCompress(ByVal pBytes As Byte()) As Byte()
        Dim output As New MemoryStream
        Dim gzs As New GZipStream(output, CompressionMode.Compress, True)
        gzs.Write(pBytes, 0, pBytes.Length)
        ' Close writes the gzip trailer, and the True leaveOpen flag keeps output readable for
        ' ToArray afterwards.
        gzs.Close()

        Return output.ToArray
    End Function

    Public Shared Function GzipDecompress(ByVal pBytes As Byte()) As Byte()
        Dim output As New MemoryStream
        Dim input As New MemoryStream(pBytes)
        Dim gzs As New GZipStream(input, CompressionMode.Decompress)
        gzs.CopyTo(output)

        Return output.ToArray
    End Function
End Class
End Namespace
