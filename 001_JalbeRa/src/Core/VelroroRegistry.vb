Namespace Core
    ''' <summary>
    ''' Per-user form state (filters, widths, choices), kept in the registry section of the
    ''' company the program last connected to.
    ''' </summary>
    Public Class VelroroRegistry
        Public Shared Function GetVelroroParameter(aKey As String, aDefault As String) As String
            Return New RegistryAccess(MySQL.ConnInfo.CustomerCompany).GetStringRegistryValue(aKey, aDefault)
        End Function

        Public Shared Sub SetVelroroParameter(aKey As String, aValue As String)
            Call New RegistryAccess(MySQL.ConnInfo.CustomerCompany).SetStringRegistryValue(aKey, aValue)
        End Sub
    End Class
End Namespace
