Imports System.Text

Namespace Supporters
Public Class TextSupporter

    ''' <summary>
    ''' Cut from a specific character.
    ''' </summary>
    ''' <param name="pString">String which should be cut.</param>
    ''' <param name="pChar">Character which should be used as a separator.</param>
    ''' <returns><paramref name="pString"/> cut from the first occurence of <paramref name="pChar"/>.</returns>
    Public Shared Function CutFrom(pString As String, pChar As String) As String
        ' The result excludes the separator. For example, "abc;def" with ";" gives "abc".
        If Not pString.Contains(pChar) Then Return pString

        Return pString.Substring(0, pString.IndexOf(pChar))
    End Function

    ''' <summary>
    ''' Remove a list of characters from a string.
    ''' </summary>
    ''' <param name="pString">Text sanitize.</param>
    ''' <param name="pCharacters">List of characters to remove.</param>
    ''' <returns><paramref name="pString"/> w/o any occurences of any of the characters in <paramref name="pCharacters"/>.</returns>
    Public Shared Function Remove(pString As String, ParamArray pCharacters As Char()) As String
        ' The kept characters stay in their original order. An empty pCharacters returns the text
        ' unchanged.
        Dim result = ""

        For Each character In pString
            If pCharacters.Contains(character) Then Continue For

            result &= character
        Next

        Return result
    End Function

    ''' <summary>
    ''' Collapse runs of consecutive spaces into a single space.
    ''' </summary>
    ''' <param name="pString">String from which the superfluous spaces should be removed.</param>
    ''' <returns>String without consecutive spaces.</returns>
    Public Shared Function RemoveMultipleSpaces(pString As String) As String
        Dim lastCharacterWasASpace As Boolean = False
        Dim sb = New StringBuilder

        For Each character In pString
            ' Only the ordinary space is collapsed. Tabs and other whitespace are copied as they
            ' are.
            Dim characterIsSpace = character = Space(1)
            If characterIsSpace Then
                ' The first space of a run is kept, so a leading or trailing run becomes one space
                ' rather than none. For example, "a   b " gives "a b ".
                If Not lastCharacterWasASpace Then
                    lastCharacterWasASpace = True
                    sb.Append(character)
                End If
            Else
                lastCharacterWasASpace = False
                sb.Append(character)
            End If
        Next

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Check if a string consists of only one type of character.
    ''' </summary>
    ''' <param name="pString">String to be checked if it consists only of <paramref name="pChar"/>.</param>
    ''' <param name="pChar">Character which is to be checked for its existence in <paramref name="pString"/>.</param>
    ''' <returns><b>true</b> if <paramref name="pString"/> is not empty and only consists of <paramref name="pChar"/>, <b>otherwise false</b>.</returns>
    Public Shared Function ConsistsOnlyOf(pString As String, pChar As String) As Boolean
        ' An empty string returns False even though it contains no other character.
        If pString.Length = 0 Then Return False
        For charno = 0 To pString.Length - 1
            If pString(charno) = pChar Then Continue For
            Return False
        Next

        Return True
    End Function

    Public Shared Function Encrypt(pText As String) As Byte()
        ' UTF-16 bytes are encrypted, so Decrypt must decode with the same encoding to round-trip.
        Return EncryptionSupporter.Encrypt(Encoding.Unicode.GetBytes(pText))
    End Function

    Public Shared Function Decrypt(pBytes As Byte()) As String
        Return Encoding.Unicode.GetString(EncryptionSupporter.Decrypt(pBytes))
    End Function

End Class
End Namespace
