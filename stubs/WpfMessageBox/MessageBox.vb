' Stand-in for WPF's System.Windows.MessageBox (PresentationFramework), which Mono lacks: only
' the members the project calls. Show hands on to Windows Forms' MessageBox; the enum values
' are WPF's, which are also the numbers Windows Forms uses for the same buttons, icons and
' results.
Namespace System.Windows
    Public Enum MessageBoxButton
        OK = 0
        YesNo = 4
    End Enum

    Public Enum MessageBoxImage
        None = 0
        [Error] = 16
        Question = 32
        Information = 64
    End Enum

    Public Enum MessageBoxResult
        None = 0
        OK = 1
        Cancel = 2
        Yes = 6
        No = 7
    End Enum

    Public NotInheritable Class MessageBox
        Private Sub New()
        End Sub

        Public Shared Function Show(messageBoxText As String, caption As String, button As MessageBoxButton, icon As MessageBoxImage) As MessageBoxResult
            Return Show(messageBoxText, caption, button, icon, MessageBoxResult.None)
        End Function

        Public Shared Function Show(messageBoxText As String, caption As String, button As MessageBoxButton, icon As MessageBoxImage, defaultResult As MessageBoxResult) As MessageBoxResult
            ' In WPF the default result names the button that has the focus; with YesNo, No is
            ' the second button.
            Dim defaultButton = Global.System.Windows.Forms.MessageBoxDefaultButton.Button1
            If button = MessageBoxButton.YesNo AndAlso defaultResult = MessageBoxResult.No Then defaultButton = Global.System.Windows.Forms.MessageBoxDefaultButton.Button2
            Dim result = Global.System.Windows.Forms.MessageBox.Show(messageBoxText, caption, CType(button, Global.System.Windows.Forms.MessageBoxButtons), CType(icon, Global.System.Windows.Forms.MessageBoxIcon), defaultButton)
            Return CType(result, MessageBoxResult)
        End Function
    End Class
End Namespace
