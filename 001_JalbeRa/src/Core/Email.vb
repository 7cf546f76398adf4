Imports System.Windows.Forms

Namespace Core

Public Class Email
    Public Shared Function ValidAddress(ByVal aEmail As String) As Boolean
        Try
            If aEmail.IndexOf("@"c) <> aEmail.LastIndexOf("@"c) OrElse aEmail.IndexOf("@"c) = -1 Then
                Return False
            End If

            If aEmail.IndexOf("@"c) = aEmail.Length - 1 OrElse aEmail(aEmail.IndexOf("@"c) + 1) = "."c Then
                Return False
            End If

            ' LastIndexOf scans the whole string, so the last dot anywhere in the text decides
            ' this check.
            If aEmail.LastIndexOf(".") = aEmail.Length - 1 OrElse aEmail.LastIndexOf(".") = -1 Then
                Return False
            End If

            If aEmail.Contains(" ") OrElse aEmail.Contains("\") OrElse aEmail.Contains("/") OrElse aEmail.Contains("*") OrElse aEmail.Contains(";") Then
                Return False
            End If

            Return True
        Catch ex As Exception
            ' A null argument makes IndexOf throw. The message is reported and the function falls
            ' through to its default result, False.
            Exception.ExceptionMessage(ex.Message, "Email.ValidAddress")
        End Try
    End Function

    Public Shared Function ValidateAddressesInTextBox(ByVal aTextBox As TextBox) As Boolean
        ' Assigning the function name sets the default result, so an empty box, or an exception
        ' caught below, yields True.
        ValidateAddressesInTextBox = True
        Try
            Dim aAddressesArray() As String = Trim(aTextBox.Text).Split(";")

            For Each aAddress As String In aAddressesArray
                If Trim(aAddress) = "" Then Continue For

                If ValidAddress(aAddress.Trim) = False Then
                    aTextBox.Focus()
                    aTextBox.SelectAll()
                    Return False
                End If
            Next

        Catch ex As Exception
            Exception.ExceptionMessage(ex.Message, "Email.ValidateAddressesInTextBox")
        End Try
    End Function

    ''' <summary>
    ''' Selects each character in turn and reads its color, font family, bold and italic from the
    ''' selection. A new span or b/i tag is emitted only where a value differs from the previous
    ''' character. Returns an empty string for empty text or on error. Example: 'ab' with only 'b'
    ''' bold gives '&lt;html&gt;&lt;span ...&gt;a&lt;b&gt;b&lt;/b&gt;&lt;/span&gt;&lt;/html&gt;'.
    ''' </summary>
    Public Shared Function RtfToHTML(ByVal Box As RichTextBox) As String
        RtfToHTML = ""
        Try

            If Box.Text.Length = 0 Then Exit Function
            ' The selection start and length are saved here and restored at the end, because the
            ' per-character Select calls move the selection.
            Dim CurPos As Long = Box.SelectionStart
            Dim StartPos As Long = Box.SelectionLength
            ' The first character is written separately so its formatting seeds color, bold,
            ' italic and fontname for the comparisons in the loop.
            Box.Select(0, 1)
            Dim html, color, fontname As String
            html = "<html>"
            color = System.Drawing.ColorTranslator.ToHtml(Box.SelectionColor)
            Dim bold As Boolean = Box.SelectionFont.Bold
            Dim italic As Boolean = Box.SelectionFont.Italic
            fontname = Box.SelectionFont.FontFamily.Name
            html = html & "<span style=""font-family: " & fontname & "; color: " & color & """>"
            If bold Then html = html & "<b>"
            If italic Then html = html & "<i>"

            ' Spaces become &nbsp; so runs of spaces survive HTML whitespace collapsing. '&' is
            ' escaped first so the '&lt;' and '&gt;' entities added after it are not escaped
            ' again.
            If Box.Text.Substring(0, 1) = " " Then
                html = html & "&nbsp;"
            Else
                html = html & Box.Text.Substring(0, 1).Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;")
            End If

            Dim i As Integer = 0
            Dim fontsize As Short = 0

            ' i is 1-based for Mid, while Select and Substring take i - 1. Starting at 2 skips the
            ' character already written.
            For i = 2 To Box.Text.Length
                Box.Select(i - 1, 1)
                ' A line feed adds <br> before the character itself is appended below.
                If Box.Text.Substring(i - 1, 1) = Convert.ToChar(&HA) Then
                    html = html & "<br>"
                End If
                If System.Drawing.ColorTranslator.ToHtml(Box.SelectionColor) <> color Or Box.SelectionFont.FontFamily.Name <> fontname Then
                    html = html & "</span><span style=""font-family: " & Box.SelectionFont.FontFamily.Name & "; color: " & System.Drawing.ColorTranslator.ToHtml(Box.SelectionColor) & """>"
                End If
                If Box.SelectionFont.Bold <> bold Then
                    If Box.SelectionFont.Bold = False Then
                        html = html & "</b>"
                    Else
                        html = html & "<b>"
                    End If
                End If
                If Box.SelectionFont.Italic <> italic Then
                    If Box.SelectionFont.Italic = False Then
                        html = html & "</i>"
                    Else
                        html = html & "<i>"
                    End If
                End If
                If Mid(Box.Text, i, 1) = " " Then
                    html = html & "&nbsp;"
                Else
                    html = html & Mid(Box.Text, i, 1).Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;")
                End If
                color = System.Drawing.ColorTranslator.ToHtml(Box.SelectionColor)
                bold = Box.SelectionFont.Bold
                italic = Box.SelectionFont.Italic
                fontname = Box.SelectionFont.FontFamily.Name
                fontsize = Box.SelectionFont.Size
            Next

            ' Bold or italic tags still open after the last character are closed before the span
            ' and the document end.
            If bold = True Then html = html & "</b>"
            If italic = True Then html = html & "</i>"
            html = html & "</span></html>"
            Box.Select(CurPos, StartPos)
            RtfToHTML = html

        Catch ex As Exception
            Exception.ExceptionMessage(ex.Message, "Email.RtfToHTML")
        End Try
    End Function
End Class

''' <summary>
''' ToString returns Text, so list controls that display items through ToString show Text while
''' Value stays attached to the item.
''' </summary>
Public Class ValueText

    Public Sub New(ByVal value As Integer, ByVal text As String)
        Me.Value = value
        Me.Text = text
    End Sub

    Public Property Value As Integer
    Public Property Text As String

    Public Overrides Function ToString() As String
        Return Me.Text
    End Function

End Class

''' <summary>
''' ToString shows Text2, while Text1 is only carried along.
''' </summary>
Public Class ValueText2

    Public Sub New(ByVal value As Integer, ByVal text1 As String, ByVal text2 As String)
        Me.Value = value
        Me.Text1 = text1
        Me.Text2 = text2
    End Sub

    Public Property Value As Integer
    Public Property Text1 As String
    Public Property Text2 As String

    Public Overrides Function ToString() As String
        Return Me.Text2
    End Function
End Class

Public Class ValueText3

    Public Sub New(ByVal value As String, ByVal text1 As String, ByVal text2 As String)
        Me.Value = value
        Me.Text1 = text1
        Me.Text2 = text2
    End Sub

    Public Property Value As String
    Public Property Text1 As String
    Public Property Text2 As String

    Public Overrides Function ToString() As String
        Return Me.Text2
    End Function
End Class

Public Class StrValueText

    Public Sub New(ByVal value As String, ByVal text As String)
        Me.Value = value
        Me.Text = text
    End Sub

    Public Property Value As String
    Public Property Text As String

    Public Overrides Function ToString() As String
        Return Me.Text
    End Function

End Class
End Namespace
