Namespace Core
    ''' <summary>
    ''' The library's own exception type. ExceptionMessage tells the user of an error that a
    ''' routine caught, with the routine's name as the caption.
    ''' </summary>
    Public Class Exception
        Inherits System.Exception

        Public Sub New()
        End Sub

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub

        Public Shared Sub ExceptionMessage(aMessage As String, aSource As String)
            Trace.WriteLine(aSource & ": " & aMessage)
            MessageBox.Show(aMessage, aSource, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub
    End Class

    ''' <summary>
    ''' Serves the unqualified ExceptionMessage calls of files that import JalbeRa.Core.
    ''' </summary>
    Public Module ExceptionRoutines
        Public Sub ExceptionMessage(aMessage As String, aSource As String)
            Exception.ExceptionMessage(aMessage, aSource)
        End Sub
    End Module
End Namespace
