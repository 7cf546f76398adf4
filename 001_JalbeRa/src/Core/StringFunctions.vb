' Shared helpers for splitting, checking, joining and padding strings, for repeated characters and
' for file extensions. RoundNumber and PowerNumber first pass their input through
' FixDecimalString, so they accept either a dot or a comma as the separator. None of the helpers
' keeps state.
Imports System.Globalization

Namespace Core
Public Class StringFunctions

  ''' <summary>
  ''' Returns the text before or after the first sCutAt, or an empty string in both modes when
  ''' sCutAt is absent. InStr's 1-based position becomes Substring's 0-based index, so "12,50" cut
  ''' at "," gives "12" or "50".
  ''' </summary>
  Public Shared Function SplitSubstring(sFullString As String, sCutAt As String, bBefore As Boolean) As String
    SplitSubstring = ""
    Dim iCutAtPos As Integer = InStr(sFullString, sCutAt)
    If iCutAtPos > 0 Then
      If bBefore Then
        SplitSubstring = sFullString.Substring(0, iCutAtPos - 1)
      Else
        SplitSubstring = sFullString.Substring(iCutAtPos + sCutAt.Length - 1)
      End If
    End If
  End Function

  ''' <summary>
  ''' An empty array gives True, and several separators such as "1,2.3" still pass.
  ''' </summary>
  Public Shared Function IsNumber(arr As String()) As Boolean
    For Each tmp As String In arr
      If tmp = "" Then Return False
      For Each c As Char In tmp
        If Not Char.IsNumber(c) Then
          If c <> "."c AndAlso c <> ","c Then
            Return False
          End If
        End If
      Next
    Next
    Return True
  End Function

  ''' <summary>
  ''' The delimiter goes in only between non-empty parts, so {"a", "", "b"} joined with "-" gives
  ''' "a-b".
  ''' </summary>
  Public Shared Function JoinStringsWith(str As String(), del As String) As String
    JoinStringsWith = ""
    For Each tmp As String In str
      If JoinStringsWith <> "" And tmp <> "" Then JoinStringsWith += del
      JoinStringsWith += tmp
    Next
  End Function

  Public Shared Function RoundNumber(ByVal number As String, ByVal decimalPlaces As Integer) As String
    If number.Trim = "" Then Return number
    Try
      If decimalPlaces.ToString = "" Then decimalPlaces = 0
      Dim DecChar As Char = CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
      number = FixDecimalString(number)
      ' leftLength ends as the count of characters before the separator, or the whole length when
      ' there is none. For example "12,5" gives 2, and with three places the loop below adds two
      ' zeros to make "12,500".
      Dim leftLength As Integer = -1
      Dim decPointFound As Boolean = False
      For Each c As Char In number
        If decPointFound = False Then
          leftLength += 1
        End If
        If c = DecChar Then
          decPointFound = True
        End If
      Next
      If decPointFound = False Then
        leftLength = number.Length
      End If
      If number.Length - leftLength - If(decPointFound, 1, 0) < decimalPlaces Then
        If decPointFound = False And decimalPlaces <> 0 Then
          number = number & DecChar
        End If
        For i As Integer = 0 To decimalPlaces - (number.Length - leftLength)
          number = number & 0
        Next
      Else
        ' Rounds midpoints away from zero, so "2.345" becomes 2.35 at two places; any failure
        ' returns the string as already normalised, not the original.
        number = CDec(Math.Round(Convert.ToDecimal(number), decimalPlaces, MidpointRounding.AwayFromZero))
      End If
      Return number
    Catch ex As System.Exception
      Return number
    End Try
  End Function

  ''' <summary>
  ''' Removes spaces; when both a dot and a comma appear, the later one is kept and the other is
  ''' removed, so "1.234,56" becomes "1234,56". Remaining duplicates are removed from the left, so
  ''' "1,234,567" becomes "1234,567".
  ''' </summary>
  Public Shared Function FixDecimalString(number As String) As String
    Dim DecChar As Char = CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
    number = number.Replace(" ", "")
    If number.Contains(",") And number.Contains(".") Then
      If InStr(number, ".") > InStr(number, ",") Then
        number = number.Replace(",", "")
      Else
        number = number.Replace(".", "")
      End If
    End If

    If number.Contains(",") Then
      While number.Split(","c).Length - 1 > 1
        number = number.Remove(InStr(number, ",") - 1, 1)
      End While
    End If

    If number.Contains(".") Then
      While number.Split("."c).Length - 1 > 1
        number = number.Remove(InStr(number, ".") - 1, 1)
      End While
    End If

    If DecChar = "." Then number = number.Replace(",", ".")
    If DecChar = "," Then number = number.Replace(".", ",")

    Return number
  End Function

  ''' <summary>
  ''' Scales by 10 to the Power through Math.Pow's Double, so "12,5" with 2 gives 1250; failures,
  ''' including a product too large for a Decimal, return the normalised input.
  ''' </summary>
  Public Shared Function PowerNumber(ByVal number As String, ByVal Power As Integer) As String
    If number.Trim = "" Then Return number
    Try
      number = FixDecimalString(number)
      Dim ret As Decimal = Convert.ToDecimal(number)
      ret = ret * Math.Pow(10, Power)
      Return ret.ToString
    Catch ex As System.Exception
      Return number
    End Try
  End Function


  ''' <summary>
  ''' Collects every non-empty piece between a start and the next end, left to right without
  ''' overlap; an unclosed start stops that text. For example "a[x]b[]c[y" gives only "x".
  ''' </summary>
  Public Shared Function GetStringsBetween(ByVal text As String(), ByVal StartSymbol As String, ByVal EndSymbol As String) As String()
    Dim results As New System.Collections.Generic.List(Of String)
    For Each theText As String In text
      Dim textpart As String
      textpart = theText
      If textpart.IndexOf(StartSymbol) = (-1) Then Continue For
      While textpart.IndexOf(StartSymbol) <> (-1)
        Try
          Dim StartPInt As Integer
          StartPInt = textpart.IndexOf(StartSymbol) + StartSymbol.Length
          Dim MidPInt As Integer
          MidPInt = textpart.IndexOf(EndSymbol, StartPInt)
          If MidPInt = (-1) Then Exit While
          If MidPInt <= StartPInt Then
            textpart = textpart.Substring(MidPInt + EndSymbol.Length)
            Continue While
          End If
          results.Add(textpart.Substring(StartPInt, MidPInt - StartPInt))

          textpart = textpart.Substring(MidPInt + EndSymbol.Length)
        Catch
          Exit While
        End Try
      End While
    Next

    Return results.ToArray
  End Function


  Public Shared Function PadWithZeroes(ByVal text As String, ByVal charCount As Integer)

    While text.Length < charCount
      text = text.Insert(0, "0")
    End While

    Return text

  End Function


  Public Shared Function Tabs(n As Integer) As String

    Return New String(vbTab, n)

  End Function


  Public Shared Function Spaces(n As Integer) As String

    Return "".PadRight(n, " "c)

  End Function


  Public Shared Function Zeroes(n As Integer) As String

    Return "".PadRight(n, "0"c)

  End Function


  ''' <summary>
  ''' Each break is a single carriage return, not a CR LF pair.
  ''' </summary>
  Public Shared Function NewLines(ByVal n As Integer) As String
    Return New String(vbCr, n)
  End Function

  ''' <summary>
  ''' Returns the extension with its dot only when the last dot follows the last backslash, so
  ''' "C:\a.b\file" gives an empty string; forward slashes are not treated as separators.
  ''' </summary>
  Public Shared Function GetExtn(ByVal FullName As String) As String
    GetExtn = ""
    Dim tmpPos As Integer = InStrRev(FullName, ".")
    Dim tmpSlashPos As Integer = InStrRev(FullName, "\")
    If tmpPos > tmpSlashPos Then
      GetExtn = Mid(FullName, tmpPos)
    End If
  End Function

End Class
End Namespace
