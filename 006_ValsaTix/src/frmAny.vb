' Base form that, at run time, creates the MySQL connection from the command-line arguments and
' then the resource manager for the company language. On Mono, it also makes DropDownList combos
' raise TextChanged. Derived forms share cnMain, ResMan and the Help and Resources folder paths
' under the startup folder.
Imports System.ComponentModel
Imports JalbeRa.Core.Exception

Public Class frmAny
    Public cnMain As JalbeRa.MySQL.Connection
    Public strHelpPath As String = Application.StartupPath & IO.Path.DirectorySeparatorChar & "Help"
    Public strResourcesPath As String = Application.StartupPath & IO.Path.DirectorySeparatorChar & "Languages" & IO.Path.DirectorySeparatorChar & "Resources"
    Public ResMan As JalbeRa.Region.ResourceManager

    Private Sub frmAny_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Skipped in the designer, so no connection or resource manager is built while the
            ' form is being edited.
            If LicenseManager.UsageMode = LicenseUsageMode.Designtime Then
                Exit Sub
            End If

            SetDBConnection()        'Après L'inneitialisation de l'objet cn
            ResMan = New JalbeRa.Region.ResourceManager(JalbeRa.MySQL.ConnInfo.GetCompanyLanguageFromWinReg(), strResourcesPath, "resource")
            If Type.GetType("Mono.Runtime") IsNot Nothing Then RaiseTextChangedOnSelection(Me)

        Catch ex As Exception
            ' A failure is reported with its location and the remaining setup is dropped, so
            ' ResMan or the combo wiring can be left unset.
            ExceptionMessage(ex.Message, "frmAny.Load")
            Exit Sub
        End Try
    End Sub

    Protected Overridable Sub SetUI()
        Try

        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmAny.SetUI")
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Mono raises no TextChanged when the selection of a DropDownList combo changes (Windows Forms
    ''' does, and the forms reload on it), so it is raised here on SelectedIndexChanged.
    ''' </summary>
    Private Sub RaiseTextChangedOnSelection(parent As Control)
        For Each c As Control In parent.Controls
            If TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDownList Then
                ' OnTextChanged is protected, so it is found by reflection and invoked on the
                ' sending combo with the selection event's arguments.
                AddHandler CType(c, ComboBox).SelectedIndexChanged, Sub(sender, e) GetType(Control).GetMethod("OnTextChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(sender, {e})
            End If
            ' Recurses into every child, so combos inside panels or group boxes are hooked too.
            RaiseTextChangedOnSelection(c)
        Next
    End Sub

    Sub SetDBConnection()
        cnMain = New JalbeRa.MySQL.Connection(System.Environment.GetCommandLineArgs)
    End Sub

End Class
