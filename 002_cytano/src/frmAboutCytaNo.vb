''' <summary>
''' Fills the about box's caption and labels from the assembly info when it loads and closes it on
''' OK, passing any exception's message with a source tag to ExceptionMessage instead of letting it
''' propagate.
''' </summary>
Public Class frmAboutCytaNo

    Private Sub frmAboutCytaNo_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' The designer leaves the caption empty, so it is filled here from the product name.
            Me.Text = "About " & My.Application.Info.ProductName
            lblProductName.Text = My.Application.Info.ProductName
            lblVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
            lblCopyrightDates.Text = My.Application.Info.Copyright
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmAboutCytaNo.Load")
        End Try
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Try
            Me.Close()
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmAboutCytaNo.btnOK_Click")
        End Try
    End Sub

End Class
