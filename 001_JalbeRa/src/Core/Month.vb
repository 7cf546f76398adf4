Namespace Core
    ''' <summary>
    ''' Date helpers. Each result has its time of day set to midnight.
    ''' </summary>
    Public Class Month
        Public Shared Function GetFirstDayOfMonth(aDate As Date) As Date
            Return New Date(aDate.Year, aDate.Month, 1)
        End Function

        Public Shared Function GetLastDayOfMonth(aDate As Date) As Date
            ' Date.DaysInMonth follows leap years: 2024-02-10 gives 2024-02-29, and 2023-02-10
            ' gives 2023-02-28.
            Return New Date(aDate.Year, aDate.Month, Date.DaysInMonth(aDate.Year, aDate.Month))
        End Function

        Public Shared Function GetLastDayOfMonthByString(aDate As String) As Date
            ' CDate parses the text with the current culture. It throws InvalidCastException on
            ' text it cannot read.
            Return GetLastDayOfMonth(CDate(aDate))
        End Function
    End Class
End Namespace
