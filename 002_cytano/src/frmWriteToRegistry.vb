Imports JalbeRa.Core

''' <summary>
''' A small dialog that shows one stored value for editing and, on its button, writes it back
''' under the given key of the per-user registry (VelroroRegistry), where the caller reads it.
''' frmBuilding uses it for the place of the "Forma 3" template.
''' </summary>
Public Class frmWriteToRegistry
    Inherits Form

    Private ReadOnly key As String
    Friend WithEvents tbValue As New TextBox
    Friend WithEvents btnSave As New Button

    Public Sub New(key As String, caption As String, buttonText As String, value As String)
        Me.key = key
        Text = caption
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(520, 72)

        tbValue.Location = New Point(12, 12)
        tbValue.Size = New Size(496, 20)
        tbValue.Text = value

        btnSave.Location = New Point(388, 40)
        btnSave.Size = New Size(120, 25)
        btnSave.Text = buttonText

        Controls.Add(tbValue)
        Controls.Add(btnSave)
        AcceptButton = btnSave
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            VelroroRegistry.SetVelroroParameter(key, tbValue.Text.Trim)
            DialogResult = DialogResult.OK
            Close()
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "frmWriteToRegistry.btnSave_Click")
        End Try
    End Sub

End Class
