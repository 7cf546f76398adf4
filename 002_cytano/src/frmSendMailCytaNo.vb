Imports System.Net
Imports System.Net.Mail
Imports JalbeRa.Core
Imports JalbeRa.MySQL

''' <summary>
''' The program's e-mail window: recipients, subject and a body built by ucEmailRtfBody. Send
''' goes out by SMTP through the server, port, sender and password of frmParameters' e-mail group.
''' </summary>
Public Class frmSendMailCytaNo
    Inherits ValsaTix.frmSendMail

    Protected WithEvents SplitContainerHorizontal As New SplitContainer With {.Dock = DockStyle.Fill, .Orientation = Orientation.Horizontal, .Name = "SplitContainerHorizontal"}
    Protected WithEvents btnSendMail As New Button With {.Name = "btnSendMail", .Text = "Siųsti", .Location = New Point(8, 62), .Size = New Size(100, 25)}
    Protected tbEmailTo As New TextBox With {.Name = "tbEmailTo", .Location = New Point(90, 8), .Size = New Size(500, 20)}
    Protected tbEmailSubject As New TextBox With {.Name = "tbEmailSubject", .Location = New Point(90, 34), .Size = New Size(500, 20)}
    Protected UcEmailRtfBody1 As New RenraRel.ucEmailRtfBody With {.Dock = DockStyle.Fill, .Name = "UcEmailRtfBody1"}

    Public Sub New()
        With SplitContainerHorizontal.Panel1.Controls
            .Add(New Label With {.Text = "Kam:", .Location = New Point(8, 11), .AutoSize = True})
            .Add(tbEmailTo)
            .Add(New Label With {.Text = "Tema:", .Location = New Point(8, 37), .AutoSize = True})
            .Add(tbEmailSubject)
            .Add(btnSendMail)
        End With
        SplitContainerHorizontal.Panel2.Controls.Add(UcEmailRtfBody1)
        Controls.Add(SplitContainerHorizontal)
        SplitContainerHorizontal.SplitterDistance = 95
    End Sub

    ''' <summary>Set when Send did not go out; derived Send handlers run after this one and see it through ValidMail.</summary>
    Private bSendFailed As Boolean

    ''' <summary>True when the recipients are given and each of them is a valid address, and the send just made did not fail.</summary>
    Protected Function ValidMail() As Boolean
        If bSendFailed Then Return False
        If Trim(tbEmailTo.Text) <> "" AndAlso Email.ValidateAddressesInTextBox(tbEmailTo) Then Return True
        MessageBox.Show("Neteisingas el. pašto adresas / Invalid e-mail address", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        tbEmailTo.Focus()
        Return False
    End Function

    Private Function Parameter(aCode As String) As String
        Return VelroroParameter.GetParameter(cnMain.Connection, aCode, ConnInfo.GetConnEmplDaridFromWinReg, "")
    End Function

    Private Sub btnSendMail_Click(sender As Object, e As EventArgs) Handles btnSendMail.Click
        bSendFailed = False
        If Not ValidMail() Then
            bSendFailed = True
            Exit Sub
        End If
        Try
            Using client As New SmtpClient(Parameter("tbEmailServer"), CInt(Val(Parameter("tbEmailPort"))))
                client.EnableSsl = Parameter("cbEmailUseSSLconnection") = "1"
                If Parameter("tbEmailUserPassword") <> "" Then client.Credentials = New NetworkCredential(Parameter("tbEmailFrom"), Parameter("tbEmailUserPassword"))
                Using message As New MailMessage()
                    message.From = New MailAddress(Parameter("tbEmailFrom"), Parameter("tbEmailDisplayName"))
                    For Each address In tbEmailTo.Text.Split(";"c).Where(Function(a) Trim(a) <> "")
                        message.To.Add(Trim(address))
                    Next
                    message.Subject = tbEmailSubject.Text
                    message.IsBodyHtml = True
                    message.Body = Email.RtfToHTML(UcEmailRtfBody1.RichTextBox)
                    client.Send(message)
                End Using
            End Using
        Catch ex As System.Exception
            bSendFailed = True
            Exception.ExceptionMessage(ex.Message, "frmSendMailCytaNo.btnSendMail_Click")
        End Try
    End Sub
End Class
