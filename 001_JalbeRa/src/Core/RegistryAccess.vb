Imports Microsoft.Win32

Namespace Core
    ''' <summary>
    ''' String values of one program section in the current user's registry, where VB's
    ''' SaveSetting keeps them: HKCU\Software\VB and VBA Program Settings\VELRORO9001_(section)\PARAMETRAI.
    ''' </summary>
    Public Class RegistryAccess
        ''' <summary>
        ''' Every section name gets this prefix, so section "A" maps to the key VELRORO9001_A.
        ''' </summary>
        Public Const AppPrefix As String = "VELRORO9001_"
        Private ReadOnly sKeyPath As String

        Public Sub New(aSection As String, Optional aApp As String = "", Optional aSubKey As String = "", Optional aValueKind As String = "")
            sKeyPath = "Software\VB and VBA Program Settings\" & AppPrefix & aSection & "\" & If(aSubKey = "", "PARAMETRAI", aSubKey)
        End Sub

        Public Function GetStringRegistryValue(aName As String, Optional aDefault As String = "") As String
            ' OpenSubKey opens the key read-only and returns Nothing if the key was never created.
            ' The next line turns that case into aDefault rather than an error.
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(sKeyPath)
                If key Is Nothing Then Return aDefault
                Dim value As Object = key.GetValue(aName)
                ' A value that is missing also yields aDefault. CStr turns a value of another
                ' kind, such as a DWORD, into text.
                Return If(value Is Nothing, aDefault, CStr(value))
            End Using
        End Function

        Public Sub SetStringRegistryValue(aName As String, aValue As String)
            ' CreateSubKey opens the key for writing, or first creates the whole path, so the
            ' first save needs no setup.
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(sKeyPath)
                ' Nothing is stored as an empty string, because SetValue refuses a null value.
                key.SetValue(aName, If(aValue, ""), RegistryValueKind.String)
            End Using
        End Sub
    End Class
End Namespace
