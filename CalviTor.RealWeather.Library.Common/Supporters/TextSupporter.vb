' Provides small string helpers and turns text into encrypted bytes and back. Encrypt and Decrypt
' must be used as a pair, because both treat the text as UTF-16 bytes and pass them through
' EncryptionSupporter.
Imports System.Text

Namespace Supporters


    Public Class TextSupporter

        ''' <summary>
        ''' Returns the text before the first place pChar occurs, so "abc;def" with ";" gives "abc".
        ''' If pChar does not occur, the string is returned unchanged.
        ''' </summary>
        Public Shared Function CutFrom(ByVal pString As String, ByVal pChar As String) As String
            Select Case pString.Contains(pChar)
                Case True
                    Return pString.Substring(0, pString.IndexOf(pChar))
                Case Else
                    Return pString
            End Select
        End Function

        ''' <summary>
        ''' Drops every character that appears in pCharacters and keeps the rest in order.
        ''' </summary>
        Public Shared Function Remove(ByVal pString As String, ParamArray pCharacters As Char()) As String
            Dim resString As String = ""

            For Each newChar In pString
                If pCharacters.Contains(newChar) Then Continue For
                resString += newChar
            Next

            Return resString
        End Function
        ''' <summary>
        ''' Reduces each run of spaces to a single space, so "a   b" becomes "a b". Only the space
        ''' character is handled, not tabs or other whitespace.
        ''' </summary>
        Public Shared Function RemoveMultipleSpaces(ByVal pString As String) As String
            Dim objBuilder As New StringBuilder
            Dim blnLastWasSpace As Boolean = False
            For Each objChar In pString
                Select Case objChar
                    Case Space(1)
                        If blnLastWasSpace Then
                        Else
                            blnLastWasSpace = True
                            objBuilder.Append(objChar)
                        End If
                    Case Else
                        blnLastWasSpace = False
                        objBuilder.Append(objChar)
                End Select
            Next
            Return objBuilder.ToString
        End Function
        ''' <summary>
        ''' An empty string returns False. Otherwise every character must match pChar, so "aaa" with
        ''' "a" is True and "aab" is False.
        ''' </summary>
        Public Shared Function ConsistsOnlyOf(ByVal pString As String, ByVal pChar As String) As Boolean
            Select Case pString.Length
                Case 0
                    Return False
                Case Else
                    For Each strChar In pString
                        Select Case strChar
                            Case pChar

                            Case Else
                                Return False
                        End Select
                    Next
                    Return True
            End Select
        End Function

        Public Shared Function Encrypt(ByVal pText As String) As Byte()
            Return EncryptionSupporter.Encrypt(System.Text.Encoding.Unicode.GetBytes(pText))
        End Function

        Public Shared Function Decrypt(ByVal pBytes As Byte()) As String
            Return System.Text.Encoding.Unicode.GetString(EncryptionSupporter.Decrypt(pBytes))
        End Function

    End Class

End Namespace
