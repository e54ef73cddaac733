' String helpers for the setup UI: stripping given characters, collapsing runs of spaces, testing
' that a string repeats one character, and converting text to encrypted bytes and back through
' EncryptionSupporter. Encrypt and Decrypt both use UTF-16 (Encoding.Unicode), so they must be
' used as a pair.
Imports CalviTor.RealWeather.Setup.Ui
Imports System.Text


Namespace Global.CalviTor.RealWeather.Setup.Supporters
  Public Class TextSupporter

#Region "Public class methods"
    Friend Shared Function Remove(ByVal pString As String, ByVal ParamArray pCharacters() As Char) As String
      Dim result As String = ""

      For Each c As Char In pString
        If Not pCharacters.Contains(c) Then
          result &= c
        End If
      Next

      Return result
    End Function

    Friend Shared Function RemoveMultipleSpaces(ByVal pString As String) As String
      Dim lastC As Boolean = False
      Dim result As New StringBuilder()

      For Each c As Char In pString
        ' lastC marks that the previous character was a space, so "a   b" becomes "a b"; tabs are
        ' kept.
        If c = Space(1) Then
          If Not lastC Then
            lastC = True
            result.Append(c)
          End If
        Else
          lastC = False
          result.Append(c)
        End If
      Next

      Return result.ToString()
    End Function

    Friend Shared Function ConsistsOnlyOf(ByVal pString As String, ByVal pChar As String) As Boolean
      ' An empty string counts as not consisting of pChar.
      If (pString.Length = 0) Then
        Return False
      End If

      For Each stringC As Char In pString
        If stringC <> pChar Then
          Return False
        End If
      Next

      Return True
    End Function

    Friend Shared Function Encrypt(ByVal pText As String) As Byte()
      Return EncryptionSupporter.Encrypt(Encoding.Unicode.GetBytes(pText))
    End Function

    Friend Shared Function Decrypt(ByVal pBytes As Byte()) As String
      Return Encoding.Unicode.GetString(EncryptionSupporter.Decrypt(pBytes))
    End Function
#End Region
  End Class
End Namespace
