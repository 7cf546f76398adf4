''' <summary>
''' Stand-in for Microsoft.VisualBasic's AppActivate(title), which under Mono throws "Process ...
''' was not found" (it looks for another program's window by its title). Here Excel and Word are
''' stand-ins without a window, so only a window of this program with that title is brought to the
''' front; otherwise nothing happens. Being a module of the program's own namespace, it binds
''' before Microsoft.VisualBasic's for the callers (FormDocuments, FormRent, BillReport).
''' </summary>
Module modMonoInterop
    Public Sub AppActivate(title As String)
        For Each f As Form In Application.OpenForms
            If f.Text = title Then
                f.Activate()
                Exit Sub
            End If
        Next
    End Sub
End Module
