''' <summary>
''' Formats a frequency sweep point as text, with precision set by the value's band and by the
''' global Model. In each band the value passes through ToHalfAdjust, first scaled to kilo or mega
''' units where the band needs it and scaled back after, then is printed with the invariant culture
''' so the decimal mark is always a point. BT4560 reaches up to 10000000 with two decimals below
''' 1000; other models add three decimals below 100 and stop at 1000000. Values at or above the top
''' limit, or NaN, match no branch and give an empty string, and negatives fall in the lowest band.
''' </summary>
Module SweepPoint
    Public Function SetValueStepFreq(ByVal val As Double) As String
        Dim Ret_value As String = ""
        Select Case Model
            Case _MODEL.BT4560
                If val < 1000 Then
                    '' 1000未満
                    val = ToHalfAdjust(val, 2)
                    Ret_value = val.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture)
                ElseIf val < 10000 Then
                    '' 1000 < 10000
                    val = val / 1000 '' k
                    val = ToHalfAdjust(val, 4)
                    val = val * 1000 '' k
                    Ret_value = val.ToString("0.0", System.Globalization.CultureInfo.InvariantCulture)
                ElseIf val < 100000 Then
                    '' 10000 < 100000
                    val = val / 1000 '' k
                    val = ToHalfAdjust(val, 3)
                    val = val * 1000 '' k
                    Ret_value = val.ToString("0", System.Globalization.CultureInfo.InvariantCulture)
                ElseIf val < 1000000 Then
                    val = val / 1000 '' K
                    val = ToHalfAdjust(val, 2)
                    val = val * 1000 '' K
                    Ret_value = val.ToString("0", System.Globalization.CultureInfo.InvariantCulture)
                ElseIf val < 10000000 Then
                    val = val / 1000000 '' M
                    val = ToHalfAdjust(val, 4)
                    val = val * 1000000 '' M
                    Ret_value = val.ToString("0", System.Globalization.CultureInfo.InvariantCulture)
                End If
            Case Else
                If val < 100 Then
                    '' 100未満
                    val = ToHalfAdjust(val, 3)
                    Ret_value = val.ToString("0.000", System.Globalization.CultureInfo.InvariantCulture)
                ElseIf val < 1000 Then
                    '' 1000未満
                    val = ToHalfAdjust(val, 2)
                    Ret_value = val.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture)
                ElseIf val < 10000 Then
                    '' 1000 < 10000
                    val = val / 1000 '' k
                    val = ToHalfAdjust(val, 4)
                    val = val * 1000 '' k
                    Ret_value = val.ToString("0.0", System.Globalization.CultureInfo.InvariantCulture)
                ElseIf val < 100000 Then
                    '' 10000 < 100000
                    val = val / 1000 '' k
                    val = ToHalfAdjust(val, 3)
                    val = val * 1000 '' k
                    Ret_value = val.ToString("0", System.Globalization.CultureInfo.InvariantCulture)
                ElseIf val < 1000000 Then
                    val = val / 1000 '' K
                    val = ToHalfAdjust(val, 2)
                    val = val * 1000 '' K
                    Ret_value = val.ToString("0", System.Globalization.CultureInfo.InvariantCulture)
                End If
        End Select
        Return (Ret_value)
    End Function

End Module
