Imports System.Windows.Forms

Namespace Core
Public Class CommandLineArguments

    ''' <summary>
    ''' Check number of command line arguments
    ''' </summary>
    Public Shared Function CheckCommandLineArguments() As Boolean
        ' GetCommandLineArgs also counts the executable path, so at least six real arguments are
        ' required.
        If Environment.GetCommandLineArgs.Count > 6 Then
            Return True
        Else
            Application.Exit()
            Return False
        End If

    End Function

End Class
End Namespace
