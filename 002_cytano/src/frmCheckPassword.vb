Imports MySql.Data.MySqlClient
Imports JalbeRa
Imports JalbeRa.Region
Imports JalbeRa.Core
Imports JalbeRa.MySQL

Public Class frmCheckPassword

    Private sPasswordNumber As String
    Private bPasswordValid As String

    ''' <summary>
    ''' The caller sets this before showing the form, because SetUI shows it in laPswd during Load
    ''' and ValidatePassword passes it to the stored procedure.
    ''' </summary>
    Public Property PasswordNumber As String
        Get
            Return sPasswordNumber
        End Get
        Set(value As String)
            sPasswordNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Reads False until OK is pressed with a matching password, since Load resets it each time the
    ''' form loads.
    ''' </summary>
    Public Property PasswordValid As Boolean
        Get
            Return bPasswordValid
        End Get
        Set(value As Boolean)
            bPasswordValid = value
        End Set
    End Property

    Private Sub frmCheckPassword_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Try
            PasswordValid = False
            tbPassword.Text = ""
            SetUI()
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmCheckPassword.Load")
        End Try
    End Sub

    Private Sub frmCheckPassword_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        Try
            ' Focus is set in Shown rather than Load because a control can take focus only once
            ' the form is visible.
            tbPassword.Focus()
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmCheckPassword.Shown")
        End Try
    End Sub

    Protected Overrides Sub SetUI()
        Try
            MyBase.SetUI()
            With ResMan
                Me.Text = My.Application.Info.ProductName
                laPassword.Text = .GetResourceString("laPassword", "Slaptažodis")
                laPswd.Text = "(Pswd: " & PasswordNumber & ")"
            End With
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmCheckPassword.SetUI")
        End Try
    End Sub
    
    ''' <summary>
    ''' Returns True only when the procedure exists, yields a first row, and that row's pswd equals
    ''' the typed text after both are trimmed and lower-cased; a missing procedure, no row or an
    ''' exception all leave False.
    ''' </summary>
    Private Function ValidatePassword() As Boolean
        ValidatePassword = False
        Dim conn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            Dim sSQL As String
            Dim sPswd As String
            If DB.ExistStoredProcedure("prc_get_password", conn.Connection) Then
                sSQL = "call prc_get_password(@pswdNumber)"
                Using command As New MySqlCommand(sSQL, conn.Connection)
                    command.Parameters.AddWithValue("@pswdNumber", PasswordNumber)
                    command.CommandTimeout = ConnInfo.GetMySQLDataTimeout()
                    Using reader As MySqlDataReader = command.ExecuteReader
                        If reader.Read Then
                            ' A null pswd becomes an empty string and so matches a blank entry; a
                            ' stored " Abc" and a typed "abc " also match.
                            sPswd = LCase(Trim(If(IsDBNull(reader("pswd")), "", reader("pswd"))))
                            ValidatePassword = sPswd = LCase(Trim(tbPassword.Text))
                        End If
                        reader.Close()
                    End Using ' reader
                End Using ' command
            End If
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmCheckPassword.ValidatePasword")
        Finally
            ' Runs on every path, so the connection created for this check is closed whether or
            ' not the query succeeded.
            conn.Connection.Close()
        End Try
    End Function

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Try
            ' DialogResult is OK even for a wrong password, so the caller has to test
            ' PasswordValid rather than the dialog result.
            DialogResult = Windows.Forms.DialogResult.OK
            PasswordValid = ValidatePassword()
            Close()
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmCheckPassword.btnOK_Click")
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Try
            ' PasswordValid stays False here, as Load set it.
            DialogResult = Windows.Forms.DialogResult.Cancel
            Close()
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmCheckPassword.btnCancel_Click")
        End Try
    End Sub

End Class
