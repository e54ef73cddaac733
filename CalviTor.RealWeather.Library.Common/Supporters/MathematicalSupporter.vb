Namespace Supporters
Public Class MathematicalSupporter

  ''' <summary>
  ''' Converts the passed string to a decimal number. Be sure to pass the right culture invariant separators.
  ''' </summary>
  ''' <param name="pString">The string to be converted.</param>
  ''' <param name="pDecimalSeparator">The decimal separator used by the string.</param>
  ''' <param name="pThousandsSeparator">The thousands separator.</param>
  Public Shared Function ConvertToDecimal(ByVal pString As String, ByVal pDecimalSeparator As String, ByVal pThousandsSeparator As String) As Decimal
    Return Convert.ToDecimal(pString.Replace(pThousandsSeparator, "").Replace(pDecimalSeparator, Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator))
  End Function

  Public Shared Function GetMaximum(ParamArray pValues() As Single) As Single
    Dim result As Single = Single.MinValue
    For Each value In pValues
      If value > result Then
        result = value
      End If
    Next
    Return result
  End Function

  Public Shared Function GetMinimum(ParamArray pValues() As Single) As Single
    Dim result As Single = Single.MaxValue
    For Each value In pValues
      If value < result Then
        result = value
      End If
    Next
    Return result
  End Function

  Public Shared Function GetAverage(ParamArray pValues() As Single) As Single
    Dim result As Single = 0
    For Each value In pValues
      result += value
    Next
    Return result / pValues.Count
  End Function
End Class
End Namespace
