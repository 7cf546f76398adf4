''' <summary>
''' A message box whose buttons carry the given texts; Show returns the text of the button
''' pressed, or "" when the box is closed without one.
''' </summary>
Public Class CustomMessageBox
    Inherits Form

    ''' <summary>
    ''' This stays "" unless a button's Click sets it, so closing the box from the title bar returns
    ''' "".
    ''' </summary>
    Private sResult As String = ""

    Private Sub New(aButtons As String(), aText As String, aCaption As String)
        Text = aCaption
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        AutoSize = True
        AutoSizeMode = AutoSizeMode.GrowAndShrink
        Dim layout As New FlowLayoutPanel With {.FlowDirection = FlowDirection.TopDown, .AutoSize = True, .Padding = New Padding(10)}
        layout.Controls.Add(New Label With {.Text = aText, .AutoSize = True, .MaximumSize = New Size(400, 0), .Margin = New Padding(3, 3, 3, 12)})
        Dim buttons As New FlowLayoutPanel With {.AutoSize = True}
        ' Buttons appear left to right in array order. Two buttons with the same caption give the
        ' same result.
        For Each caption In aButtons
            Dim button As New Button With {.Text = caption, .AutoSize = True}
            ' For Each gives each pass its own caption variable, so each button's lambda reports
            ' its own text.
            AddHandler button.Click, Sub()
                                         sResult = caption
                                         Close()
                                     End Sub
            buttons.Controls.Add(button)
        Next
        layout.Controls.Add(buttons)
        Controls.Add(layout)
    End Sub

    Public Overloads Shared Function Show(aButtons As String(), aText As String, aCaption As String) As String
        ' The box is shown modally. ShowDialog does not dispose the form, so sResult can still be
        ' read after Close; Using then disposes it.
        Using box As New CustomMessageBox(aButtons, aText, aCaption)
            box.ShowDialog()
            Return box.sResult
        End Using
    End Function
End Class
