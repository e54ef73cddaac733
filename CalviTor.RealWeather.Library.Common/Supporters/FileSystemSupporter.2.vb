Namespace Supporters

    Public Class FileSystemSupporter

        ''' <summary>
        ''' Gets the file path.
        ''' </summary>
        ''' <param name="pFilePath">A path pointing to a file.</param>
        ''' <returns>The path.</returns>
        Public Shared Function GetPath(ByVal pFilePath As String)
            ' "C:\Data\a.txt" gives "C:\Data", with no trailing separator, and a path without a
            ' backslash gives "".
            Return pFilePath.Substring(0, Math.Max(0, pFilePath.LastIndexOf(ChrW(92))))
        End Function

        ''' <summary>
        ''' Gets the file name.
        ''' </summary>
        ''' <param name="pPath">A path pointing to a file.</param>
        ''' <returns>The file name.</returns>
        Public Shared Function GetFileName(ByVal pPath As String, Optional pIncludeExtension As Boolean = True) As String
            Dim _Path As String = pPath

            Dim _ContainsSlash As Boolean = _Path.Contains(ChrW(92))

            If _ContainsSlash Then
                ' Keeps only the text after the last backslash, so "C:\Data\a.txt" becomes
                ' "a.txt".
                _Path = _Path.Substring(_Path.LastIndexOf(ChrW(92)) + 1)
            End If

            If Not pIncludeExtension AndAlso _Path.Contains(ChrW(46)) Then
                ' Only the last extension is cut: "a.tar.gz" gives "a.tar". A name without a dot
                ' is kept whole.
                _Path = _Path.Substring(0, _Path.LastIndexOf(ChrW(46)))
            End If

            Return _Path
        End Function

    End Class

End Namespace
