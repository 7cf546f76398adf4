Namespace Core

Public Class MathRoutines
    Public Shared Sub SplitDecimal(ByVal number As Decimal, ByRef wholePart As Decimal, ByRef fractionalPart As Decimal)
        Try

            ' Truncate rounds toward zero, so both parts share the sign of number: -3.75 gives -3
            ' and -0.75.
            wholePart = Math.Truncate(number)
            fractionalPart = number - wholePart

        Catch ex As Exception
            Exception.ExceptionMessage(ex.Message, "MathRoutines.SplitDecimal")
        End Try
    End Sub

    Public Shared Sub SlipDecimal(ByVal number As Decimal, ByRef wholePart As Integer, ByRef fractionalPart As Integer)
        Try

            wholePart = Int(Math.Truncate(number))
            ' The fraction is scaled to hundredths and Int drops anything smaller: 12.345 gives 12
            ' and 34, and -1.25 gives -1 and -25.
            fractionalPart = Int(((number - wholePart) * 100) Mod 100)

        Catch ex As Exception
            Exception.ExceptionMessage(ex.Message, "MathRoutines.SlipDecimal")
        End Try
    End Sub

    Public Shared Function DarVal(ByVal StrTmp As String) As Decimal
        Try

            ' Val only accepts '.' as the decimal point, so the culture's number and currency
            ' separators are turned into '.' first. Where the separator is ',', '3,5' becomes 3.5.
            ' Val stops at the first character it cannot read.
            StrTmp = Replace(StrTmp, Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator, ".")
            StrTmp = Replace(StrTmp, Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator, ".")
            DarVal = CDec(Val(StrTmp))

        Catch ex As Exception
            Exception.ExceptionMessage(ex.Message, "DarVal")
            DarVal = 0
        End Try
    End Function
End Class
End Namespace
