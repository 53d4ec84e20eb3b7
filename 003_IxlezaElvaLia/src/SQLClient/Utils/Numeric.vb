' Converts loosely formatted numbers to Double and formats Doubles as SQL numeric literals with a
' dot as decimal separator whatever the current culture.
Imports System.Globalization
Namespace SQLClient.Utils

Public Class Numeric

    Public Shared Function ToDouble(num As Object) As Double
        If num Is Nothing Then Return 0
        If num Is DBNull.Value Then Return 0
        If num.ToString.Trim.Length = 0 Then Return 0
        ' Spaces and currency codes or symbols are removed, then both comma and dot become the
        ' culture's decimal separator; with a comma culture, the text 1.5 EUR becomes 1,5 and
        ' parses as 1.5.
        num = num.ToString.Replace(" ", "")
        num = num.ToString.Replace("EUR", "")
        num = num.ToString.Replace("PLN", "")
        num = num.ToString.Replace("CZK", "")
        num = num.ToString.Replace("USD", "")
        num = num.ToString.Replace("Kč", "")
        num = num.ToString.Replace("€", "")

        Dim d As String = NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
        num = num.ToString.Replace(",", d).Replace(".", d)
        Dim dResult As Double = 0
        ' Unparsable text, NaN and infinities all yield 0.
        If Double.TryParse(num, dResult) Then
            If Double.IsNaN(dResult) Or dResult = Double.PositiveInfinity Or dResult = Double.NegativeInfinity Then
                Return 0
            Else
                Return dResult
            End If
        End If
        Return 0
    End Function

    Public Shared Function ToSQLFormat(num As Double, RoundDigits As Integer) As String
        ' Rounds half away from zero first, so 2.5 with 0 digits becomes 3 and is written as 3.00.
        Return ToSQLFormat(Math.Round(num, RoundDigits, MidpointRounding.AwayFromZero))
    End Function

    Public Shared Function ToSQLFormat(num As Double, Digits As Integer, Neco As Integer) As String
        If Double.IsNaN(num) Or Double.IsPositiveInfinity(num) Or Double.IsNegativeInfinity(num) Or Double.IsInfinity(num) Then Return "0"
        Dim Text As String = num.ToString.Replace(" ", "")
        ' Fractional values are written with Digits decimals and right-padded with zeros to Digits
        ' + 4 characters; whole values get two decimals.
        If Text.Contains(".") Or Text.Contains(",") Then
            Return num.ToString("F" & Digits).PadRight(If(Digits > 0, Digits + 4, 0), "0"c).Replace(",", ".")
        Else
            Return num.ToString("#0.00").Replace(",", ".")
        End If
    End Function

    Public Shared Function ToSQLFormat(num As Double) As String
        If Double.IsNaN(num) Or Double.IsPositiveInfinity(num) Or Double.IsNegativeInfinity(num) Or Double.IsInfinity(num) Then Return "0"
        Dim Text As String = num.ToString.Replace(" ", "")
        ' Fractional values get four decimals and whole values two, so 3 is written as 3.00.
        If Text.Contains(".") Or Text.Contains(",") Then
            Return num.ToString("#0.0000").Replace(",", ".")
        Else
            Return num.ToString("#0.00").Replace(",", ".")
        End If
    End Function

End Class

End Namespace
