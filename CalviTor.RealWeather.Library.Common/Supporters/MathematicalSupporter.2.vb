' Converts text to a decimal using caller-given separators, and finds the maximum, minimum and
' mean of single-precision values passed as a parameter array; each function stands alone with no
' shared state.
Namespace Supporters

    Public Class MathematicalSupporter

        Public Shared Function ConvertToDecimal(ByVal pString As String, ByVal pDecimalSeparator As String, pThousandsSeparator As String) As Decimal
            ' The decimal separator is parked as "*" first so the thousands swap cannot hit it:
            ' "1.234,5" with "," and "." becomes "1,234.5" under a culture using those separators,
            ' giving 1234.5.
            Return Convert.ToDecimal(pString.Replace(pDecimalSeparator, ChrW(42)).Replace(pThousandsSeparator, System.Globalization.NumberFormatInfo.CurrentInfo.NumberGroupSeparator).Replace(ChrW(42), System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator))
        End Function

        Public Shared Function GetMaximum(ByVal ParamArray pValues() As Single) As Single
            ' With no values, Single.MinValue is returned.
            GetMaximum = Single.MinValue

            For Each _Value As Single In pValues
                If _Value > GetMaximum Then
                    GetMaximum = _Value
                End If
            Next
        End Function

        Public Shared Function GetMinimum(ByVal ParamArray pValues() As Single) As Single
            ' With no values, Single.MaxValue is returned.
            GetMinimum = Single.MaxValue

            For Each _Value As Single In pValues
                If _Value < GetMinimum Then
                    GetMinimum = _Value
                End If
            Next
        End Function

        Public Shared Function GetAverage(ByVal ParamArray pValues() As Single) As Single
            GetAverage = 0

            For Each _Value As Single In pValues
                GetAverage += _Value
            Next

            ' With no values this is 0/0, giving NaN.
            GetAverage /= pValues.Count
        End Function

    End Class

End Namespace
