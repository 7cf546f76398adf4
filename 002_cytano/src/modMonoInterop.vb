''' <summary>
''' Stand-ins for Visual Basic run-time members that the jobs need and that fail under Mono.
''' </summary>
Module modMonoInterop
    ''' <summary>
    ''' Mono's Interaction.AppActivate looks for another process by its window title and throws
    ''' "Process … not found". This activates the program's own open window with that text, if
    ''' any, and otherwise does nothing.
    ''' </summary>
    Public Sub AppActivate(title As String)
        For Each form As Form In Application.OpenForms
            If form.Text = title Then
                form.Activate()
                Exit Sub
            End If
        Next
    End Sub
End Module
