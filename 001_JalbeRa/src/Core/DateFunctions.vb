' Reorders the day, month and year parts of date and time strings by cutting them at separators
' and joining the pieces again, and compares date strings by parsing them into DateTime. The
' ...ToDBFormat functions share one pattern: "/" and "-" are first turned into ".", then a culture
' string of exactly "en-US" or "ru-RU" picks a branch, and any other culture skips the reordering.
' The combined date-time functions take the date from before the first space and the time from
' that space on, so their input must contain a space. All members are Shared and keep no state.
Namespace Core
    Public Class DateFunctions
        ''' <summary>
        ''' en-US input such as "3/7/2021 3:45 PM" becomes "2021.03.07 15:45", ru-RU input "7.3.2021
        ''' 9:05:00" becomes "2021.03.07 09:05:00", and any other culture returns strDateTime
        ''' exactly as passed.
        ''' </summary>
        Public Shared Function DateTimeToDBFormat(culture As String, strDateTime As String) As String
            Dim strFinal As String = strDateTime
            Dim strUSDate As String
            Dim strUSMonth As String
            Dim strUSDay As String
            Dim strUSYear As String
            Dim strUSTime As String
            Dim strUSHour As String
            Dim strUSMinutes As String
            Dim strUSSeconds As String
            Dim strRUDate As String
            Dim strRUMonth As String
            Dim strRUDay As String
            Dim strRUYear As String
            Dim strRUTime As String
            ' Takes everything before the first space, so "3/7/2021 3:45 PM" gives "3/7/2021";
            ' with no space InStr returns 0 and the date part is empty.
            Dim strDate As String = Trim(Mid(strDateTime, 1, InStr(strDateTime, " ")))
            ' Starts at the first space itself and relies on Trim to drop it; with no space the
            ' start position is 0, which Mid rejects with an ArgumentException, so a space is
            ' required for every culture.
            Dim strTime As String = Trim(Mid(strDateTime, InStr(strDateTime, " "), Len(strDateTime)))
            ' Turning every separator into "." lets the splitting below search for one separator,
            ' whatever the input used.
            strDate = strDate.Replace("/", ".").Replace("-", ".")
            If culture = "en-US" Then
                ' The first dot-separated segment, read as the month, is left-padded to two
                ' digits: "3" becomes "03" and "12" stays. The date part must contain a dot,
                ' otherwise Mid is given length -1 and throws.
                strUSMonth = If(Len(Mid(strDate, 1, InStr(strDate, ".") - 1)) < 2, "0" & Mid(strDate, 1, InStr(strDate, ".") - 1), Mid(strDate, 1, InStr(strDate, ".") - 1))
                ' Holds the remainder after the first dot, e.g. "7.2021", from which the day and
                ' the year are cut.
                strUSDate = Trim(Mid(strDate, InStr(strDate, ".") + 1, Len(strDate)))

                strUSDay = If(Len(Mid(strUSDate, 1, InStr(strUSDate, ".") - 1)) < 2, "0" & Mid(strUSDate, 1, InStr(strUSDate, ".") - 1), Mid(strUSDate, 1, InStr(strUSDate, ".") - 1))
                ' The year is whatever follows the last dot, and it is not padded.
                strUSYear = Mid(strUSDate, InStrRev(strUSDate, ".") + 1)

                ' Joined as year.month.day, e.g. "2021.03.07".
                strRUDate = Trim(strUSYear & "." + strUSMonth & "." & strUSDay)
                ' Takes the last space-separated token of the time and compares it with "am",
                ' ignoring case; either AM/PM branch needs both a space and a colon to be present.
                If InStr(strTime, " ") > 0 AndAlso InStr(strTime, ":") > 0 AndAlso LCase(Trim(Mid(strTime, InStrRev(LCase(strTime), " "), Len(strTime)))) = "am" Then
                    ' 12 AM maps to "00", and other AM hours are padded, so "9" gives "09".
                    strUSHour = If(Mid(strTime, 1, InStr(strTime, ":") - 1) = "12", "00", If(Len(Mid(strTime, 1, InStr(strTime, ":") - 1)) < 2, "0" & Mid(strTime, 1, InStr(strTime, ":") - 1), Mid(strTime, 1, InStr(strTime, ":") - 1)))

                ElseIf InStr(strTime, " ") > 0 AndAlso InStr(strTime, ":") > 0 AndAlso LCase(Trim(Mid(strTime, InStrRev(LCase(strTime), " "), Len(strTime)))) = "pm" Then
                    ' Hour Mod 12 plus 12 keeps 12 PM at 12 and turns 3 PM into 15; the result
                    ' always has two digits, so no padding is needed. A non-numeric hour makes
                    ' Convert.ToInt32 throw a FormatException.
                    strUSHour = (Convert.ToInt32(Mid(strTime, 1, InStr(strTime, ":") - 1)) Mod 12 + 12).ToString()
                Else
                    ' With no AM/PM marker, the hour before the first colon is only padded, so a
                    ' 24-hour "9:05:00" yields "09". Without a colon, Mid receives length -1 and
                    ' throws.
                    strUSHour = If(Len(Mid(strTime, 1, InStr(strTime, ":") - 1)) < 2, "0" & Mid(strTime, 1, InStr(strTime, ":") - 1), Mid(strTime, 1, InStr(strTime, ":") - 1))

                End If
                ' Starts after the first colon and uses the last colon's position as the length,
                ' which reaches past the minutes and seconds. For example, "3:45:10 PM" gives
                ' "45:10" and "3:45 PM" gives "45", so the AM/PM marker is cut off. For a
                ' two-digit hour, "10:30:00 AM" gives "30:00 " with a trailing space.
                strUSSeconds = Mid(strTime, InStr(strTime, ":") + 1, InStrRev(strTime, ":"))
                strUSTime = strUSHour & ":" & strUSSeconds
                ' Trim removes the trailing space that the minutes slice can leave.
                strFinal = Trim(strRUDate & " " & strUSTime)

            ElseIf culture = "ru-RU" Then

                ' In this branch the first segment, though stored as the year, is the one padded
                ' to two digits: for "7.3.2021" it becomes "07".
                strRUYear = If(Len(Mid(strDate, 1, InStr(strDate, ".") - 1)) < 2, "0" & Mid(strDate, 1, InStr(strDate, ".") - 1), Mid(strDate, 1, InStr(strDate, ".") - 1))
                ' Holds the remainder after the first dot, e.g. "3.2021", until the last segment
                ' overwrites it below.
                strRUMonth = Trim(Mid(strDate, InStr(strDate, ".") + 1, Len(strDate)))
                ' The second segment is padded: "3" becomes "03".
                strRUDay = If(Len(Mid(strRUMonth, 1, InStr(strRUMonth, ".") - 1)) < 2, "0" & Mid(strRUMonth, 1, InStr(strRUMonth, ".") - 1), Mid(strRUMonth, 1, InStr(strRUMonth, ".") - 1))
                ' The last segment is not padded, e.g. "2021".
                strRUMonth = Mid(strRUMonth, InStrRev(strRUMonth, ".") + 1)
                ' The output order is last.second.first, so day.month.year input "7.3.2021"
                ' becomes "2021.03.07", the same layout the en-US branch produces.
                strRUDate = Trim(strRUMonth + "." & strRUDay + "." & strRUYear)
                ' Only a length of exactly 7, as in "9:05:00", gets a leading zero; "9:05" or an
                ' already padded "09:05:00" pass through unchanged.
                strRUTime = If(Len(strTime) = 7, "0" & strTime, strTime)
                strFinal = Trim(strRUDate & " " & strRUTime)
            End If
            Return strFinal
        End Function

        ''' <summary>
        ''' Handles only the date part and discards the time after the first space. Unlike
        ''' DateTimeToDBFormat, an unrecognized culture still gets the dot-normalized date. Input
        ''' without a space gives an empty date, which throws in both culture branches and returns
        ''' an empty string for any other culture.
        ''' </summary>
        Public Shared Function DateFromDateTimeToDBFormat(culture As String, strDateTime As String) As String
            Dim strFinal As String
            Dim strUSDate As String
            Dim strUSMonth As String
            Dim strUSDay As String
            Dim strUSYear As String
            Dim strRUDate As String
            Dim strRUMonth As String
            Dim strRUDay As String
            Dim strRUYear As String
            Dim strRest As String

            Dim strDate As String = Trim(Mid(strDateTime, 1, InStr(strDateTime, " ")))
            strDate = strDate.Replace("/", ".").Replace("-", ".")
            ' This is the default result for cultures other than the two handled below.
            strFinal = strDate
            If culture = "en-US" Then
                strUSMonth = If(Len(Mid(strDate, 1, InStr(strDate, ".") - 1)) < 2, "0" & Mid(strDate, 1, InStr(strDate, ".") - 1), Mid(strDate, 1, InStr(strDate, ".") - 1))
                strRUMonth = Trim(Mid(strDate, InStr(strDate, ".") + 1, Len(strDate)))
                strUSDay = If(Len(Mid(strRUMonth, 1, InStr(strRUMonth, ".") - 1)) < 2, "0" & Mid(strRUMonth, 1, InStr(strRUMonth, ".") - 1), Mid(strRUMonth, 1, InStr(strRUMonth, ".") - 1))
                strUSYear = Mid(strRUMonth, InStrRev(strRUMonth, ".") + 1)
                ' The en-US result is year.month.day, e.g. "3/7/2021 10:00 AM" gives "2021.03.07".
                strUSDate = Trim(strUSYear & "." + strUSMonth & "." & strUSDay)
                strFinal = Trim(strUSDate)
            ElseIf culture = "ru-RU" Then
                ' For ru-RU the first and second segments are padded and the last is not. The
                ' result is ordered last.second.first, so "7.3.2021 09:00:00" gives "2021.03.07".
                strRUYear = If(Len(Mid(strDate, 1, InStr(strDate, ".") - 1)) < 2, "0" & Mid(strDate, 1, InStr(strDate, ".") - 1), Mid(strDate, 1, InStr(strDate, ".") - 1))
                strRest = Trim(Mid(strDate, InStr(strDate, ".") + 1, Len(strDate)))
                strRUMonth = If(Len(Mid(strRest, 1, InStr(strRest, ".") - 1)) < 2, "0" & Mid(strRest, 1, InStr(strRest, ".") - 1), Mid(strRest, 1, InStr(strRest, ".") - 1))
                strRUDay = Mid(strRest, InStrRev(strRest, ".") + 1)
                strRUDate = Trim(strRUDay + "." & strRUMonth & "." & strRUYear)
                strFinal = Trim(strRUDate)
            End If
            Return strFinal
        End Function
        ''' <summary>
        ''' Handles only the time part, using the same hour and minute rules as DateTimeToDBFormat.
        ''' The result is always trimmed, and for an unrecognized culture it is the text after the
        ''' first space.
        ''' </summary>
        Public Shared Function TimeFromDateTimeToDBFormat(culture As String, strDateTime As String) As String
            Dim strFinal As String
            Dim strUSHour As String
            Dim strUSMinutes As String
            Dim strUSTime As String
            ' Slices from the first space as DateTimeToDBFormat does; input without a space makes
            ' Mid throw because the start is 0.
            Dim strTime As String = Trim(Mid(strDateTime, InStr(strDateTime, " "), Len(strDateTime)))

            strFinal = strTime
            If culture = "en-US" Then
                If InStr(strTime, " ") > 0 AndAlso InStr(strTime, ":") > 0 AndAlso LCase(Trim(Mid(strTime, InStrRev(LCase(strTime), " "), Len(strTime)))) = "am" Then
                    strUSHour = If(Mid(strTime, 1, InStr(strTime, ":") - 1) = "12", "00", If(Len(Mid(strTime, 1, InStr(strTime, ":") - 1)) < 2, "0" & Mid(strTime, 1, InStr(strTime, ":") - 1), Mid(strTime, 1, InStr(strTime, ":") - 1)))

                ElseIf InStr(strTime, " ") > 0 AndAlso InStr(strTime, ":") > 0 AndAlso LCase(Trim(Mid(strTime, InStrRev(LCase(strTime), " "), Len(strTime)))) = "pm" Then
                    strUSHour = (Convert.ToInt32(Mid(strTime, 1, InStr(strTime, ":") - 1)) Mod 12 + 12).ToString()
                Else
                    strUSHour = If(Len(Mid(strTime, 1, InStr(strTime, ":") - 1)) < 2, "0" & Mid(strTime, 1, InStr(strTime, ":") - 1), Mid(strTime, 1, InStr(strTime, ":") - 1))

                End If
                ' Uses the same slice as DateTimeToDBFormat: from after the first colon through
                ' the seconds, e.g. "45:10" from "3:45:10 PM".
                strUSMinutes = Mid(strTime, InStr(strTime, ":") + 1, InStrRev(strTime, ":"))
                strUSTime = strUSHour & ":" & strUSMinutes
                strFinal = Trim(strUSTime)

            ElseIf culture = "ru-RU" Then
                ' ru-RU only pads a 7-character time such as "9:05:00" to "09:05:00".
                strFinal = If(Len(strTime) = 7, "0" & strTime, strTime)
            End If
            Return Trim(strFinal)
        End Function


        ''' <summary>
        ''' Takes date-only input, so no space is needed, and follows the date rules of
        ''' DateTimeToDBFormat. en-US "3-7-2021" and ru-RU "7.3.2021" both give "2021.03.07", and
        ''' other cultures get the dot-normalized string.
        ''' </summary>
        Public Shared Function DateToDBFormat(culture As String, strDate As String) As String

            Dim strFinal As String
            Dim strUSDate As String
            Dim strUSMonth As String
            Dim strUSDay As String
            Dim strUSYear As String
            Dim strRUDate As String
            Dim strRUMonth As String
            Dim strRUDay As String
            Dim strRUYear As String
            ' A Nothing argument makes this Replace call throw a NullReferenceException.
            strDate = strDate.Replace("/", ".").Replace("-", ".")
            strFinal = strDate
            If culture = "en-US" Then
                strUSMonth = If(Len(Mid(strDate, 1, InStr(strDate, ".") - 1)) < 2, "0" & Mid(strDate, 1, InStr(strDate, ".") - 1), Mid(strDate, 1, InStr(strDate, ".") - 1))
                strUSDate = Trim(Mid(strDate, InStr(strDate, ".") + 1, Len(strDate)))

                strUSDay = If(Len(Mid(strUSDate, 1, InStr(strUSDate, ".") - 1)) < 2, "0" & Mid(strUSDate, 1, InStr(strUSDate, ".") - 1), Mid(strUSDate, 1, InStr(strUSDate, ".") - 1))
                strUSYear = Mid(strUSDate, InStrRev(strUSDate, ".") + 1)

                strRUDate = Trim(strUSYear & "." + strUSMonth & "." & strUSDay)
                strFinal = Trim(strRUDate)
            ElseIf culture = "ru-RU" Then

                strRUYear = If(Len(Mid(strDate, 1, InStr(strDate, ".") - 1)) < 2, "0" & Mid(strDate, 1, InStr(strDate, ".") - 1), Mid(strDate, 1, InStr(strDate, ".") - 1))
                strRUMonth = Trim(Mid(strDate, InStr(strDate, ".") + 1, Len(strDate)))
                strRUDay = If(Len(Mid(strRUMonth, 1, InStr(strRUMonth, ".") - 1)) < 2, "0" & Mid(strRUMonth, 1, InStr(strRUMonth, ".") - 1), Mid(strRUMonth, 1, InStr(strRUMonth, ".") - 1))
                strRUMonth = Mid(strRUMonth, InStrRev(strRUMonth, ".") + 1)
                strRUDate = Trim(strRUMonth + "." & strRUDay + "." & strRUYear)
                strFinal = Trim(strRUDate)
            End If
            Return strFinal
        End Function

        ''' <summary>
        ''' Takes time-only input with the en-US and ru-RU rules of DateTimeToDBFormat. "12:15 AM"
        ''' becomes "00:15" and ru-RU "9:05:00" becomes "09:05:00". Other cultures get the time back
        ''' unchanged and untrimmed.
        ''' </summary>
        Public Shared Function TimeToDBFormat(culture As String, strTime As String) As String
            Dim strFinal As String = strTime
            Dim strUSHour As String
            Dim strUSMinutes As String
            Dim strUSTime As String
            Dim strRUTime As String
            If culture = "en-US" Then
                If InStr(strTime, " ") > 0 AndAlso InStr(strTime, ":") > 0 AndAlso LCase(Trim(Mid(strTime, InStrRev(LCase(strTime), " "), Len(strTime)))) = "am" Then
                    strUSHour = If(Mid(strTime, 1, InStr(strTime, ":") - 1) = "12", "00", If(Len(Mid(strTime, 1, InStr(strTime, ":") - 1)) < 2, "0" & Mid(strTime, 1, InStr(strTime, ":") - 1), Mid(strTime, 1, InStr(strTime, ":") - 1)))

                ElseIf InStr(strTime, " ") > 0 AndAlso InStr(strTime, ":") > 0 AndAlso LCase(Trim(Mid(strTime, InStrRev(LCase(strTime), " "), Len(strTime)))) = "pm" Then
                    strUSHour = (Convert.ToInt32(Mid(strTime, 1, InStr(strTime, ":") - 1)) Mod 12 + 12).ToString()
                Else
                    ' For en-US, a time without a colon reaches this branch, where Mid gets length
                    ' -1 and throws.
                    strUSHour = If(Len(Mid(strTime, 1, InStr(strTime, ":") - 1)) < 2, "0" & Mid(strTime, 1, InStr(strTime, ":") - 1), Mid(strTime, 1, InStr(strTime, ":") - 1))

                End If
                strUSMinutes = Mid(strTime, InStr(strTime, ":") + 1, InStrRev(strTime, ":"))
                strUSTime = strUSHour & ":" & strUSMinutes
                strFinal = Trim(strUSTime)

            ElseIf culture = "ru-RU" Then
                strRUTime = If(Len(strTime) = 7, "0" & strTime, strTime)
                strFinal = Trim(strRUTime)
            End If
            Return strFinal
        End Function

        ''' <summary>
        ''' Determines if one date is greater than (i.e. later than) another date
        ''' </summary>
        ''' <param name="theDateStr">The date as string to check (the first argument).</param>
        ''' <param name="minDateStr">The date as string serving as minimum (should be before the first argument).</param>
        Public Shared Function GreaterThan(theDateStr As String, minDateStr As String) As Boolean
            Dim theDate As DateTime
            Dim minDate As DateTime

            Dim ret As Boolean = False

            ' TryParse uses the current culture's formats, so the same string can parse
            ' differently under another culture. If either string fails to parse, the result stays
            ' False, so this and LessOrEqualThan are not exact opposites.
            If DateTime.TryParse(Trim(theDateStr), theDate) AndAlso DateTime.TryParse(Trim(minDateStr), minDate) Then
                ret = (DateTime.Compare(theDate, minDate) > 0)
            End If

            Return ret
        End Function

        ''' <summary>
        ''' Determines if one date is greater than (i.e. later than) or equal to another date
        ''' </summary>
        ''' <param name="theDateStr">The date as string to check (the first argument).</param>
        ''' <param name="minDateStr">The date as string serving as minimum (should be same or before the first argument).</param>
        Public Shared Function GreaterOrEqualThan(theDateStr As String, minDateStr As String) As Boolean
            Dim theDate As DateTime
            Dim minDate As DateTime

            Dim ret As Boolean = False

            ' Parses as GreaterThan does; unparsable input returns False rather than throwing.
            If DateTime.TryParse(Trim(theDateStr), theDate) AndAlso DateTime.TryParse(Trim(minDateStr), minDate) Then
                ret = (DateTime.Compare(theDate, minDate) >= 0)
            End If

            Return ret
        End Function

        ''' <summary>
        ''' Determines if one date is less than (i.e. earlier than) another date
        ''' </summary>
        ''' <param name="theDateStr">The date as string to check (the first argument).</param>
        ''' <param name="maxDateStr">The date as string serving as maximum (should be after the first argument).</param>
        Public Shared Function LessThan(theDateStr As String, maxDateStr As String) As Boolean
            Dim theDate As DateTime
            Dim maxDate As DateTime

            Dim ret As Boolean = False

            ' Unparsable input on either side yields False.
            If DateTime.TryParse(Trim(theDateStr), theDate) AndAlso DateTime.TryParse(Trim(maxDateStr), maxDate) Then
                ret = (DateTime.Compare(theDate, maxDate) < 0)
            End If

            Return ret
        End Function

        ''' <summary>
        ''' Determines if one date is less than (i.e. earlier than) or equal to another date
        ''' </summary>
        ''' <param name="theDateStr">The date as string to check (the first argument).</param>
        ''' <param name="maxDateStr">The date as string serving as maximum (should be same or after the first argument).</param>
        Public Shared Function LessOrEqualThan(theDateStr As String, maxDateStr As String) As Boolean
            Dim theDate As DateTime
            Dim maxDate As DateTime

            Dim ret As Boolean = False

            ' The result is also False when either string fails to parse, so False does not prove
            ' the first date is later.
            If DateTime.TryParse(Trim(theDateStr), theDate) AndAlso DateTime.TryParse(Trim(maxDateStr), maxDate) Then
                ret = (DateTime.Compare(theDate, maxDate) <= 0)
            End If

            Return ret
        End Function

        ''' <summary>
        ''' Determines if a date is between two other dates
        ''' </summary>
        ''' <param name="theDateStr">The date to check against (the first argument).</param>
        ''' <param name="minDateStr">The date serving as minimum (should be before or same as the first argument).</param>
        ''' <param name="maxDateStr">The date serving as maximum (should be after or same as the first argument).</param>
        ''' <param name="inclusive">Is the current date inclusive of the min and max dates.</param>
        ''' <seealso>
        ''' <see>src="https://stackoverflow.com/questions/6772204/c-sharp-determine-if-date-falls-between-two-date-ranges"</see>
        ''' </seealso>
        Public Shared Function IsBetween(theDateStr As String, minDateStr As String, maxDateStr As String, Optional inclusive As Boolean = True) As Boolean
            Dim theDate As DateTime
            Dim minDate As DateTime
            Dim maxDate As DateTime

            Dim ret As Boolean = False

            ' Parses with the exact pattern "yyyy/MM/dd" and invariant formatting, so only strings
            ' such as "2021/03/07" succeed. The dotted "2021.03.07" from the DBFormat functions
            ' and the unpadded "2021/3/7" both fail, and any failure returns False.
            If DateTime.TryParseExact(Trim(theDateStr), "yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo, System.Globalization.DateTimeStyles.None, theDate) AndAlso
                DateTime.TryParseExact(Trim(minDateStr), "yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo, System.Globalization.DateTimeStyles.None, minDate) AndAlso
                DateTime.TryParseExact(Trim(maxDateStr), "yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo, System.Globalization.DateTimeStyles.None, maxDate) Then

                If inclusive Then
                    ' The inclusive test keeps both endpoints: with min "2021/03/01" and max
                    ' "2021/03/31", both of those dates return True. If min is later than max, no
                    ' date passes either test.
                    ret = (DateTime.Compare(theDate, minDate) >= 0) AndAlso (Not (DateTime.Compare(theDate, maxDate) > 0))
                Else
                    ' The exclusive test drops both endpoints, so a date equal to min or max
                    ' returns False.
                    ret = (DateTime.Compare(theDate, minDate) > 0) AndAlso (DateTime.Compare(theDate, maxDate) < 0)
                End If
            End If

            Return ret
        End Function

        Public Shared Function DateByDaysFromNow(aDays As Integer) As DateTime
            ' Counts from the current local time and keeps its time of day; a negative count moves
            ' into the past.
            Return DateTime.Now.AddDays(aDays)
        End Function

        Public Shared Function isSameDate(date1 As Date, date2 As Date) As Boolean
            ' Only year, month and day are compared, so the time of day and the DateTime Kind are
            ' ignored: 00:00 and 23:59 on the same day count as the same date.
            If (date1.Year = date2.Year) AndAlso (date1.Month = date2.Month) AndAlso (date1.Day = date2.Day) Then
                Return True
            Else
                Return False
            End If
        End Function

    End Class
End Namespace
