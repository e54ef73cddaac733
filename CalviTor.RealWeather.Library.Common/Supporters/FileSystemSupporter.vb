Namespace Supporters
Public Class FileSystemSupporter
#Region "Methods"
  ''' <summary>
  ''' Gets the path of a file.
  ''' </summary>
  Public Shared Function GetPath(pFilePath As String)
    Return pFilePath.Substring(0, Math.Max(0, pFilePath.LastIndexOf("\")))
  End Function

  ''' <summary>
  ''' Gets the name of a file, eventually including its extension.
  ''' </summary>
  Public Shared Function GetFileName(pPath As String, Optional pIncludeExtension As Boolean = True) As String
    Dim result As String = pPath
    If result.Contains("\") Then
      result = result.Substring(result.LastIndexOf("\") + 1)
    End If
    If Not pIncludeExtension AndAlso result.Contains(".") Then
      result = result.Substring(0, result.LastIndexOf("."))
    End If
    Return result
  End Function
#End Region
End Class
End Namespace
