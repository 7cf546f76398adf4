Imports System.Drawing

Namespace Core

Public Class Font

    Public Shared Function ToBold(ByVal OriginalFont As System.Drawing.Font) As System.Drawing.Font
        ToBold = Nothing
        Try


            ' The new font carries only the Bold style, so italic or underline on the original is
            ' dropped. The caller owns the returned Font, and on error Nothing is returned.
            Dim aFont As New System.Drawing.Font(OriginalFont.FontFamily, OriginalFont.Size, FontStyle.Bold)
            ToBold = aFont

        Catch ex As Exception
            Exception.ExceptionMessage(ex.Message, "Font.ToBold")
        End Try
    End Function

    Public Shared Function ToSize(ByVal OriginalFont As System.Drawing.Font, ByVal NewSize As Single) As System.Drawing.Font
        ToSize = Nothing
        Try

            ' Family and style are kept and only the size changes. A size of 0 or less throws, and
            ' Nothing is returned.
            Dim aFont As New System.Drawing.Font(OriginalFont.FontFamily, NewSize, OriginalFont.Style)
            ToSize = aFont

        Catch ex As Exception
            Exception.ExceptionMessage(ex.Message, "Font.ToSize")
        End Try
    End Function

End Class
End Namespace
