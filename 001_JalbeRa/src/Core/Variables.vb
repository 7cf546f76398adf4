Imports JalbeRa.Core

Namespace Core
''' <summary>
''' Every method is Shared, so the class is used without creating an instance.
''' </summary>
Public Class Variables


    ''' <summary>
    ''' Retrieve proper boolean value
    ''' </summary>
    ''' <param name="bool">Value to be checked</param>
    ''' <returns>Proper value - 1 = True, 0 = False</returns>
    Public Shared Function GetProperBooleanValue(bool As Boolean) As Integer
        If bool Then Return 1
        Return 0
    End Function


    ''' <summary>
    ''' Extract integer value from string
    ''' </summary>
    ''' <param name="str">String which contains integer</param>
    ''' <returns>Integer</returns>
    Public Shared Function ExtractIntegerFromString(str As String) As Integer
        Dim strExtract As String = ""

        For Each c As Char In str
            If Char.IsNumber(c) Then strExtract += c                            'only numbers will be added to the result.
        Next

        ' Digits anywhere in the text are joined, so "a1b-23" gives 123 and the sign is lost. Text
        ' without digits throws FormatException, and more digits than Int32 holds throw
        ' OverflowException.
        Return Convert.ToInt32(strExtract)
    End Function


    ''' <summary>
    ''' Check if object is null
    ''' </summary>
    ''' <param name="obj">Object to be checked</param>
    ''' <returns>Value - '' if NULL, real value otherwise</returns>
    Public Shared Function Isnull(ByVal obj As Object) As String
        ' DBNull, Nothing and empty text all give an empty string.
        If Not IsDBNull(obj) AndAlso Not (obj Is Nothing) AndAlso Not (obj.ToString = "") Then
            Return CharsConversions.Charc_swli(obj.ToString)
        End If

        Return ""
    End Function


End Class
End Namespace
