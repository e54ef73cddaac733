' Converts byte arrays to and from GZip format entirely in memory.
Option Explicit On
Option Strict On

Imports System.IO
Imports System.IO.Compression
 
Namespace Supporters

    Public Class CompressionSupporter

        Public Shared Function GzipCompress(ByVal pBytes() As Byte) As Byte()
            Dim ms As New MemoryStream()
            Dim zip = New GZipStream(ms, CompressionMode.Compress, True)

            zip.Write(pBytes, 0, pBytes.Length)
            ' leaveOpen True keeps ms readable after Close; Close writes the GZip footer, so
            ' reading ms earlier would yield a truncated stream.
            zip.Close()

            Return ms.ToArray()
        End Function

        Public Shared Function GzipDecompress(ByVal pBytes() As Byte) As Byte()
            Dim zipResult As New MemoryStream()
            Dim zipRawData As New MemoryStream(pBytes)
            Dim zip = New GZipStream(zipRawData, CompressionMode.Decompress)

            zip.CopyTo(zipResult)

            Return zipResult.ToArray()
        End Function

    End Class

End Namespace
