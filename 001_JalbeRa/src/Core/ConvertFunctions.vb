' Spells a money amount out in words and converts numeric text between the current culture's
' decimal separator and a dot. An instance holds a connection and a resource manager set up by the
' constructor. SumInWords splits the amount into three-digit groups, has NumWordPart spell each
' group from resource strings with Lithuanian fallback words, and adds thousand or million forms,
' the currency code, the cents and a currency text read from the database. Errors are caught,
' passed to Exception.ExceptionMessage, and the method returns its initial empty or zero value.
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace Core
Public Class ConvertFunctions

#Region "private_objects"
  Private mConnection As MySQL.Connection
  Private mResourceManager As Region.ResourceManager
#End Region

#Region "constructors"

  ''' <summary>
  ''' If building the resource manager throws, the error is reported and the field stays Nothing, so
  ''' later SumInWords calls fail inside their own Try and return an empty string.
  ''' </summary>
  Sub New(aConnection As MySQL.Connection, aCulture As String, aResourcesPath As String, Optional aBaseName As String = "resource")
    Try
      mConnection = aConnection
      mResourceManager = New Region.ResourceManager(aCulture, aResourcesPath, aBaseName)
    Catch ex As System.Exception
      Call Exception.ExceptionMessage(ex.Message, "Core.ConvertFunctions.New")
    End Try
  End Sub

#End Region

#Region "private_methods"

  ''' <summary>
  ''' Spells one group of three digits (hundreds, tens, units, each 0 to 9), with every word
  ''' followed by a space, and returns an empty string for 0 0 0. For example 2, 1, 5 gives "du
  ''' šimtai penkiolika ": Simple1(1), the plural hundred, no tens word, then Simple2(4).
  ''' </summary>
  Private Function NumWordPart(NumPart1 As Single, NumPart2 As Single, NumPart3 As Single) As String
    NumWordPart = ""
    Try
      ' Each table is indexed by a digit from 1 to 9 minus one: Simple1 holds one to nine, Simple2
      ' eleven to nineteen, simple3 ten to ninety, and Simple4 the singular and plural hundred.
      Dim Simple1(10) As String
      Dim Simple2(10) As String
      Dim simple3(10) As String
      Dim Simple4(2) As String
      Dim i As Long = 0
      Simple1(0) = mResourceManager.GetResourceString("one_musc", "vienas")
      Simple1(1) = mResourceManager.GetResourceString("two_musc", "du")
      Simple1(2) = mResourceManager.GetResourceString("three", "trys")
      Simple1(3) = mResourceManager.GetResourceString("four_musc", "keturi")
      Simple1(4) = mResourceManager.GetResourceString("five_musc", "penki")
      Simple1(5) = mResourceManager.GetResourceString("six_musc", "šeši")
      Simple1(6) = mResourceManager.GetResourceString("seven_musc", "septyni")
      Simple1(7) = mResourceManager.GetResourceString("eight_musc", "aštuoni")
      Simple1(8) = mResourceManager.GetResourceString("nine_musc", "devyni")
      Simple1(9) = mResourceManager.GetResourceString("ten", "dešimt")
      For i = 0 To 9
        Simple1(i) = Simple1(i) & " "
      Next
      Simple2(0) = mResourceManager.GetResourceString("eleven", "vienuolika")
      Simple2(1) = mResourceManager.GetResourceString("twelve", "dvylika")
      Simple2(2) = mResourceManager.GetResourceString("thirteen", "trylika")
      Simple2(3) = mResourceManager.GetResourceString("fourteen", "keturiolika")
      Simple2(4) = mResourceManager.GetResourceString("fifteen", "penkiolika")
      Simple2(5) = mResourceManager.GetResourceString("sixteen", "šešiolika")
      Simple2(6) = mResourceManager.GetResourceString("seventeen", "septyniolika")
      Simple2(7) = mResourceManager.GetResourceString("eighteen", "aštuoniolika")
      Simple2(8) = mResourceManager.GetResourceString("nineteen", "devyniolika")
      Simple2(9) = mResourceManager.GetResourceString("twenty", "dvidešimt")
      For i = 0 To 9
        Simple2(i) = Simple2(i) & " "
      Next
      simple3(0) = mResourceManager.GetResourceString("ten", "dešimt")
      simple3(1) = mResourceManager.GetResourceString("twenty", "dvidešimt")
      simple3(2) = mResourceManager.GetResourceString("thirty", "trisdešimt")
      simple3(3) = mResourceManager.GetResourceString("forty", "keturiasdešimt")
      simple3(4) = mResourceManager.GetResourceString("fifty", "penkiasdešimt")
      simple3(5) = mResourceManager.GetResourceString("sixty", "šešiasdešimt")
      simple3(6) = mResourceManager.GetResourceString("seventy", "septyniasdešimt")
      simple3(7) = mResourceManager.GetResourceString("eighty", "aštuoniasdešimt")
      simple3(8) = mResourceManager.GetResourceString("ninety", "devyniasdešimt")
      simple3(9) = mResourceManager.GetResourceString("hundred", "šimtas")
      For i = 0 To 9
        simple3(i) = simple3(i) & " "
      Next
      Simple4(0) = mResourceManager.GetResourceString("hundred", "šimtas")
      Simple4(1) = mResourceManager.GetResourceString("hundreds", "šimtai")
      For i = 0 To 1
        Simple4(i) = Simple4(i) & " "
      Next
      Dim ResultStr As String = ""
      If NumPart1 <> 0 Then
        ResultStr = ResultStr & Simple1(NumPart1 - 1)
        If NumPart1 = 1 Then
          ResultStr = ResultStr & Simple4(0)
        Else
          ResultStr = ResultStr & Simple4(1)
        End If
      End If
      If NumPart2 <> 0 Then
        ' Tens of 1 with non-zero units make a teen, so the tens word is skipped here and the unit
        ' step takes the teen word from Simple2; tens of 1 with zero units still write the plain
        ' ten word.
        If NumPart2 <> 1 Or NumPart3 = 0 Then
          ResultStr = ResultStr & simple3(NumPart2 - 1)
        End If
      End If
      If NumPart3 <> 0 Then
        If NumPart2 = 1 Then
          ResultStr = ResultStr & Simple2(NumPart3 - 1)
        Else
          ResultStr = ResultStr & Simple1(NumPart3 - 1)
        End If
      End If
      NumWordPart = ResultStr
    Catch ex As System.Exception
      Call Exception.ExceptionMessage(ex.Message, "Core.ConvertFunctions.NumWordPart")
    End Try
  End Function

#End Region

#Region "public_methods"

  ''' <summary>
  ''' Returns "&lt;words&gt;&lt;currency&gt; &lt;two-digit cents&gt;", plus the database text for
  ''' the currency when there is one; the integer part is read as nine digits, so the words cover up
  ''' to 999 999 999.
  ''' </summary>
  Public Function SumInWords(aValue As Object, Optional aCurrencyName As String = "EUR") As String
    SumInWords = ""
    If Convert.ToString(aValue) = "" Then aValue = 0
    Try
      Dim scient(9) As String
      scient(0) = mResourceManager.GetResourceString("thousand", "tūkstantis")
      scient(1) = mResourceManager.GetResourceString("thousands", "tūkstančiai")
      scient(2) = mResourceManager.GetResourceString("thousands_", "tūkstančių")
      scient(3) = mResourceManager.GetResourceString("million", "milijonas")
      scient(4) = mResourceManager.GetResourceString("millions", "milijonai")
      scient(5) = mResourceManager.GetResourceString("millions_", "milijonų")
      scient(6) = mResourceManager.GetResourceString("minus", "Minus")
      scient(7) = mResourceManager.GetResourceString("zero", "Nulis")
      scient(8) = mResourceManager.GetResourceString("number_too_large", "Skaičius per didelis arba per mažas")
      scient(9) = mResourceManager.GetResourceString("number_too_small", "Skaičius per didelis arba per mažas")
      ' Looks up a text for the trimmed currency code, passing an extra SQL condition that keeps
      ' only rows whose del_date is null or empty; an empty result leaves this text out.
      Dim mValDec As String = Trim(MySQL.DB.FieldValueFromTableRecordById("val", "valdec", "valkod", Trim(aCurrencyName), mConnection.Ctx, "and ifnull(del_date, '') = ''"))
      Dim scient1(3) As String
      Dim scient2(3) As String
      Dim value As String = aValue.ToString
      Dim num As Decimal = CDec(Math.Round(ValToDbl(value), 2))
      Dim fract As Decimal = Nothing
      MathRoutines.SlipDecimal(num, num, fract)
      Dim i As Long = 0
      Dim fractStr As String
      Dim x As Decimal
      Dim preRes As String
      Dim residue As Long
      Dim tmpMinus As Decimal
      Dim simpl(8) As Single
      Dim Minus As String
      Dim resultNul As String
      scient1(0) = scient(0) & " "
      scient1(1) = scient(1) & " "
      scient1(2) = scient(2) & " "
      scient2(0) = scient(3) & " "
      scient2(1) = scient(4) & " "
      scient2(2) = scient(5) & " "
      Minus = scient(6) & " "
      resultNul = scient(7)
      preRes = ""
      If num < 0 Then
        preRes = preRes & Minus
        tmpMinus = num * -1
      Else
        tmpMinus = num
      End If
      x = tmpMinus
      ' Takes decimal digits off the magnitude from the right, so simpl(0) to simpl(2) become the
      ' millions group, simpl(3) to simpl(5) the thousands and simpl(6) to simpl(8) the units; 1
      ' 215 000 gives 0,0,1,2,1,5,0,0,0.
      For i = 8 To 0 Step -1
        residue = CLng(Int(x / 10))
        value = x Mod 10
        simpl(i) = CSng(value)
        x = residue
      Next i
      preRes = preRes & NumWordPart(simpl(0), simpl(1), simpl(2))
      ' Picks the million form from the group's last two digits: a units digit of 1 not after tens
      ' 1 takes the singular; 2 to 9 not after tens 1 take the plural; teens, or a zero unit under
      ' non-zero hundreds or tens, take the third form. The thousand lines below repeat this, so 1
      ' 215 000 reads "vienas milijonas du šimtai penkiolika tūkstančių ".
      If simpl(1) <> 1 And simpl(2) = 1 Then preRes = preRes & scient2(0)
      If simpl(1) <> 1 And simpl(2) <> 1 And simpl(2) <> 0 Then preRes = preRes & scient2(1)
      If simpl(1) = 1 And simpl(2) <> 0 Then preRes = preRes & scient2(2)
      If (simpl(0) <> 0 Or simpl(1) <> 0) And simpl(2) = 0 Then preRes = preRes & scient2(2)
      preRes = preRes & NumWordPart(simpl(3), simpl(4), simpl(5))
      If simpl(4) <> 1 And simpl(5) = 1 Then preRes = preRes & scient1(0)
      If simpl(4) <> 1 And simpl(5) <> 1 And simpl(5) <> 0 Then preRes = preRes & scient1(1)
      If simpl(4) = 1 And simpl(5) <> 0 Then preRes = preRes & scient1(2)
      If (simpl(3) <> 0 Or simpl(4) <> 0) And simpl(5) = 0 Then preRes = preRes & scient1(2)
      preRes = preRes & NumWordPart(simpl(6), simpl(7), simpl(8))
      ' When only the sign word came out, the integer part produced no words, so the sign is
      ' dropped and the zero word is used instead.
      If LCase(Trim(preRes)) = LCase(Trim(scient(6))) Then preRes = ""
      If Len(preRes) > 0 Then
        Mid(preRes, 1, 1) = UCase(Mid(preRes, 1, 1))
      Else
        preRes = resultNul & " "
      End If
      Dim tmpErr As String
      tmpErr = ""
      If Len(preRes) < 1 Then
        tmpErr = CStr(IIf(ValToDbl(aValue) > 0, scient(8), scient(9)))
      End If
      fractStr = CStr(fract)
      ' Left-pads the fraction text to two characters, so 5 becomes "05"; text longer than two
      ' characters gives New String a negative count, which throws, and the method then returns an
      ' empty string.
      fractStr = New String("0"c, 2 - Len(fractStr)) & fractStr
      If Trim(tmpErr) = "" Then
        SumInWords = Trim(preRes & aCurrencyName & " " & fractStr)
        If mValDec <> "" Then
          SumInWords = Trim(SumInWords & " " & mValDec)
        End If
      Else
        SumInWords = tmpErr
      End If
    Catch ex As System.Exception
      Call Exception.ExceptionMessage(ex.Message, "Core.ConvertFunctions.SumInWords")
    End Try
  End Function

#End Region

#Region "static_functions"

  ''' <summary>
  ''' Reads the text as a Double in any culture: a leading separator gets a 0 in front, a trailing
  ''' separator is dropped, the separator becomes a dot, and Val parses up to the first character it
  ''' cannot use. With a comma culture ",5" gives 0.5 and "12," gives 12.
  ''' </summary>
  Public Shared Function ValToDbl(objValue As Object) As Double
    ValToDbl = 0
    Try
      Dim result As String = objValue.ToString()
      If Mid(result, 1, 1) = Convert.ToChar(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) Then
        result = "0" + result
      End If
      ' On empty text Len is 0, and Mid with start 0 throws, so empty input is reported through
      ' ExceptionMessage and yields 0; ValToStr does the same and yields an empty string.
      If Mid(result, Len(result), 1) = Convert.ToChar(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) Then
        result = Mid(result, 1, Len(result) - 1)
      End If
      result = Replace(result, Convert.ToChar(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator), ".")
      ValToDbl = Val(result)
    Catch ex As System.Exception
      Call Exception.ExceptionMessage(ex.Message, "Core.ConvertFunctions.ValToDbl")
    End Try
  End Function

  Public Shared Function ValToStr(objValue As Object) As String
    ValToStr = ""
    Try
      Dim result As String = objValue.ToString()
      If Mid(result, 1, 1) = Convert.ToChar(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) Then
        result = "0" + result
      End If
      If Mid(result, Len(result), 1) = Convert.ToChar(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) Then
        result = Mid(result, 1, Len(result) - 1)
      End If
      result = Replace(result, Convert.ToChar(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator), ".")
      ValToStr = result
    Catch ex As System.Exception
      Call Exception.ExceptionMessage(ex.Message, "Core.ConvertFunctions.ValToStr")
    End Try
  End Function

  ''' <summary>
  ''' Formats the value with exactly precision digits after the culture's separator, taking either a
  ''' dot or a comma as the input separator. It returns an empty string when the text, after one
  ''' leading sign, holds anything but digits, commas, dots and spaces. With a comma culture and
  ''' precision 2, "-7" gives "-7,00", ".5" gives "0,50" and "3.14159" gives "3,14".
  ''' </summary>
  Public Shared Function ObjToStrDec(objValue As Object, precision As Short) As String
    ObjToStrDec = ""
    Try
      Dim result As String = Trim(objValue.ToString())
      If (result = "" Or result = ",") Or result = "." Then Exit Function
      Dim Minus As String = ""
      If Mid(result, 1, 1) = "+" Then result = Trim(Mid(result, 2, Len(result)))
      If Mid(result, 1, 1) = "-" Then
        Minus = "-"
        result = Trim(Mid(result, 2, Len(result)))
      End If
      Dim reg As Regex = New Regex("^[0-9,. ]+$")
      If Not reg.IsMatch(result) Then Exit Function
      result = Replace(result, ".", Convert.ToChar(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator))
      result = Replace(result, ",", Convert.ToChar(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator))
      Dim intPart As String = Trim(StringFunctions.SplitSubstring(result, Convert.ToChar(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator), True))
      Dim decIntPart As String = Trim(StringFunctions.SplitSubstring(result, Convert.ToChar(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator), False))
      ' After the replacements only the culture's own separator is left, so when that separator is
      ' a dot or a comma this tests whether the input had any separator at all.
      If Not (InStr(result, ".") > 0 Or InStr(result, ",") > 0) Then
        result = result + Convert.ToChar(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) + StringFunctions.Zeroes(precision)
      Else
        If decIntPart <> "" Then
          If precision <= 0 Then
            ' A precision of zero or less keeps only the integer digits, which truncates the value
            ' instead of rounding it.
            result = intPart
          Else
            If Len(decIntPart) > precision Then
              ' Math.Round on a Decimal rounds a midpoint to the even digit, so "2.345" becomes
              ' 2.34, and the result turns back into text in the current culture.
              result = Math.Round(CDec(result), precision)
            Else
              result = result + StringFunctions.Zeroes(precision - Len(decIntPart))
            End If
          End If
        Else
          result = result + StringFunctions.Zeroes(precision)
        End If
      End If
      If Mid(result, 1, 1) = Convert.ToChar(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) Then
        result = "0" + result
      End If
      If Mid(result, Len(result), 1) = Convert.ToChar(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) Then
        result = Mid(result, 1, Len(result) - 1)
      End If
      ObjToStrDec = Minus + result
    Catch ex As System.Exception
      Call Exception.ExceptionMessage(ex.Message, "Core.ConvertFunctions.ObjToStrDec")
    End Try
  End Function

#End Region

End Class
End Namespace
