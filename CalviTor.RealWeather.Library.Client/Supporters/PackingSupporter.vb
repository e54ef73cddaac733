' Converts values to and from encrypted byte arrays for the web-service calls. Pack joins strings
' with Chr(244) and passes the result to TextSupporter.Encrypt. ef decrypts through ee and splits
' on that same character, so a value that contains it comes back as extra parts.
Option Strict On
Option Explicit On
Option Infer Off

Imports CalviTor.RealWeather.Library.Common.Supporters
Imports System.Text

Namespace Supporters

  Public Class PackingSupporter

    Public Shared Function Pack(ParamArray pValues As String()) As Byte()
      Dim lSb As New StringBuilder
      Dim lSeparator As String = ""

      For Each lValue As String In pValues
        lSb.Append(lSeparator)
        lSb.Append(lValue)
        lSeparator = Chr(244)
      Next

      Return TextSupporter.Encrypt(lSb.ToString)
    End Function

#Region "WebService function results'"

    Friend Shared Function ec(pValue As Guid) As Byte()
      Return PackingSupporter.Pack(pValue.ToString)
    End Function

    Friend Shared Function ed(pValue As Boolean) As Byte()
      Dim lRandom As New Random

      ' Next excludes its upper bound, so lB1 is 25 to 39 and each padding code is 65 to 121. The
      ' result has odd length 2*lB1+1, with the Boolean's first letter ("T" or "F") at index lB1.
      Dim lB1 As Byte = CByte(lRandom.Next(25, 40))

      Dim lSb As New StringBuilder

      For I As Byte = 1 To lB1
        lSb.Append(Chr(lRandom.Next(65, 122)))
      Next I

      lSb.Append(pValue.ToString.Substring(0, 1))

      For I As Byte = 1 To lB1
        lSb.Append(Chr(lRandom.Next(65, 122)))
      Next

      Return TextSupporter.Encrypt(lSb.ToString)
    End Function

#End Region

#Region "WebService functions parameter"

    Friend Shared Function ee(pValue As Byte()) As String
      Return TextSupporter.Decrypt(pValue)
    End Function

    Friend Shared Function ef(pString As Byte()) As String()
      Return ee(pString).Split(Chr(244))
    End Function

    Friend Shared Function eg(pValue As Byte()) As Guid
      Return New Guid(ee(pValue))
    End Function

    Friend Shared Function eh(pValue As Byte()) As Integer
      Return Convert.ToInt32(ee(pValue))
    End Function

    Friend Shared Function ei(pValue As Byte()) As Boolean
      Dim lString As String = ee(pValue)

      ' Reads the middle character. "/" gives a Double, and CInt rounds halves to even: length 7
      ' gives index 3, length 6 gives 2.5→2, and an empty string gives index 0, where Substring
      ' throws.
      Select Case lString.Substring(CInt((lString.Length - 1) / 2), 1)
        Case "1"
          Return True
        Case Else
          Return False
      End Select
    End Function

#End Region

  End Class

End Namespace
