' Turns values into encrypted byte blobs and back again, with the text encryption done by
' TextSupporter. Strings are joined with a separator character before encrypting, and unpacking
' decrypts and then splits or converts the text. Booleans are hidden inside random padding, and
' the reader recovers the flag from the middle of the padded text.
Imports System.Text

Namespace Supporters


    Public Class PackingSupporter

        ''' <summary>
        ''' Joins the values in order with the separator between them, so Pack("a","b") encrypts
        ''' "a", separator, "b". Values must not contain the separator, or UnpackToArray returns
        ''' extra parts.
        ''' </summary>
        Public Shared Function Pack(ByVal ParamArray pValues As String()) As Byte()
            Dim strPack As New StringBuilder
            Dim strSeparator As String = ""
            For Each strToAdd In pValues
                strPack.Append(strSeparator)
                strPack.Append(strToAdd)
                ' The separator is set only after the first value, so no separator comes before
                ' the first value or after the last one.
                strSeparator = Chr(244)
            Next
            Return TextSupporter.Encrypt(strPack.ToString)
        End Function

        Friend Shared Function PackToBytes_Guid(ByVal pValue As Guid) As Byte()
            Return Pack(pValue.ToString)
        End Function

        ''' <summary>
        ''' Random.Next excludes its upper bound, so there are 25 to 39 padding characters on each
        ''' side, with codes from 65 to 121.
        ''' </summary>
        Friend Shared Function PackToBytes_Boolean(ByVal pValue As Boolean) As Byte()
            Dim objRandom As New Random
            Dim bytCount As Byte = objRandom.Next(25, 40)
            Dim strPack As New StringBuilder
            For I As Byte = 1 To bytCount
                strPack.Append(Chr(objRandom.Next(65, 122)))
            Next
            ' Adds "T" for True or "F" for False, from the first letter of the Boolean's text.
            strPack.Append(pValue.ToString.Substring(0, 1))
            For I As Byte = 1 To bytCount
                strPack.Append(Chr(objRandom.Next(65, 122)))
            Next
            Return TextSupporter.Encrypt(strPack.ToString)
        End Function

        Friend Shared Function UnpackToString(ByVal pValue As Byte()) As String
            Return TextSupporter.Decrypt(pValue)
        End Function

        ''' <summary>
        ''' Splits on the same separator that Pack inserts, which restores the original list of
        ''' values.
        ''' </summary>
        Friend Shared Function UnpackToArray(ByVal pValue As Byte()) As String()
            Return UnpackToString(pValue).Split(Chr(244))
        End Function

        Friend Shared Function UnpackToType_Guid(ByVal pValue As Byte()) As Guid
            Return New Guid(UnpackToString(pValue))
        End Function

        Friend Shared Function UnpackToType_Int32(ByVal pValue As Byte()) As Int32
            Return Convert.ToInt32(UnpackToString(pValue))
        End Function

        Friend Shared Function UnpackToType_Boolean(ByVal pValue As Byte()) As Boolean
            Dim pvalueCompare As String = UnpackToString(pValue)
            ' The padded text is 2n+1 characters long, so the flag is at index n. For example, 30
            ' padding characters per side give a length of 61, and (61-1)/2 = 30. Any character
            ' other than "T" reads as False.
            Select Case pvalueCompare.Substring((pvalueCompare.Length - 1) / 2, 1)
                Case "T"
                    Return True
                Case Else
                    Return False
            End Select
        End Function

    End Class


End Namespace
