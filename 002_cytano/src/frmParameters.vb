Imports System.Net
Imports System.Net.Mail
Imports JalbeRa.MySQL

''' <summary>
''' Special → Parameters. Each check box, numeric field, text box, rich text box and combo box is
''' one acc_tbl_parameters code: its name. Check boxes hold "1"/"0", numeric fields a whole number,
''' the others their text. Values are read and written for the connected employee and any computer
''' (darid, ""), the scope every reader of these codes uses. The designer has no Save button: a tab
''' page saves its changed values when it is left, and the whole form when it closes.
''' </summary>
Public Class frmParameters

    ' The value each parameter control showed when it was read or last saved, by code. Only
    ' controls that differ from it are written, so opening and closing the form stores nothing.
    Private dicValues As New Dictionary(Of String, String)

    Private Sub frmParameters_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            SetUI()
            dicValues.Clear()
            ReadParameters(Me)
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmParameters.Load")
        End Try
    End Sub

    Private Sub frmParameters_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SaveParameters(Me)
    End Sub

    ''' <summary>The designer's captions are the defaults; the resource key is the control's name.</summary>
    Protected Overrides Sub SetUI()
        Try
            MyBase.SetUI()
            Text = ResMan.GetResourceString("tsmiParameters", "Parametrai")
            For Each c In AllControls(Me)
                If TypeOf c Is Label OrElse TypeOf c Is CheckBox OrElse TypeOf c Is GroupBox OrElse TypeOf c Is TabPage Then c.Text = ResMan.GetResourceString(c.Name, c.Text)
            Next
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmParameters.SetUI")
        End Try
    End Sub

    ''' <summary>Every control under aParent; a NumericUpDown's inner edit box is not one of them.</summary>
    Private Iterator Function AllControls(aParent As Control) As IEnumerable(Of Control)
        For Each c As Control In aParent.Controls
            Yield c
            If Not TypeOf c Is NumericUpDown Then
                For Each child In AllControls(c)
                    Yield child
                Next
            End If
        Next
    End Function

    Private Function ParameterControls(aParent As Control) As IEnumerable(Of Control)
        Return AllControls(aParent).Where(Function(c) TypeOf c Is CheckBox OrElse TypeOf c Is NumericUpDown OrElse TypeOf c Is TextBoxBase OrElse TypeOf c Is ComboBox)
    End Function

    Private Function ValueOf(c As Control) As String
        If TypeOf c Is CheckBox Then Return If(CType(c, CheckBox).Checked, "1", "0")
        If TypeOf c Is NumericUpDown Then Return CType(c, NumericUpDown).Value.ToString(Globalization.CultureInfo.InvariantCulture)
        Return c.Text
    End Function

    ''' <summary>An empty or unreadable number leaves the designer's value.</summary>
    Private Sub ShowValue(c As Control, aValue As String)
        Dim d As Decimal
        If TypeOf c Is CheckBox Then
            CType(c, CheckBox).Checked = Trim(aValue) = "1"
        ElseIf TypeOf c Is NumericUpDown Then
            With CType(c, NumericUpDown)
                If Decimal.TryParse(Trim(aValue), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, d) Then .Value = Math.Min(.Maximum, Math.Max(.Minimum, d))
            End With
        ElseIf TypeOf c Is ComboBox Then
            CType(c, ComboBox).SelectedIndex = CType(c, ComboBox).FindStringExact(aValue)
        Else
            c.Text = aValue
        End If
    End Sub

    ''' <summary>Reads the parameter controls under aParent that have not been read yet.</summary>
    Private Sub ReadParameters(aParent As Control)
        For Each c In ParameterControls(aParent)
            If dicValues.ContainsKey(c.Name) Then Continue For
            ShowValue(c, VelroroParameter.GetParameter(cnMain.Connection, c.Name, ConnInfo.GetConnEmplDaridFromWinReg(), ""))
            dicValues(c.Name) = ValueOf(c)
        Next
    End Sub

    ''' <summary>Writes the parameter controls under aParent whose value changed since it was read.</summary>
    Private Sub SaveParameters(aParent As Control)
        Try
            For Each c In ParameterControls(aParent)
                Dim sValue As String = ValueOf(c)
                If Not dicValues.ContainsKey(c.Name) OrElse dicValues(c.Name) = sValue Then Continue For
                VelroroParameter.SetParameter(cnMain.Connection, c.Name, sValue, ConnInfo.GetConnEmplDaridFromWinReg(), "")
                dicValues(c.Name) = sValue
            Next
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmParameters.SaveParameters")
        End Try
    End Sub

    Private Sub tbpAll_Leave(sender As Object, e As EventArgs) Handles tbpLocalParameters.Leave, tbpGlobalParameters.Leave, tbpCrmClients.Leave, tbpCrmClientsReports.Leave,
            tbpMeetingPlanReport.Leave, tbpCommerce.Leave, tbpCommerceReports.Leave, tbpOrdersDelaysReport.Leave, tbpSupply.Leave, tbpSupplyReports.Leave,
            tbpSupplierDeliveryReport.Leave, tbpWarehouse.Leave, tbpConsignation.Leave, tbpWarehouseReports.Leave, tbpIntrastat.Leave, tbpResidualsMovementsReport.Leave,
            tbpPackagesReport.Leave, tbpProduction.Leave, tbpProductionPlanning.Leave, tbpOperations.Leave, tbpProductionReports.Leave, tbpProfitabilityReport.Leave,
            tbpMaterConsumpInOrdersProductsReport.Leave
        SaveParameters(CType(sender, Control))
    End Sub

    ''' <summary>A page shown reads what it holds that Load has not read (after a full Load, nothing).</summary>
    Private Sub tbpAll_Paint(sender As Object, e As PaintEventArgs) Handles tbpLocalParameters.Paint, tbpGlobalParameters.Paint, tbpCrmClients.Paint, tbpCrmClientsReports.Paint,
            tbpMeetingPlanReport.Paint, tbpCommerce.Paint, tbpCommerceReports.Paint, tbpOrdersDelaysReport.Paint, tbpSupply.Paint, tbpSupplyReports.Paint,
            tbpSupplierDeliveryReport.Paint, tbpWarehouse.Paint, tbpConsignation.Paint, tbpWarehouseReports.Paint, tbpIntrastat.Paint, tbpResidualsMovementsReport.Paint,
            tbpPackagesReport.Paint, tbpProduction.Paint, tbpProductionPlanning.Paint, tbpOperations.Paint, tbpProductionReports.Paint, tbpProfitabilityReport.Paint,
            tbpMaterConsumpInOrdersProductsReport.Paint
        Try
            If cnMain IsNot Nothing Then ReadParameters(CType(sender, Control))
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmParameters." & sender.Name & "_Paint")
        End Try
    End Sub

    ''' <summary>Only the caption is drawn, at the top left, on a cleared background; the inner panels carry the border.</summary>
    Private Sub gbAll_Paint(sender As Object, e As PaintEventArgs) Handles gbDatabaseConnectionParameters.Paint, gbEmail.Paint, gbPeriodIntervalMeetingPlanReport.Paint,
            gbPeriodIntervalOrdersDelaysReport.Paint, gbPeriodIntervalSupplierDeliveryReport.Paint, gbConsignEmailSettings.Paint, gbEmailParts.Paint,
            gbPeriodsIntervalsConsignation.Paint, gbPeriodsIntervalsIntrastat.Paint, gbPeriodsIntervalsResidualsMovementsReport.Paint, gbPackagesPeriod.Paint,
            gbPeriodIntervalProdOperAccForm.Paint, gbPeriodIntervalProductionProfitability.Paint, gbPeriodIntervalMaterialConsumptionPostOrdProdRep.Paint
        Try
            Dim gb As GroupBox = CType(sender, GroupBox)
            e.Graphics.Clear(SystemColors.Control)
            e.Graphics.DrawString(gb.Text, gb.Font, Brushes.Black, 0, 0)
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmParameters." & sender.Name & "_Paint")
        End Try
    End Sub

    ''' <summary>Sends a test e-mail to the sender's own address with the SMTP settings as entered.</summary>
    Private Sub laEmailSend_Click(sender As Object, e As EventArgs) Handles laEmailSend.Click
        Try
            Cursor = Cursors.WaitCursor
            Using client As New SmtpClient(Trim(tbEmailServer.Text), CInt(Val(tbEmailPort.Text)))
                client.EnableSsl = cbEmailUseSSLconnection.Checked
                If tbEmailUserPassword.Text <> "" Then client.Credentials = New NetworkCredential(Trim(tbEmailFrom.Text), tbEmailUserPassword.Text)
                Using message As New MailMessage(New MailAddress(Trim(tbEmailFrom.Text), Trim(tbEmailDisplayName.Text)), New MailAddress(Trim(tbEmailFrom.Text)))
                    message.Subject = ResMan.GetResourceString("EmailTestSubject", "Bandomasis el. laiškas")
                    message.Body = ResMan.GetResourceString("EmailTestBody", "El. pašto parametrai veikia.")
                    client.Send(message)
                End Using
            End Using
            Cursor = Cursors.Default
            MessageBox.Show(ResMan.GetResourceString("EmailTestSent", "Bandomasis el. laiškas išsiųstas:") & " " & Trim(tbEmailFrom.Text), Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            Cursor = Cursors.Default
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmParameters.laEmailSend_Click")
        End Try
    End Sub
End Class
