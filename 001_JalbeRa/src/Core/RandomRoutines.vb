Namespace Core

Public Class RandomRoutines
    Public Shared Function GenerateGuidStr() As String
        GenerateGuidStr = ""
        Try

            ' The N format gives 32 hex digits without hyphens, so taking up to 50 characters
            ' keeps the whole string.
            GenerateGuidStr = Mid(Guid.NewGuid.ToString("N"), 1, 50)

        Catch ex As Exception
            Exception.ExceptionMessage(ex.Message, "RandomRoutines.GenerateGuidStr")
        End Try
    End Function

End Class
End Namespace
